/*
 * Fills the client form's lookup editors when the master-details service call completes, then
 * keeps the address and date-of-birth fields consistent as the user edits. The completion handler
 * unpacks a list of containers, takes each lookup list from a fixed position in it and binds it to
 * a combo, and it caches the state, city, category and sub-category lists in fields.
 * cbcCountry_EditValueChanged later filters those cached lists. chkPermanent_Checked copies the
 * correspondence address fields in ClientInformationContext into the permanent ones, or clears
 * them. It detaches the country handlers while it does this. dtdob_LostFocus checks the typed date
 * of birth and sets the minor checkbox from it.
 */
using DevExpress.Xpf.Core.Native;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using Microsoft.VisualBasic;
using Model;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Globalization;
using DevExpress.Xpf.LayoutControl;
using System.Linq;
using AppControls;
using System.ServiceModel;
using System.Windows.Interactivity;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientInformation.xaml.
    /// </summary>
    public partial class ClientInformation : BaseControl , IComponentConnector
    {
        /// <summary>
        /// Runs when the asynchronous getMasterDetails call returns. It binds nothing unless
        /// DeCompressor reports no error and the result decodes into a container list. Each lookup
        /// is read from a hard-coded index in that list, so the server must return the lists in the
        /// same order.
        /// </summary>
        private void mClient_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            // The loading flag is cleared before the result is checked, so it is reset even when
            // the call failed or the payload could not be decoded.
            IsLoading = false;
            List<ListContainer> container = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out container, false))
            {
                cbcGender.ItemsSource = _static.CGender;
                cbcGender.DisplayMember = "DisplayMember";
                cbcGender.ValueMember = "CValueMember";

                cbcStatus.ItemsSource = _static.ClientStatus;
                cbcStatus.DisplayMember = "DisplayMember";
                cbcStatus.ValueMember = "CValueMember";
                cbcGender.SelectedIndex = 0;

                cbcMarital.ItemsSource = _static.MaritalStatus;
                cbcMarital.DisplayMember = "DisplayMember";
                cbcMarital.ValueMember = "CValueMember";
                cbcMarital.SelectedIndex = 0;

                cbcUccService.ItemsSource = _static.UCCService;
                cbcUccService.DisplayMember = "DisplayMember";
                cbcUccService.ValueMember = "CValueMember";
                cbcUccService.SelectedIndex = 0;

                cbcContactType.ItemsSource = _static.ContactType;
                cbcContactType.DisplayMember = "DisplayMember";
                cbcContactType.ValueMember = "CValueMember";

                cbcPrefix.ItemsSource = _static.Prefix;
                cbcPrefix.DisplayMember = "DisplayMember";
                cbcPrefix.ValueMember = "CValueMember";
                cbcPrefix.SelectedIndex = 0;

                // Firms are shown by CUSERFIRMCODE but use CFIRMNAME as their value.
                cbcFirm.ItemsSource = DeCompressor.Execute<List<Model.GetFirmMaster>>(container[23].ListItem);
                cbcFirm.DisplayMember = "CUSERFIRMCODE";
                cbcFirm.ValueMember = "CFIRMNAME";
                List<Model.GetFirmMaster> _crtFrimlist = (List<Model.GetFirmMaster>)cbcFirm.ItemsSource;
                // Scans every firm and selects the one whose code string equals
                // CurrentCompany.Firmnumber. With codes "01","02","03" and Firmnumber "02",
                // SelectedIndex becomes 1. If no code matches, the selection is left unchanged.
                for (int i = 0; i <= _crtFrimlist.Count - 1; i++)
                {
                    if (_crtFrimlist[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                    {
                        cbcFirm.SelectedIndex = i;
                    }
                }
                cbcNationality.ItemsSource = DeCompressor.Execute<List<Model.getNationilitylookupSC>>(container[15].ListItem);
                cbcNationality.DisplayMember = "Cnationalitydesc";
                cbcNationality.ValueMember = "Cnationalitycode";
                cbcNationality.SelectedIndex = 0;
                // Decodes the same container item a second time so the code can be looked up by
                // description. After SelectedIndex = 0 the combo's Text is the first item's
                // description, and the code of the first entry with that description is copied
                // into the context.
                var _countryItems = DeCompressor.Execute<List<Model.getNationilitylookupSC>>(container[15].ListItem);
                if (_countryItems != null)
                {
                    var Value = _countryItems.Where(p => p.Cnationalitydesc.ToString() == cbcNationality.Text.ToString()).ToList();
                    if (Value != null)
                    {
                        if (Value.Count > 0)
                        {
                            ClientInformationContext.Cnationalitycode = Value.FirstOrDefault().Cnationalitycode;
                        }
                    }
                }

                leAddressProof.ItemsSource = DeCompressor.Execute<List<Model.getKraAddressProofSC>>(container[17].ListItem);
                leAddressProof.DisplayMember = "Caddressproofdesc";
                leAddressProof.ValueMember = "Caddressproofcode";
                leAddressProof.SelectedIndex = 0;
                // Works like the nationality lookup: the first description matching the shown text
                // supplies Addressproofper.
                var _AddressItems = DeCompressor.Execute<List<Model.getKraAddressProofSC>>(container[17].ListItem);
                if (_AddressItems != null)
                {
                    var Value = _AddressItems.Where(p => p.Caddressproofdesc.ToString() == leAddressProof.Text.ToString()).ToList();
                    if (Value != null)
                    {
                        if (Value.Count > 0)
                            ClientInformationContext.Addressproofper = Value.FirstOrDefault().Caddressproofcode;
                    }
                }


                leCorrAddressProof.ItemsSource = DeCompressor.Execute<List<Model.getKraCorAddressProofSC>>(container[29].ListItem);
                leCorrAddressProof.DisplayMember = "CCoraddressproofdesc";
                leCorrAddressProof.ValueMember = "CCoraddressproofcode";
                leCorrAddressProof.SelectedIndex = 0;
                // The correspondence proof list comes from its own container slot, and its matched
                // code goes to CCoraddressproofcode.
                var _AddressItems1 = DeCompressor.Execute<List<Model.getKraCorAddressProofSC>>(container[29].ListItem);
                if (_AddressItems1 != null)
                {
                    var Value = _AddressItems1.Where(p => p.CCoraddressproofdesc.ToString() == leCorrAddressProof.Text.ToString()).ToList();
                    if (Value != null)
                    {
                        if (Value.Count > 0)
                        {
                            ClientInformationContext.CCoraddressproofcode = Value.FirstOrDefault().CCoraddressproofcode;
                        }
                    }
                }


                // Country, state and city combos for both addresses are bound by name, so value
                // and display are the same string. Both country combos start with the text
                // "INDIA".
                cbcCountry.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(container[25].ListItem);
                cbcCountry.ValueMember = "Ccountry";
                cbcCountry.DisplayMember = "Ccountry";
                cbcCountry.Text = "INDIA";

                cbcState.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(container[26].ListItem);
                cbcState.ValueMember = "Cstate";
                cbcState.DisplayMember = "Cstate";
                // Keeps the full state list for cbcCountry_EditValueChanged, which filters it by
                // the selected country.
                _citystate = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(container[26].ListItem);

                cbcPerCity.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(container[27].ListItem);
                cbcPerCity.ValueMember = "Ccity";
                cbcPerCity.DisplayMember = "Ccity";
                // Keeps the full city list so cities can later be filtered by the selected state.
                _cityper = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(container[27].ListItem);

                cbcCorCountry.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(container[25].ListItem);
                cbcCorCountry.DisplayMember = "Ccountry";
                cbcCorCountry.ValueMember = "Ccountry";
                cbcCorCountry.Text = "INDIA";

                cbcCorrState.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(container[26].ListItem);
                cbcCorrState.ValueMember = "Cstate";
                cbcCorrState.DisplayMember = "Cstate";

                cbcCorrCity.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(container[27].ListItem);
                cbcCorrCity.ValueMember = "Ccity";
                cbcCorrCity.DisplayMember = "Ccity";

                // Branches are sorted by Branchname but shown and valued by Branchcode. If the
                // combo already shows a code, it is also stored in _loclientcontainer.Branchcode1.
                var data1 = DeCompressor.Execute<List<Model.ClientBranchMasterSC>>(container[28].ListItem);
                this.leBranchCode.ItemsSource = data1.OrderBy(i => i.Branchname);
                this.leBranchCode.DisplayMember = "Branchcode";
                this.leBranchCode.ValueMember = "Branchcode";
                if (!string.IsNullOrWhiteSpace(this.leBranchCode.Text)) _loclientcontainer.Branchcode1 = this.leBranchCode.Text;


                var categories = DeCompressor.Execute<List<ClientUccCategoryMasterSC>>(container[30].ListItem);
                // Sorts categories by description, groups by description and keeps the first of
                // each group, so each description appears once. Descriptions "B","A","B" become
                // "A","B".
                var distinctdata = categories.OrderBy(s => s.CUccCategoryDesc).GroupBy(p => p.CUccCategoryDesc).Select(g => g.First()).ToList();
                this.cbcUccCategory.ItemsSource = distinctdata;
                this.cbcUccCategory.DisplayMember = "CUccCategoryDesc";
                this.cbcUccCategory.ValueMember = "CUccCategoryDesc";
                // The undeduplicated category list is kept separately, because the combo only
                // holds one row per description.
                this._fatcaCategory = DeCompressor.Execute<List<ClientUccCategoryMasterSC>>(container[30].ListItem);


                ntxtpincode.Text = string.Empty; //for setting in null
                nisdnocor.Text = string.Empty;
                npincodeper.Text = string.Empty;
                nisdnoper.Text = string.Empty;
                // Sets the date of birth in the context to 1 January 1900, parsed with an explicit
                // dd/MM/yyyy format and en-GB culture.
                ClientInformationContext.Dateofbirth = DateTime.ParseExact("01/01/1900", "dd/MM/yyyy", new CultureInfo("en-GB"));
                cbcServiceState.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(container[26].ListItem);
                cbcServiceState.ValueMember = "Cstate";
                cbcServiceState.DisplayMember = "Cstate";

                this._uccsubcat = DeCompressor.Execute<List<ClientUccSubCategoryMasterSC>>(container[43].ListItem);
                cbcUccSubCat.ItemsSource = _uccsubcat;
                cbcUccSubCat.SelectedIndex = 0;

                // Focus is queued on the dispatcher rather than set directly, so it takes effect
                // after this handler and the bindings it changed have finished.
                Dispatcher.BeginInvoke(() =>
                {
                    this.txtBackofficid.Focus();
                });

                var defaultdp = DeCompressor.Execute<List<Model.tblld>>(container[44].ListItem);
                // Default DP code, ID and exchange are taken from the first row of that container
                // only, and only when that list is non-empty.
                if (defaultdp != null && defaultdp.Count>0)
                {
                    DefaultDpDetails.DpCode = defaultdp[0].Str1;
                    DefaultDpDetails.DpID = defaultdp[0].Str2;
                    DefaultDpDetails.Exchange = defaultdp[0].Str3;
                }
            }
        }

        /// <summary>
        /// Checks the date of birth when the editor loses focus, but only while a CRUD state is set
        /// and some text has been typed. The text goes through Helper.year4Dig and is then parsed
        /// exactly as dd/MM/yyyy. ParseExact throws if the result does not match that format.
        /// </summary>
        private void dtdob_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState != null && dtdob.DisplayText != null && !string.IsNullOrWhiteSpace(dtdob.DisplayText))
                {
                    {
                        DateTime date = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtdob.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        if (date <= DateTime.Today)
                        {
                            // DateDiff with "d" counts whole days from the birth date to today.
                            // Fewer than 6575 days checks the minor box. For example, a birth date
                            // 100 days ago gives 100, so the box is checked.
                            if (DateAndTime.DateDiff("d", date, DateTime.Today, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) < 6575)
                            {
                                chkminor1.IsChecked = true;
                            }
                            else
                            {
                                chkminor1.IsChecked = false;
                            }
                        }
                        else
                        {
                            // A birth date after today is rejected: the text is cleared, the minor
                            // box is unchecked and a message is shown.
                            dtdob.Text = "";
                            chkminor1.IsChecked = false;
                            MessageHelper.Show("Date of Birth can not be greater than Today");
                        }

                    }

                }


            }
        }

        private void dtdob_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
        }


        /// <summary>
        /// Handles the same-as-correspondence checkbox, and only when a CRUD state is set, is
        /// non-blank and a context exists. Checking it copies the correspondence fields into the
        /// permanent ones. Unchecking it clears them.
        /// </summary>
        private void chkPermanent_Checked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (this.ClientInformationContext != null)
                    {
                        // The country handlers are detached here and reattached at the end.
                        // Otherwise, writing the copied country values could raise
                        // cbcCountry_EditValueChanged, which reloads the state and city lists and
                        // blanks the city and state text boxes.
                        cbcCountry.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(cbcCountry_EditValueChanged);
                        cbcCorCountry.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(cbcCorCountry_EditValueChanged);
                        if (this.chkPermanent.IsChecked == true)
                        {
                            // PerAddresChk marks that a copy has been made. The clearing branch
                            // below runs only when it is set, so unchecking the box before any
                            // copy leaves the permanent fields alone.
                            PerAddresChk = true;
                            // For "INDIA", city and state are picked from combos; for any other
                            // country they are typed into text boxes.
                            if (cbcCorCountry.Text == "INDIA")
                            {
                                lytCorCitycmb.Visibility = Visibility.Visible;
                                lytCorCitytxt.Visibility = Visibility.Collapsed;
                                lytCorStatecmb.Visibility = Visibility.Visible;
                                lytCorStatetxt.Visibility = Visibility.Collapsed;
                            }
                            else
                            {
                                lytCorCitycmb.Visibility = Visibility.Collapsed;
                                lytCorCitytxt.Visibility = Visibility.Visible;
                                lytCorStatecmb.Visibility = Visibility.Collapsed;
                                lytCorStatetxt.Visibility = Visibility.Visible;
                            }
                            this.ClientInformationContext.Address1per = this.ClientInformationContext.Address1cor;
                            this.ClientInformationContext.Address2per = this.ClientInformationContext.Address2cor;
                            this.ClientInformationContext.Address3per = this.ClientInformationContext.Address3cor;
                            this.ClientInformationContext.Countryper = this.ClientInformationContext.Countrycor;
                            this.ClientInformationContext.Stateper = this.ClientInformationContext.Statecor;
                            this.ClientInformationContext.Cityper = this.ClientInformationContext.Citycor;
                            // The text-box versions of the permanent state and city take the same
                            // correspondence values as the combo versions, so either layout shows
                            // the copied address.
                            this.ClientInformationContext.StateperTxt = this.ClientInformationContext.Statecor;
                            this.ClientInformationContext.CityperTxt = this.ClientInformationContext.Citycor;
                            this.ClientInformationContext.Pincodeper = this.ClientInformationContext.Pincodecor;
                            this.ClientInformationContext.Telphone1per = this.ClientInformationContext.Telphone1cor;
                            this.ClientInformationContext.Addressproofper = this.ClientInformationContext.Addressproofcor;
                            this.ClientInformationContext.Caddressproofdescper = this.ClientInformationContext.Caddressproofdesccor;
                            this.ClientInformationContext.Caddressproofcode = this.ClientInformationContext.CCoraddressproofcode;
                            // The permanent ISD field receives the correspondence ISD and STD
                            // values joined together.
                            this.ClientInformationContext.Isdnoper = this.ClientInformationContext.Isdnocor + this.ClientInformationContext.Stdnocor;

                        }
                        else if (this.chkPermanent.IsChecked == false &&  this.PerAddresChk)
                        {
                            this.ClientInformationContext.Address1per = null;
                            this.ClientInformationContext.Address2per = null;
                            this.ClientInformationContext.Address3per = null;
                            this.ClientInformationContext.Countryper = null;
                            this.ClientInformationContext.Stateper = null;
                            this.ClientInformationContext.Cityper = null;
                            this.ClientInformationContext.StateperTxt = null;
                            this.ClientInformationContext.CityperTxt = null;
                            // Pincodeper is numeric, so it is reset to 0 rather than null.
                            this.ClientInformationContext.Pincodeper = 0;
                            this.ClientInformationContext.Telphone1per = null;
                            this.ClientInformationContext.Caddressproofcode = null;
                        }
                        // The permanent address layout is switched by cbcCountry's text whether or
                        // not anything was copied.
                        if (cbcCountry.Text == "INDIA")
                        {

                            lytCitycmb.Visibility = Visibility.Visible;
                            lytCitytxt.Visibility = Visibility.Collapsed;
                            lytStatecmb.Visibility = Visibility.Visible;
                            lytStatetxt.Visibility = Visibility.Collapsed;
                        }
                        else
                        {
                            lytCitycmb.Visibility = Visibility.Collapsed;
                            lytCitytxt.Visibility = Visibility.Visible;
                            lytStatecmb.Visibility = Visibility.Collapsed;
                            lytStatetxt.Visibility = Visibility.Visible;
                        }
                        cbcCountry.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(cbcCountry_EditValueChanged);
                        cbcCorCountry.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(cbcCorCountry_EditValueChanged);
                    }
                }
            }
        }

        /// <summary>
        /// Runs when the permanent country changes, and only in the "Inserted" or "Updated" states.
        /// </summary>
        private void cbcCountry_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    var _objCountry = cbcCountry.SelectedItem as getCityStateLookupSC;
                    IEnumerable<getCityStateLookupSC> citystateItems;
                    List<getCityStateLookupSC> _citystate1;
                    IEnumerable<getCityStateLookupSC> cityperItems;
                    if (_objCountry != null)
                    {
                        if (_objCountry.Ccountry == "INDIA")
                        {
                            // For INDIA, the state combo gets only the cached states of that
                            // country, and its first entry is selected.
                            citystateItems = _citystate.Where(p => p.Ccountry == _objCountry.Ccountry);
                            _citystate1 = new List<getCityStateLookupSC>();
                            _citystate1.AddRange(citystateItems.ToList());
                            cbcState.ItemsSource = _citystate1;
                            cbcState.SelectedIndex = 0;

                            _citystate1 = new List<getCityStateLookupSC>();
                            // This must follow cbcState.SelectedIndex = 0. The city list is
                            // filtered by cbcState.Text, which is only the new first state once
                            // that selection is made.
                            cityperItems = _cityper.Where(i => i.Cstate == cbcState.Text);
                            _citystate1.AddRange(cityperItems.ToList());
                            cbcPerCity.ItemsSource = _citystate1;
                            cbcPerCity.SelectedIndex = 0;

                            lytCitycmb.Visibility = Visibility.Visible;
                            lytCitytxt.Visibility = Visibility.Collapsed;
                            lytStatecmb.Visibility = Visibility.Visible;
                            lytStatetxt.Visibility = Visibility.Collapsed;
                            // The permanent mobile editor accepts up to 10 digits for INDIA and up
                            // to 14 for other countries, enforced through a RegEx mask.
                            nmobileper.MaxLength = 10;
                            nmobileper.Mask = @"\d{0,10}";
                            nmobileper.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                        }
                        else
                        {
                            lytCitycmb.Visibility = Visibility.Collapsed;
                            lytCitytxt.Visibility = Visibility.Visible;
                            // Moving to a non-INDIA country clears the typed city and state, and
                            // the user enters them as free text.
                            txtCity.Text = string.Empty;
                            lytStatecmb.Visibility = Visibility.Collapsed;
                            lytStatetxt.Visibility = Visibility.Visible;
                            txtState.Text = string.Empty;
                            nmobileper.MaxLength = 14;
                            nmobileper.Mask = @"\d{0,14}";
                            nmobileper.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        }
                    }

                    // chkAddress receives both country texts. It runs on every country change in
                    // these states, including when the selected item is not a city-state record.
                    chkAddress(cbcCountry.Text, cbcCorCountry.Text);
                }
            }
        }
    }
}
