/*
 * Shows and edits the third holder's FATCA details in a DevExpress form. It holds one
 * ThirdHolderFatcaDetailsSC as the data context of LayoutRoot. FillDetails asks the master service
 * for lookup lists and binds them to the ID proof, tax residence, source of wealth and tax
 * exemption editors. getRecord loads a saved record into the context and fills in display texts
 * for address type, corporate service and listed exchange from StaticCollection. The PopupClosed
 * and SelectedIndexChanged handlers copy the user's choices back into the context, but only while
 * UserAction.CrudState reads "Inserted" or "Updated". AddClick switches the form between insert
 * and update editing.
 */
#region Using Directives

using AppControls;

using DevExpress.Xpf.Grid.LookUp;

using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;

using Model;

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
#endregion
namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Interaction logic for ThirdHolderFatcaDetails.xaml
    /// </summary>
    public partial class ThirdHolderFatcaDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Reads and writes the record through LayoutRoot.DataContext, so the XAML bindings under
        /// LayoutRoot and the code here share one object; replacing it rebinds every field at once.
        /// </summary>
        public Model.ThirdHolderFatcaDetailsSC THFatcaDetailsContext
        {
            get
            {
                // The getter casts whatever DataContext holds, so DataContext must only ever be
                // given a ThirdHolderFatcaDetailsSC or null; a null DataContext comes back as
                // null.
                return (Model.ThirdHolderFatcaDetailsSC)this.LayoutRoot.DataContext;
            }
            set
            {
                this.LayoutRoot.DataContext = value;
            }
        }
        App app = (App)Application.Current;
    
        /// <summary>
        /// Replaced by a new client on every FillDetails or getRecord call, so each request has its
        /// own client and its own completed handler.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Shared source of the fixed lists (ExchangeName, AddressType, CorpServices,
        /// NatureBusiness, DataSource) that the handlers search by CValueMember, and of the
        /// PopupOpened behaviour.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();

        public ThirdHolderFatcaDetails()
        {
            
            InitializeComponent();
            // Starts with an empty record so that handlers that read or write the context do not
            // see null before any record is loaded.
            THFatcaDetailsContext = new Model.ThirdHolderFatcaDetailsSC();
            // With no CRUD state the lookup lists are fetched at once; otherwise loading waits for
            // AddClick, which calls FillDetails when the lists are still unbound.
            if (UserAction.CrudState == null)            
                FillDetails();          
        }
      
        /// <summary>
        /// Starts an asynchronous request for the master lookup lists; the editors are filled later
        /// in _MasterProxy_getMasterDetailsCompleted, not when this method returns.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsAsync(33, "");
            // The handler is attached to the freshly created client right after the request
            // starts, and that client is not used for anything else.
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
        }
 
        /// <summary>
        /// Runs when the master lookup request finishes; it unpacks the result into a list of
        /// ListContainer and binds items from fixed positions in that list to the lookup editors.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> _masters = null;
            // The loading flag is cleared first, so the busy state ends even when the error check
            // or unpacking fails and nothing is bound.
            base.IsLoading = false;
            // Binding happens only if ErrorHandle accepts e.Error and Execute unpacks e.Result
            // into _masters; the && means Execute is not tried when ErrorHandle already returns
            // false.
            if (DeCompressor.ErrorHandle(e.Error, "")
                && DeCompressor.Execute<List<ListContainer>>(e.Result, out _masters))
            {               
                // Entry 24 feeds all four ID proof editors; Execute is called separately for each
                // editor rather than sharing one result. Codes are stored through Cidproofcode and
                // shown through Cidproofdesc.
                leIDProof1.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_masters[24].ListItem);
                leIDProof1.DisplayMember = "Cidproofdesc";
                leIDProof1.ValueMember = "Cidproofcode";

                leIDProof2.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_masters[24].ListItem);
                leIDProof2.DisplayMember = "Cidproofdesc";
                leIDProof2.ValueMember = "Cidproofcode";

                leIDProof3.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_masters[24].ListItem);
                leIDProof3.DisplayMember = "Cidproofdesc";
                leIDProof3.ValueMember = "Cidproofcode";

                leIDProof4.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_masters[24].ListItem);
                leIDProof4.DisplayMember = "Cidproofdesc";
                leIDProof4.ValueMember = "Cidproofcode";

                // Entry 33 feeds the four tax residence editors, keyed by Ccountry and shown by
                // Cdescription; the PopupClosed and SelectedIndexChanged handlers look the chosen
                // code up in these same lists.
                cbcTaxResi1.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_masters[33].ListItem);               
                cbcTaxResi1.ValueMember = "Ccountry";
                cbcTaxResi1.DisplayMember = "Cdescription";

                cbcTaxResi2.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_masters[33].ListItem);
                cbcTaxResi2.ValueMember = "Ccountry";
                cbcTaxResi2.DisplayMember = "Cdescription";

                cbcTaxResi3.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_masters[33].ListItem);
                cbcTaxResi3.ValueMember = "Ccountry";
                cbcTaxResi3.DisplayMember = "Cdescription";

                cbcTaxResi4.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_masters[33].ListItem);
                cbcTaxResi4.ValueMember = "Ccountry";
                cbcTaxResi4.DisplayMember = "Cdescription";

                // Entry 34 gives the source of wealth list (CCode shown as CSWealth) and entry 35
                // the tax exemption list (CTaxCode shown as CTaxDescription).
                leSourceWealth.ItemsSource = DeCompressor.Execute<List<getSourceWealthSC>>(_masters[34].ListItem);
                leSourceWealth.DisplayMember = "CSWealth";
                leSourceWealth.ValueMember = "CCode";

                leTaxExmptCode.ItemsSource = DeCompressor.Execute<List<getTaxExemptionSC>>(_masters[35].ListItem);
                leTaxExmptCode.DisplayMember = "CTaxDescription";
                leTaxExmptCode.ValueMember = "CTaxCode";

                // After the lists are bound the GIIN text box starts read-only; AddClick and
                // cbcFIIFlag_SelectedIndexChanged unlock it later depending on the FFI flag.
                txtTHGIINno.IsReadOnly = true;
            }
        }
        /// <summary>
        /// When the first ID proof popup closes during insert or update, stores the chosen code in
        /// THIDtype1Code and puts the matching description into the editor text.
        /// </summary>
        private void leIDProof1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Each PopupClosed and SelectedIndexChanged handler in this class has this same gate:
            // nothing is written unless CrudState is set and its text is "Inserted" or "Updated".
            if (UserAction.CrudState != null)
            {
                // The single | evaluates both comparisons; the result is true when either text
                // matches.
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        // A blank or whitespace value is stored as an empty string, so an edit
                        // value of "  " gives THIDtype1Code = "" and never a string of spaces.
                        THFatcaDetailsContext.THIDtype1Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if(leIDProof1 !=null)
                        {
                            var items = leIDProof1.ItemsSource as List<getKraIDProofSC>;
                            // The description lookup needs the chosen code to be present in the
                            // bound list; the check below skips the text when no item matches.
                            var data = items.FirstOrDefault(j => j.Cidproofcode == e.EditValue.ToString());
                            if (data != null)
                                leIDProof1.Text = data.Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same flow as the first ID proof handler, for the second ID proof: the code goes to
        /// THIDtype2Code and the editor text is set from the matching Cidproofdesc.
        /// </summary>
        private void leIDProof2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        // The edit value is checked for null once more here before it is written
                        // into the context.
                        if (e.EditValue != null)
                            THFatcaDetailsContext.THIDtype2Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (leIDProof2 != null)
                        {
                            var items = leIDProof2.ItemsSource as List<getKraIDProofSC>;
                            // Looks up the entry whose Cidproofcode equals the chosen value in the
                            // list bound by the master load; the first match supplies the
                            // description shown in the editor.
                            var data = items.Where(j => j.Cidproofcode == e.EditValue.ToString());
                            if (data != null)
                                leIDProof2.Text = data.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same flow for the third ID proof, writing THIDtype3Code and the matching Cidproofdesc.
        /// </summary>
        private void leIDProof3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.THIDtype3Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                        if (leIDProof3 != null)
                        {
                            var items = leIDProof3.ItemsSource as List<getKraIDProofSC>;
                            var data = items.Where(j => j.Cidproofcode == e.EditValue.ToString());
                            if (data != null)
                                leIDProof3.Text = data.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same flow for the fourth ID proof, writing THIDtype4Code and the matching Cidproofdesc.
        /// </summary>
        private void leIDProof4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.THIDtype4Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (leIDProof4 != null)
                        {
                            var items = leIDProof4.ItemsSource as List<getKraIDProofSC>;
                            var data = items.Where(j => j.Cidproofcode == e.EditValue.ToString());
                            if (data != null)
                                leIDProof4.Text = data.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Writes the chosen source of wealth code to THSourceofwealthCode and shows its CSWealth
        /// text, taken from the list bound from master entry 34.
        /// </summary>
        private void leSourceWealth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.THSourceofwealthCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (leSourceWealth != null)
                        {
                            var items = leSourceWealth.ItemsSource as List<getSourceWealthSC>;
                            var data = items.Where(j => j.CCode == e.EditValue.ToString());
                            if (data != null)
                                leSourceWealth.Text = data.FirstOrDefault().CSWealth;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Writes the chosen country code to cTHTaxresidence1 and shows its Cdescription; the other
        /// three tax residence handlers follow the same steps for their own editor and property.
        /// </summary>
        private void cbcTaxResi1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.cTHTaxresidence1 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (cbcTaxResi1 != null)
                        {
                            var items = cbcTaxResi1.ItemsSource as List<getKraCityStateLookupSC>;
                            var data = items.Where(j => j.Ccountry == e.EditValue.ToString());
                            if (data != null)
                                cbcTaxResi1.Text = data.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Second tax residence: code to cTHTaxresidence2, text from the matching Cdescription.
        /// </summary>
        private void cbcTaxResi2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.cTHTaxresidence2 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (cbcTaxResi2 != null)
                        {
                            var items = cbcTaxResi2.ItemsSource as List<getKraCityStateLookupSC>;
                            var data = items.Where(j => j.Ccountry == e.EditValue.ToString());
                            if (data != null)
                                cbcTaxResi2.Text = data.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Third tax residence: code to cTHTaxresidence3, text from the matching Cdescription.
        /// </summary>
        private void cbcTaxResi3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.cTHTaxresidence3 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (cbcTaxResi3 != null)
                        {
                            var items = cbcTaxResi3.ItemsSource as List<getKraCityStateLookupSC>;
                            var data = items.Where(j => j.Ccountry == e.EditValue.ToString());
                            if (data != null)
                                cbcTaxResi3.Text = data.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Fourth tax residence: code to cTHTaxresidence4, text from the matching Cdescription.
        /// </summary>
        private void cbcTaxResi4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.cTHTaxresidence4 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (cbcTaxResi4 != null)
                        {
                            var items = cbcTaxResi4.ItemsSource as List<getKraCityStateLookupSC>;
                            var data = items.Where(j => j.Ccountry == e.EditValue.ToString());
                            if (data != null)
                                cbcTaxResi4.Text = data.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Writes the tax exemption code to cTHTaxexemptcode; unlike the other lookup handlers, the
        /// editor text is set only when a matching CTaxCode entry is actually found.
        /// </summary>
        private void leTaxExmptCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.cTHTaxexemptcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (leTaxExmptCode != null)
                        {
                            var items = leTaxExmptCode.ItemsSource as List<getTaxExemptionSC>;
                            var data = items.Where(j => j.CTaxCode == e.EditValue.ToString());
                            // FirstOrDefault runs twice on the same query, once to test for a
                            // match and once to read CTaxDescription; both return the same first
                            // entry.
                            if (e.EditValue != null && data.FirstOrDefault() != null)
                                leTaxExmptCode.Text = data.FirstOrDefault().CTaxDescription;
                        }
                    }
                }
            }         
        }

        /// <summary>
        /// The listed exchange comes from the fixed _static.ExchangeName list rather than from the
        /// master lists, and the code is stored as given in cTHListedExchCode.
        /// </summary>
        private void cbcListedExch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.cTHListedExchCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        var items = _static.ExchangeName;
                        var data = items.Where(i => i.CValueMember == e.EditValue.ToString());
                        if (data != null)
                            cbcListedExch.Text = data.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// The address type value is not stored as is: ReturnAddressTypeCode turns a value member
        /// such as "Two" into "2" before it reaches THAddressTypeCode.
        /// </summary>
        private void cbcAddressType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.THAddressTypeCode = ReturnAddressTypeCode(e.EditValue.ToString());
                        // The displayed text comes from the entry in _static.AddressType whose
                        // CValueMember equals the raw edit value, not the converted code.
                        var items = _static.AddressType;
                        var data = items.Where(i => i.CValueMember == e.EditValue.ToString());
                        if (data != null)
                            cbcAddressType.Text = data.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// Country of birth only writes the code to THCountryBirthCode; no description lookup is
        /// done and the editor text is left as the editor shows it.
        /// </summary>
        private void cbcCountryBirth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.THCountryBirthCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Corporate service values go through ReturnCorpServiceCode, so "Three" is stored as "03"
        /// in THCorpServicesCode, and the text comes from _static.CorpServices.
        /// </summary>
        private void cbcCorpService_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.THCorpServicesCode = ReturnCorpServiceCode(e.EditValue.ToString());
                        var items = _static.CorpServices;
                        var data = items.Where(i => i.CValueMember == e.EditValue.ToString());
                        if (data != null)
                            cbcCorpService.Text = data.FirstOrDefault().DisplayMember;
                    }
                }
            }        
        }

        /// <summary>
        /// Copies the FFI flag value straight into cTHFFIFEflag; the GIIN read-only state that
        /// depends on it is set in cbcFIIFlag_SelectedIndexChanged.
        /// </summary>
        private void cbcFIIFlag_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        // Unlike most handlers, this write has no separate null check on
                        // e.EditValue before ToString is called.
                        THFatcaDetailsContext.cTHFFIFEflag = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }               
        }

        /// <summary>
        /// Copies the GIIN editor's value into cTHGIINno, with blank values stored as an empty
        /// string.
        /// </summary>
        private void cbcGIINno_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {                      
                        THFatcaDetailsContext.cTHGIINno = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }
          

        /// <summary>
        /// Locks the GIIN text box when the stored FFI flag is exactly "NA" and unlocks it for any
        /// other value, including empty; the check reads the context, not the combo box.
        /// </summary>
        private void cbcFIIFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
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

        /// <summary>
        /// Nature of business is stored as given in THNatureBusinessCode, with its display text
        /// taken from _static.NatureBusiness by CValueMember.
        /// </summary>
        private void cbcNatureBusiness_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.THNatureBusinessCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        var items = _static.NatureBusiness;
                        var data = items.Where(i => i.CValueMember == e.EditValue.ToString());
                        if (data != null)
                            cbcNatureBusiness.Text = data.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// Prepares the form for a new or edited record; here the parameter UserAction hides the
        /// static UserAction class, so UserAction below is this string and not CrudState.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // Fetches the lookup lists only if the first ID proof editor has none yet, so repeated
            // calls do not reload them.
            if (leIDProof1.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();
             
            // Only the first character decides the mode: "Inserted" and anything else starting
            // with "I" take the insert path, and text starting with "U" the update path.
            if (UserAction.Substring(0, 1) == "I")
            {
                // A new empty record is created only when the tab is not active and there is no
                // context yet; otherwise the current context is kept.
                if (!_TabContainer.TabActive)
                {
                    if (THFatcaDetailsContext == null)
                        THFatcaDetailsContext = new Model.ThirdHolderFatcaDetailsSC();
                }                
                // In insert mode the record is made editable and the GIIN box is always unlocked,
                // whatever the FFI flag holds.
                THFatcaDetailsContext.IsReadOnly = false;
                txtTHGIINno.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // In update mode the record becomes editable and the GIIN box follows the loaded
                // FFI flag: "NA" keeps it locked, any other value unlocks it.
                THFatcaDetailsContext.IsReadOnly = false;
                if (THFatcaDetailsContext.cTHFFIFEflag == "NA")
                    txtTHGIINno.IsReadOnly = true;
                else
                    txtTHGIINno.IsReadOnly = false;
            }
        }
        /// <summary>
        /// Starts an asynchronous load of one FATCA record for the given record number and client
        /// code; the form is filled in _MasterProxy_getFatcaDetailsCompleted.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            // The busy flag is raised only when _TabContainer.TabActive is false; the completed
            // handler clears it in either case.
            if (!_TabContainer.TabActive)
                base.IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // The text "ThirdHolderFatcaTab" is passed with the record number and client code, and
            // the last argument is null.
            _MasterProxy.getFatcaDetailsAsync(RecordNo, Clientcode, "ThirdHolderFatcaTab", null);
            _MasterProxy.getFatcaDetailsCompleted += new EventHandler<getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
        }

        /// <summary>
        /// Takes the FATCA response, makes its first third holder record the form's context and
        /// fills the description fields that the record holds only as codes.
        /// </summary>
        private void _MasterProxy_getFatcaDetailsCompleted(object sender, getFatcaDetailsCompletedEventArgs e)
        {
            List<ListContainer> _container = null;
            // Cleared before the checks so a failed or empty response still ends the busy state.
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "")
               && DeCompressor.Execute<List<ListContainer>>(e.Result, out _container))
            {
                // An empty container list leaves the current context untouched.
                if (_container.Count > 0)
                {
                    // The third holder records are unpacked from the entry at position 3 of the
                    // container list; an empty or missing list ends the method with the old
                    // context kept.
                    List<ThirdHolderFatcaDetailsSC> _THFatcaDetails = DeCompressor.Execute<List<ThirdHolderFatcaDetailsSC>>(_container[3].ListItem);
                    if (_THFatcaDetails == null || _THFatcaDetails.Count == 0)
                        return;
                    // Replacing the context rebinds the whole form to the loaded record; the
                    // description fields below are then set on this new object.
                    THFatcaDetailsContext = _THFatcaDetails[0];
                    var AddressType = _static.AddressType;
                    var CorpServices = _static.CorpServices;
                    var Exchange = _static.ExchangeName;
                    // Stored codes are turned back into the words used as value members: an
                    // address code of "2" or "02" becomes "Two", and a code outside 1–5 becomes an
                    // empty string that matches no entry.
                    string _GetAddressCode = ReturnCodeDesc(_THFatcaDetails[0].THAddressTypeCode.ToString());
                    string _GetCorpServiceCode = ReturnCodeDesc(_THFatcaDetails[0].THCorpServicesCode.ToString());
                    
                    // Each lookup keeps only matching entries; when nothing matches, the matching
                    // description field below is left as loaded.
                    var GetAddress = AddressType.Where(obj => obj.CValueMember == _GetAddressCode).ToList();
                    var GetCorpService = CorpServices.Where(obj => obj.CValueMember == _GetCorpServiceCode).ToList();
                    // The listed exchange code is compared directly with CValueMember, without the
                    // word conversion used for address type and corporate service.
                    var GetListExch = Exchange.Where(obj => obj.CValueMember == _THFatcaDetails[0].cTHListedExchCode.ToString()).ToList();

                    // Example: a THAddressTypeCode of "3" becomes "Three", and the DisplayMember
                    // of the AddressType entry with CValueMember "Three" is written to
                    // cTHAddresstype.
                    if(GetAddress.Count > 0)
                    THFatcaDetailsContext.cTHAddresstype = GetAddress.FirstOrDefault().DisplayMember.ToString();

                    if(GetCorpService.Count > 0)
                    THFatcaDetailsContext.cTHCorposervice = GetCorpService.FirstOrDefault().DisplayMember.ToString();

                    if(GetListExch.Count > 0)
                    THFatcaDetailsContext.cTHListedExch = GetListExch.FirstOrDefault().DisplayMember.ToString();

                    // Only the "Updated" state leaves the loaded record editable; any other state,
                    // including "Inserted" or null, makes it read-only.
                    if (UserAction.CrudState == "Updated")
                        THFatcaDetailsContext.IsReadOnly = false;
                    else
                        THFatcaDetailsContext.IsReadOnly = true;
                }                
            }
        }

        /// <summary>
        /// Copies the TaxStatusCode of the selected category item into cTHFatcaCatCode; a selection
        /// that is not a ClientUccCategoryMasterSC leaves the code unchanged.
        /// </summary>
        private void cbcFatcaCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {                    
                    ClientUccCategoryMasterSC _UccSelectedItem = cbcFatcaCategory.SelectedItem as ClientUccCategoryMasterSC;
                    if (_UccSelectedItem != null)
                        THFatcaDetailsContext.cTHFatcaCatCode = _UccSelectedItem.TaxStatusCode;
                }
            }
        }

        /// <summary>
        /// Stores the chosen tax payer reason and unlocks its free-text box only when the value is
        /// exactly "B"; any other value locks it again.
        /// </summary>
        private void leTaxPayReason1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            THFatcaDetailsContext.TaxPayReasonTH1 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        // The "B" test is case sensitive, so "b" locks the text box.
                        if (e.EditValue.ToString() == "B")
                            txtTaxPayReason1.IsReadOnly = false;
                        else
                            txtTaxPayReason1.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Same as the first reason handler for the second one, but a null edit value is checked
        /// before the "B" test and simply locks the text box.
        /// </summary>
        private void leTaxPayReason2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        THFatcaDetailsContext.TaxPayReasonTH2 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    if (e.EditValue != null && e.EditValue.ToString() == "B")
                        txtTaxPayReason2.IsReadOnly = false;
                    else
                        txtTaxPayReason2.IsReadOnly = true;
                }
            }
        }
        /// <summary>
        /// Third tax payer reason: value to TaxPayReasonTH3, text box editable only for "B".
        /// </summary>
        private void leTaxPayReason3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        THFatcaDetailsContext.TaxPayReasonTH3 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    if (e.EditValue.ToString() == "B")
                        txtTaxPayReason3.IsReadOnly = false;
                    else
                        txtTaxPayReason3.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Fourth tax payer reason: value to TaxPayReasonTH4, text box editable only for "B".
        /// </summary>
        private void leTaxPayReason4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        THFatcaDetailsContext.TaxPayReasonTH4 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    if (e.EditValue.ToString() == "B")
                        txtTaxPayReason4.IsReadOnly = false;
                    else
                        txtTaxPayReason4.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Hands popup-opened events from the editors to the shared StaticCollection handler.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        /// <summary>
        /// Locks the whole record by setting the context's IsReadOnly flag; the context must not be
        /// null when this is called.
        /// </summary>
        public void IsReadOnly()
        {
            THFatcaDetailsContext.IsReadOnly = true;
        }
        public string GetTitle()
        {
            return "Third Holder Fatca Details";
        }
        
        /// <summary>
        /// Returning null names no control to receive focus first.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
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
        /// Turns a word value member into a two-digit corporate service code: "One" gives "01" up
        /// to "Five" giving "05"; any other text, including null, gives an empty string.
        /// </summary>
        public string ReturnCorpServiceCode(string Value)
        {
            string CorpServiceCode = string.Empty;
            switch (Value)
            {
                case ("One"):
                    CorpServiceCode = "01";
                    break;
                case ("Two"):
                    CorpServiceCode = "02";
                    break;
                case ("Three"):
                    CorpServiceCode = "03";
                    break;
                case ("Four"):
                    CorpServiceCode = "04";
                    break;
                case ("Five"):
                    CorpServiceCode = "05";
                    break;
            }
            return CorpServiceCode;
        }

        /// <summary>
        /// Turns a word value member into a one-digit address type code: "One" gives "1" up to
        /// "Five" giving "5"; anything else gives an empty string.
        /// </summary>
        public string ReturnAddressTypeCode(string Value)
        {
            string AddressTypeCode = string.Empty;
            switch (Value)
            {
                case ("One"):
                    AddressTypeCode = "1";
                    break;
                case ("Two"):
                    AddressTypeCode = "2";
                    break;
                case ("Three"):
                    AddressTypeCode = "3";
                    break;
                case ("Four"):
                    AddressTypeCode = "4";
                    break;
                case ("Five"):
                    AddressTypeCode = "5";
                    break;
            }
            return AddressTypeCode;
        }

        /// <summary>
        /// Reverse of the two converters above: both one-digit and two-digit forms map to the same
        /// word, so "4" and "04" both give "Four"; this lets one method serve address types and
        /// corporate services.
        /// </summary>
        public string ReturnCodeDesc(string Value)
        {
            string CodeDesc = string.Empty;
            switch (Value)
            {
                case ("1"):
                case ("01"):
                    CodeDesc = "One";
                    break;
                case ("2"):
                case ("02"):
                    CodeDesc = "Two";
                    break;
                case ("3"):
                case ("03"):
                    CodeDesc = "Three";
                    break;
                case ("4"):
                case ("04"):
                    CodeDesc = "Four";
                    break;
                case ("5"):
                case ("05"):
                    CodeDesc = "Five";
                    break;
            }
            return CodeDesc;
        }

        /// <summary>
        /// Handles a new selection in the first ID proof editor: the selected item's Cidproofcode
        /// goes into THIDtype1Code and the editor text is set to its description.
        /// </summary>
        private void leIDProof1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // Because | binds tighter than &&, this reads as context not null and
                    // (Inserted or Updated).
                    if (THFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        // The sender is used for the selected item while leIDProof1 supplies the
                        // item list; both refer to the same editor when this handler is wired to
                        // it.
                        LookUpEdit _IDProof1 = sender as LookUpEdit;
                        string IDProof1 = string.Empty;
                        if (leIDProof1 != null)
                        {
                            if (_IDProof1.SelectedItem != null)
                            {
                                // The selected item is cast with as, so it must be a
                                // getKraIDProofSC for Cidproofcode to be read.
                                IDProof1 = (_IDProof1.SelectedItem as getKraIDProofSC).Cidproofcode;
                                THFatcaDetailsContext.THIDtype1Code = IDProof1;                                
                                var items = leIDProof1.ItemsSource as List<getKraIDProofSC>;
                                var data = items.Where(j => j.Cidproofcode == IDProof1);
                                if (data != null)
                                    leIDProof1.Text = data.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the CValueMember of the selected data source item in cTHDatasource; with no
        /// selection the stored value stays as it was.
        /// </summary>
        private void cbcDataSource_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null)
                    {
                        ComboBoxSource _DataSourceConlist = _static.DataSource;
                        if (cbcDataSource.SelectedItem != null)
                        {
                            string _DataSource = (cbcDataSource.SelectedItem as ComboBoxData).CValueMember;
                            THFatcaDetailsContext.cTHDatasource = _DataSource;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the CValueMember of the selected exchange in cTHListedExchCode, the same property
        /// the popup handler writes.
        /// </summary>
        private void cbcListedExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null)
                    {
                        ComboBoxSource _ListedExchConlist = _static.ExchangeName;
                        if (cbcListedExch.SelectedItem != null)
                        {
                            string listExch = (cbcListedExch.SelectedItem as ComboBoxData).CValueMember;
                            THFatcaDetailsContext.cTHListedExchCode = listExch;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Builds the address type code from the editor's display text via ReturnNumAddressCode, so
        /// it depends on the exact wording of the text; the popup handler writes the same property
        /// from the value member instead.
        /// </summary>
        private void cbcAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if(UserAction.CrudState.ToString() =="Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if(THFatcaDetailsContext!=null)
                    {
                        // Address type
                        ComboBoxSource _addressConlist = _static.AddressType;
                        // Example: text "Registered Office" gives "4"; a text not among the five
                        // known wordings stores an empty string.
                        THFatcaDetailsContext.THAddressTypeCode = ReturnNumAddressCode(cbcAddressType.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Copies the selected country's Ccountry into cTHTaxresidence1 and shows its Cdescription;
        /// the condition again reads as context not null and (Inserted or Updated).
        /// </summary>
        private void cbcTaxResi1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _taxRes1 = sender as LookUpEdit;
                    string taxResi1 = string.Empty;
                    if (cbcTaxResi1 != null)
                    {
                        if (_taxRes1.SelectedItem != null)
                        {
                            // The selected item is cast to getKraCityStateLookupSC, the type bound
                            // from master entry 33.
                            taxResi1 = (_taxRes1.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            THFatcaDetailsContext.cTHTaxresidence1 = taxResi1;
                            var items = cbcTaxResi1.ItemsSource as List<getKraCityStateLookupSC>;
                            var data = items.Where(j => j.Ccountry == taxResi1);
                            if (data != null)
                                cbcTaxResi1.Text = data.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }            
        }

        /// <summary>
        /// Second ID proof selection: code to THIDtype2Code, editor text from the matching
        /// Cidproofdesc.
        /// </summary>
        private void leIDProof2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _IDProof2 = sender as LookUpEdit;
                        string IDProof2 = string.Empty;
                        if (leIDProof2 != null)
                        {
                            if (_IDProof2.SelectedItem != null)
                            {
                                IDProof2 = (_IDProof2.SelectedItem as getKraIDProofSC).Cidproofcode;
                                THFatcaDetailsContext.THIDtype2Code = IDProof2;
                                var items = leIDProof2.ItemsSource as List<getKraIDProofSC>;
                                var data = items.Where(j => j.Cidproofcode == IDProof2);
                                if (data != null)
                                    leIDProof2.Text = data.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Second tax residence selection: Ccountry to cTHTaxresidence2, text from the matching
        /// Cdescription.
        /// </summary>
        private void cbcTaxResi2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _taxRes2 = sender as LookUpEdit;
                    string taxResi2 = string.Empty;
                    if (cbcTaxResi2 != null)
                    {
                        if (_taxRes2.SelectedItem != null)
                        {
                            taxResi2 = (_taxRes2.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            THFatcaDetailsContext.cTHTaxresidence2 = taxResi2;
                            var items = cbcTaxResi2.ItemsSource as List<getKraCityStateLookupSC>;
                            var data = items.Where(j => j.Ccountry == taxResi2);
                            if (data != null)
                                cbcTaxResi2.Text = data.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Third ID proof selection: code to THIDtype3Code, editor text from the matching
        /// Cidproofdesc.
        /// </summary>
        private void leIDProof3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _IDProof3 = sender as LookUpEdit;
                        string IDProof3 = string.Empty;
                        if (leIDProof3 != null)
                        {
                            if (_IDProof3.SelectedItem != null)
                            {
                                IDProof3 = (_IDProof3.SelectedItem as getKraIDProofSC).Cidproofcode;
                                THFatcaDetailsContext.THIDtype3Code = IDProof3;
                                var items = leIDProof3.ItemsSource as List<getKraIDProofSC>;
                                var data = items.Where(j => j.Cidproofcode == IDProof3);
                                if (data != null)
                                    leIDProof3.Text = data.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Third tax residence selection: Ccountry to cTHTaxresidence3, text from the matching
        /// Cdescription.
        /// </summary>
        private void cbcTaxResi3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _taxRes3 = sender as LookUpEdit;
                    string taxResi3 = string.Empty;
                    if (cbcTaxResi3 != null)
                    {
                        if (_taxRes3.SelectedItem != null)
                        {
                            taxResi3 = (_taxRes3.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            THFatcaDetailsContext.cTHTaxresidence3 = taxResi3;
                            var items = cbcTaxResi3.ItemsSource as List<getKraCityStateLookupSC>;
                            var data = items.Where(j => j.Ccountry == taxResi3);
                            if (data != null)
                                cbcTaxResi3.Text = data.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }           
        }

        /// <summary>
        /// Fourth ID proof selection: code to THIDtype4Code, editor text from the matching
        /// Cidproofdesc.
        /// </summary>
        private void leIDProof4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _IDProof4 = sender as LookUpEdit;
                        string IDProof4 = string.Empty;
                        if (leIDProof4 != null)
                        {
                            if (_IDProof4.SelectedItem != null)
                            {
                                IDProof4 = (_IDProof4.SelectedItem as getKraIDProofSC).Cidproofcode;
                                THFatcaDetailsContext.THIDtype4Code = IDProof4;
                                var items = leIDProof4.ItemsSource as List<getKraIDProofSC>;
                                var data = items.Where(j => j.Cidproofcode == IDProof4);
                                if (data != null)
                                    leIDProof4.Text = data.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Fourth tax residence selection: Ccountry to cTHTaxresidence4, text from the matching
        /// Cdescription.
        /// </summary>
        private void cbcTaxResi4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _taxRes4 = sender as LookUpEdit;
                    string taxResi4 = string.Empty;
                    if (cbcTaxResi4 != null)
                    {
                        if (_taxRes4.SelectedItem != null)
                        {
                            taxResi4 = (_taxRes4.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            THFatcaDetailsContext.cTHTaxresidence4 = taxResi4;
                            var items = cbcTaxResi4.ItemsSource as List<getKraCityStateLookupSC>;
                            var data = items.Where(j => j.Ccountry == taxResi4);
                            if (data != null)
                                cbcTaxResi4.Text = data.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }            
        }

        /// <summary>
        /// Copies the selected source of wealth CCode into THSourceofwealthCode and shows its
        /// CSWealth text.
        /// </summary>
        private void leSourceWealth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _SourceWealth = sender as LookUpEdit;
                    string lcSourceWealthCode = string.Empty;
                    if (leSourceWealth != null)
                    {
                        if (_SourceWealth.SelectedItem != null)
                        {
                            lcSourceWealthCode = (_SourceWealth.SelectedItem as getSourceWealthSC).CCode;
                            THFatcaDetailsContext.THSourceofwealthCode = lcSourceWealthCode;
                            var items = leSourceWealth.ItemsSource as List<getSourceWealthSC>;
                            var data = items.Where(j => j.CCode == lcSourceWealthCode);
                            if (data != null)
                                leSourceWealth.Text = data.FirstOrDefault().CSWealth;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Builds the corporate service code from the display text via ReturnNumCorpCode; the popup
        /// handler writes the same property from the value member through ReturnCorpServiceCode.
        /// </summary>
        private void cbcCorpService_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null)
                    {
                        // ClientCorpService list
                        ComboBoxSource _ClientCorpServConlist = _static.CorpServices;
                        // Example: text "Money laundering / Pawning" gives "03"; any text not
                        // listed in ReturnNumCorpCode stores an empty string.
                        THFatcaDetailsContext.THCorpServicesCode = ReturnNumCorpCode(cbcCorpService.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Copies the selected tax exemption CTaxCode into cTHTaxexemptcode and shows its
        /// CTaxDescription.
        /// </summary>
        private void leTaxExmptCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _TaxExmptCode = sender as LookUpEdit;
                    string lcTaxExmptCode = string.Empty;
                    if (leTaxExmptCode != null)
                    {
                        if (_TaxExmptCode.SelectedItem != null)
                        {
                            lcTaxExmptCode = (_TaxExmptCode.SelectedItem as getTaxExemptionSC).CTaxCode;
                            THFatcaDetailsContext.cTHTaxexemptcode = lcTaxExmptCode;
                            var items = leTaxExmptCode.ItemsSource as List<getTaxExemptionSC>;
                            var data = items.Where(j => j.CTaxCode == lcTaxExmptCode);
                            // The description is read from the first entry whose CTaxCode equals
                            // the selected code.
                            leTaxExmptCode.Text = data.FirstOrDefault().CTaxDescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Reads the selected reason from leTaxPayReason1 and toggles its free-text box; the sender
        /// is cast but the named editor is what is read.
        /// </summary>
        private void leTaxPayReason1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {                    
                    LookUpEdit _taxReason1 = sender as LookUpEdit;
                    string taxReason1 = string.Empty;
                    // With no selection, or a selection that is not ComboBoxData, taxReason1 stays
                    // an empty string.
                    if (leTaxPayReason1 != null && (leTaxPayReason1.SelectedItem as ComboBoxData) != null)
                        taxReason1 = (leTaxPayReason1.SelectedItem as ComboBoxData).CValueMember;
                    if (THFatcaDetailsContext != null || taxReason1 != null)
                    {
                        // An empty or blank reason is not written, so clearing the selection keeps
                        // the last stored TaxPayReasonTH1 while the text box below is still
                        // locked.
                        if (!string.IsNullOrWhiteSpace(taxReason1))
                            THFatcaDetailsContext.TaxPayReasonTH1 = taxReason1;
                        // Example: selecting an item whose CValueMember is "B" unlocks the box;
                        // clearing the selection gives "" and locks it.
                        if (taxReason1.ToString() == "B")
                            txtTaxPayReason1.IsReadOnly = false;
                        else
                            txtTaxPayReason1.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Second tax payer reason selection: non-blank value to TaxPayReasonTH2, text box editable
        /// only for "B".
        /// </summary>
        private void leTaxPayReason2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _taxReason2 = sender as LookUpEdit;
                    string taxReason2 = string.Empty;
                    if (leTaxPayReason2 != null && (leTaxPayReason2.SelectedItem as ComboBoxData) != null)
                        taxReason2 = (leTaxPayReason2.SelectedItem as ComboBoxData).CValueMember;
                    if (THFatcaDetailsContext != null || taxReason2 != null)
                    {                        
                        if (!string.IsNullOrWhiteSpace(taxReason2))
                            THFatcaDetailsContext.TaxPayReasonTH2 = taxReason2;
                        if (taxReason2.ToString() == "B")
                            txtTaxPayReason2.IsReadOnly = false;
                        else
                            txtTaxPayReason2.IsReadOnly = true;
                    }
                }
            }
        }
        /// <summary>
        /// Third tax payer reason selection: non-blank value to TaxPayReasonTH3, text box editable
        /// only for "B".
        /// </summary>
        private void leTaxPayReason3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _taxReason3 = sender as LookUpEdit;
                    string taxReason3 = string.Empty;
                    if (leTaxPayReason3 != null && (leTaxPayReason3.SelectedItem as ComboBoxData) != null)
                        taxReason3 = (leTaxPayReason3.SelectedItem as ComboBoxData).CValueMember;
                    if (THFatcaDetailsContext != null || taxReason3 != null)
                    {                       
                        if (!string.IsNullOrWhiteSpace(taxReason3))
                            THFatcaDetailsContext.TaxPayReasonTH3 = taxReason3;
                        if (taxReason3.ToString() == "B")
                            txtTaxPayReason3.IsReadOnly = false;
                        else
                            txtTaxPayReason3.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Fourth tax payer reason selection: non-blank value to TaxPayReasonTH4, text box editable
        /// only for "B".
        /// </summary>
        private void leTaxPayReason4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _taxReason4 = sender as LookUpEdit;
                    string taxReason4 = string.Empty;
                    if (leTaxPayReason4 != null && (leTaxPayReason4.SelectedItem as ComboBoxData) != null)
                        taxReason4 = (leTaxPayReason4.SelectedItem as ComboBoxData).CValueMember;
                    if (THFatcaDetailsContext != null || taxReason4 != null)
                    {                       
                        if (!string.IsNullOrWhiteSpace(taxReason4))
                            THFatcaDetailsContext.TaxPayReasonTH4 = taxReason4;
                        if (taxReason4.ToString() == "B")
                            txtTaxPayReason4.IsReadOnly = false;
                        else
                            txtTaxPayReason4.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Maps the address type display wording to its code, matching the whole text exactly and
        /// case sensitively; "Business" gives "3", while "business" or "Business " give an empty
        /// string.
        /// </summary>
        public string ReturnNumAddressCode(string Value)
        {
            string AddressTypeCode = string.Empty;
            switch (Value)
            {
                case ("Residential or Business"):
                    AddressTypeCode = "1";
                    break;
                case ("Residential"):
                    AddressTypeCode = "2";
                    break;
                case ("Business"):
                    AddressTypeCode = "3";
                    break;
                case ("Registered Office"):
                    AddressTypeCode = "4";
                    break;
                case ("Unspecified"):
                    AddressTypeCode = "5";
                    break;
            }
            return AddressTypeCode;
        }

        /// <summary>
        /// Maps the corporate service display wording to its two-digit code with exact,
        /// case-sensitive matching; any text not listed gives an empty string.
        /// </summary>
        public string ReturnNumCorpCode(string Value)
        {
            string CorpServiceCode = string.Empty;
            switch (Value)
            {
                case ("Foreign Exchange / Money Changer Services"):
                    CorpServiceCode = "01";
                    break;
                case ("Gaming / Gambling / Lottery Services"):
                    CorpServiceCode = "02";
                    break;
                case ("Money laundering / Pawning"):
                    CorpServiceCode = "03";
                    break;
                // A text made of one space maps to "04".
                case (" "):
                    CorpServiceCode = "04";
                    break;
            }
            return CorpServiceCode;
        }	
    }
}
