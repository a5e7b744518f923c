/*
 * Handles the nominee, minor and guardian part of a client master form. It covers cascading
 * country, state and city combo boxes, guardian date-of-birth checks, a server-side duplicate
 * check on the email address, and check boxes that make fields editable or copy permanent or
 * correspondence addresses into up to three nominee slots. The cascades filter two shared lookup
 * collections by ParentOid and bind the result as the next combo's items: _citystate supplies
 * states and _cityper supplies cities. A shared flag, _chkSelectedindex, ties the parts together.
 * Every address-copy handler sets it to true, and every cascade handler does nothing while it is
 * true, so filling fields from an address does not start state or city refills. The minor toggles
 * and the date checks run only when UserAction.CrudState is non-null.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using Model;


namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for MinorDetails.xaml
    /// </summary>
    public partial class MinorDetails : BaseControl
    {

        #region cbcnomineecountry_SelectedIndexChanged
        /// <summary>
        /// Reads all three nominee country boxes on every call, whichever one raised the event, and
        /// goes on if any of them has a selection and the address-copy flag is false. Each country
        /// with a selection gets its states filtered from _citystate by ParentOid. For example, if
        /// only the second country has a selection, the second state box gets that country's states
        /// and the first state box is bound to an empty list.
        /// </summary>
        private void cbcnomineecountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var _objCountry = cbcnomineecountry.SelectedItem as getCityStateLookupSC;

            var _objCountry1 = cbcnomineecountry2.SelectedItem as getCityStateLookupSC;

            var _objCountry2 = cbcnomineecountry23.SelectedItem as getCityStateLookupSC;

            if ((_objCountry != null || _objCountry1 != null || _objCountry2 != null) && !_chkSelectedindex)
            {
                // Where is lazy, so a lambda that would read a null country never runs. Each query
                // is enumerated only by the ToList call inside its matching non-null check below.
                IEnumerable<getCityStateLookupSC> stateenum = _citystate.Where(t => t.ParentOid == _objCountry.Oid);
                IEnumerable<getCityStateLookupSC> stateenum1 = _citystate.Where(t => t.ParentOid == _objCountry1.Oid);
                IEnumerable<getCityStateLookupSC> stateenum2 = _citystate.Where(t => t.ParentOid == _objCountry2.Oid);
                List<getCityStateLookupSC> statelist = new List<getCityStateLookupSC>();
                List<getCityStateLookupSC> statelist1 = new List<getCityStateLookupSC>();
                List<getCityStateLookupSC> statelist2 = new List<getCityStateLookupSC>();
                if (_objCountry != null)
                {
                    statelist.AddRange(stateenum.ToList());
                }
                if (_objCountry1 != null)
                {
                    statelist1.AddRange(stateenum1.ToList());
                    // The second and third state boxes are rebound only when their own country has
                    // a selection; otherwise they keep their previous items.
                    cbcnomineeState2.ItemsSource = statelist1;
                }
                if (_objCountry2 != null)
                {
                    statelist2.AddRange(stateenum2.ToList());
                    cbcnomineeState23.ItemsSource = statelist2;
                }
                // The first nominee's state list is bound here, and its first entry is selected,
                // only when the first nominee's own country changed, so that the city cascade
                // fires at once.
                cbcnomineeState.ItemsSource = statelist;
                if (sender == cbcnomineecountry)
                    cbcnomineeState.SelectedIndex = 0;
            }

        }
        #endregion

        #region cbcnomineeState_SelectedIndexChanged
        private void cbcnomineeState_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var _objState = cbcnomineeState.SelectedItem as getCityStateLookupSC;


            // Cities come from _cityper rather than _citystate, matched on the selected state's
            // Oid as their parent. Only the first nominee's own state box cascades its cities.
            if (_objState != null && !_chkSelectedindex && sender == cbcnomineeState)
            {
                // Example: a selected state whose Oid is 7 yields every _cityper entry whose
                // ParentOid is 7, and the first of them is selected.
                IEnumerable<getCityStateLookupSC> cityenum = _cityper.Where(t => t.ParentOid == _objState.Oid);
                List<getCityStateLookupSC> citylist = new List<getCityStateLookupSC>();

                citylist.AddRange(cityenum.ToList());
                cbcnomineecity.ItemsSource = citylist;
                cbcnomineecity.SelectedIndex = 0;
            }
        }
        #endregion
        #region cbcguardiancountry_SelectedIndexChanged
        /// <summary>
        /// This is the guardian counterpart of the nominee country cascade. It uses one box and its
        /// states come from _citystate.
        /// </summary>
        private void cbcguardiancountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {


            var _objCountry = cbcguardiancountry.SelectedItem as getCityStateLookupSC;

            // Only the first guardian's own country box refills the first guardian's states.
            if (_objCountry != null && !_chkSelectedindex && sender == cbcguardiancountry)
            {
                IEnumerable<getCityStateLookupSC> stateenum = _citystate.Where(t => t.ParentOid == _objCountry.Oid);
                List<getCityStateLookupSC> statelist = new List<getCityStateLookupSC>();
                statelist.AddRange(stateenum.ToList());
                cbcguardianstate.ItemsSource = statelist;
                // Selecting the first state lets the guardian state handler below refill the
                // cities, when that handler is attached to this box's selection change.
                cbcguardianstate.SelectedIndex = 0;
            }

        }

        #endregion

        /// <summary>
        /// The clicked button's Tag names what to check. Only "EMAILID" maps to a value, the email
        /// text. Any other tag, or a blank email, leaves the value empty, and no request is sent.
        /// </summary>
        private void btnCheckDuplicateValues_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            string vCheckedFor = Convert.ToString((sender as MyButtonEdit).Tag);
            string vDuplicateValue = string.Empty;
            if (vCheckedFor == "EMAILID") vDuplicateValue = txtEmailAddress.Text;

            if (!string.IsNullOrWhiteSpace(vDuplicateValue) && !string.IsNullOrWhiteSpace(vCheckedFor))
                CheckDuplicateValue(vDuplicateValue, vCheckedFor);
        }
        /// <summary>
        /// Repeats the caller's blank check so that direct callers also skip empty input. IsLoading
        /// is set before the asynchronous request, and the completion handler clears it.
        /// </summary>
        private void CheckDuplicateValue(string vDuplicateValue, string vCheckedFor)
        {
            if (!string.IsNullOrWhiteSpace(vDuplicateValue) && !string.IsNullOrWhiteSpace(vCheckedFor))
            {
                this.IsLoading = true;
                // Subscribes just before each request, and the completion handler removes the
                // subscription again. The removal matches because two delegates for the same
                // instance method on the same object compare equal.
                _MasterProxy.CheckDuplicateValueCompleted += new EventHandler<MasterProxy.CheckDuplicateValueCompletedEventArgs>(_MasterProxy_CheckDuplicateValueCompleted);
                _MasterProxy.CheckDuplicateValueAsync(vDuplicateValue, vCheckedFor, vCheckedFor);
            }
        }

        /// <summary>
        /// Runs when the service answers. IsLoading is cleared first so the busy state ends in
        /// every case. A non-empty result with no error is shown as a message, and an error goes to
        /// the service error dialog. A null or blank result with no error ends without any message.
        /// </summary>
        private void _MasterProxy_CheckDuplicateValueCompleted(object sender, MasterProxy.CheckDuplicateValueCompletedEventArgs e)
        {
            this.IsLoading = false;
            _MasterProxy.CheckDuplicateValueCompleted -= new EventHandler<MasterProxy.CheckDuplicateValueCompletedEventArgs>(_MasterProxy_CheckDuplicateValueCompleted);

            if (e.Error == null && !string.IsNullOrWhiteSpace(e.Result))
                MyMessageHelper.ShowMessage(e.Result);
            else if (e.Error != null)
                MyMessageHelperEx.ShowServiceError(this, e.Error);
        }

        /// <summary>
        /// Works like the nominee city cascade, but for the guardian: it filters _cityper by the
        /// selected state's Oid and selects the first city. It runs only when this box raised the
        /// event and the flag is false.
        /// </summary>
        private void cbcguardianstate_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var _objState = cbcguardianstate.SelectedItem as getCityStateLookupSC;


            if (_objState != null && !_chkSelectedindex && sender == cbcguardianstate)
            {
                IEnumerable<getCityStateLookupSC> cityenum = _cityper.Where(t => t.ParentOid == _objState.Oid);
                List<getCityStateLookupSC> citylist = new List<getCityStateLookupSC>();

                citylist.AddRange(cityenum.ToList());
                cbcguardiancity.ItemsSource = citylist;
                cbcguardiancity.SelectedIndex = 0;
            }
        }
        #region Nominee check box
        #region NomineeOpted
        /// <summary>
        /// IsChecked is compared with true, so unchecked and indeterminate both take the else
        /// branch. Checking enables the section and lets the two address-copy boxes be changed.
        /// Otherwise those boxes become read-only and the section is disabled.
        /// </summary>
        private void chkNomineeOpted_Checked(object sender, RoutedEventArgs e)
        {
            if (chkNomineeOpted.IsChecked == true)
            {
                EnableDisableControl(true);
                chkSameNomPermanent.IsReadOnly = false;
                chkCorrNomAddress.IsReadOnly = false;

            }
            else
            {
                chkSameNomPermanent.IsReadOnly = true;
                chkCorrNomAddress.IsReadOnly = true;
                EnableDisableControl(false);
                // Set after EnableDisableControl(false) so that, whatever that call did to this
                // box, it ends up enabled and the user can opt in again.
                chkNomineeOpted.IsEnabled = true;
            }
        }
        #endregion
        #region  Nominee1 minor
        /// <summary>
        /// Does nothing when UserAction.CrudState is null. Checked makes the first guardian context
        /// and its two address-copy boxes editable, and enables the context. Unchecked makes them
        /// read-only but leaves IsEnable as it was. An indeterminate state changes nothing.
        /// </summary>
        private void chkminor_Checked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (chkminor.IsChecked == true)
                {
                    MinorGuardianContext.IsReadOnly = false;

                    chkSameMinorPermanent.IsReadOnly = false;
                    chkCorrMinorAddress.IsReadOnly = false;
                    MinorGuardianContext.IsEnable = true;
                }
                else if (chkminor.IsChecked == false)
                {
                    MinorGuardianContext.IsReadOnly = true;
                    chkSameMinorPermanent.IsReadOnly = true;
                    chkCorrMinorAddress.IsReadOnly = true;
                }
            }
        }
        #endregion 
        #region Mminor2
        /// <summary>
        /// Follows the same rules for the second slot. The chained assignment on checking enables
        /// SecondNominee as well as SecondGurd.
        /// </summary>
        private void chkminor2_Checked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (chkminor2.IsChecked == true)
                {
                    SecondGurd.IsReadOnly = false;
                    chkSameMinorPermanent2.IsReadOnly = false;
                    chkCorrMinorAddress2.IsReadOnly = false;
                    SecondGurd.IsEnable = SecondNominee.IsEnable = true;
                }
                else if (chkminor2.IsChecked == false)
                {
                    SecondGurd.IsReadOnly = true;
                    chkSameMinorPermanent2.IsReadOnly = true;
                    chkCorrMinorAddress2.IsReadOnly = true;
                }
            }
        }

        #endregion
        #region Mminor3
        /// <summary>
        /// Follows the same rules for the third slot, using Thirdgurd and the third pair of
        /// address-copy boxes.
        /// </summary>
        private void chkminor3_Checked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (chkminor3.IsChecked == true)
                {
                    Thirdgurd.IsReadOnly = false;
                    chkSameMinorPermanent3.IsReadOnly = false;
                    chkCorrMinorAddress3.IsReadOnly = false;
                    Thirdgurd.IsEnable = true;
                }
                else if (chkminor3.IsChecked == false)
                {
                    Thirdgurd.IsReadOnly = true;
                    chkSameMinorPermanent3.IsReadOnly = true;
                    chkCorrMinorAddress3.IsReadOnly = true;
                }
            }
        }
        #endregion 
        #endregion
        #region GuardianDob
        #region MajorminorDob
        /// <summary>
        /// Validates the first guardian's date of birth when the field loses focus, and only when
        /// CrudState is non-null and the displayed text is not empty. The text passes through
        /// Helper.year4Dig and is then parsed exactly as dd/MM/yyyy under en-GB. ParseExact throws
        /// FormatException if the result does not match that pattern.
        /// </summary>
        private void Guardiandob_lostfocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (dtguardiandob.DisplayText != null && dtguardiandob.DisplayText != "")
                {
                    DateTime result = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtguardiandob.DisplayText), "dd/MM/yyyy",
                                                                   System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));
                    if (result <= DateTime.Today)
                    {
                        // DateDiff with the "d" interval counts whole days from the birth date to
                        // today. The first-day-of-week and first-week arguments only matter for
                        // week intervals.
                        long no_of_days = Microsoft.VisualBasic.DateAndTime.DateDiff("d", result, DateTime.Today, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1);
                        // Example: a date 1000 days ago gives 1000, which is below 6575, so the
                        // field is cleared and the minor alert is shown. Today's date gives 0 and
                        // is rejected the same way. Future dates take the else branch instead.
                        if (no_of_days < 6575)
                        {
                            dtguardiandob.Text = null;
                            MessageHelper.Show("Guardian can not be Minor", "Alert", dtguardiandob);
                        }
                    }
                    else
                    {
                        // A future date empties the field and shows the alert anchored to the same
                        // editor.
                        dtguardiandob.Text = "";
                        MessageHelper.Show("Date of Birth can not be greater than Today", "Alert", dtguardiandob);
                    }
                }
            }
        }
        #endregion
        #region MajorMinorDOB2
        /// <summary>
        /// Applies the same parsing, day count and alerts as the first guardian's handler to
        /// dtguardiandob2.
        /// </summary>
        private void Guardiandob2_lostfocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (dtguardiandob.DisplayText != null && dtguardiandob2.DisplayText != "")
                {
                    DateTime result = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtguardiandob2.DisplayText), "dd/MM/yyyy",
                                                                   System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));
                    if (result <= DateTime.Today)
                    {
                        long no_of_days = Microsoft.VisualBasic.DateAndTime.DateDiff("d", result, DateTime.Today, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1);
                        if (no_of_days < 6575)
                        {
                            dtguardiandob2.Text = null;
                            MessageHelper.Show("Guardian can not be Minor", "Alert", dtguardiandob2);
                        }
                    }
                    else
                    {
                        dtguardiandob2.Text = "";
                        MessageHelper.Show("Date of Birth can not be greater than Today", "Alert", dtguardiandob2);
                    }
                }
            }
        }
        #endregion
        #region MajorMinorDOB3
        /// <summary>
        /// Applies the same parsing, day count and alerts to the third guardian's field,
        /// dtguardiandob23.
        /// </summary>
        private void Guardiandob3_lostfocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (dtguardiandob23.DisplayText != null && dtguardiandob23.DisplayText != "")
                {
                    DateTime result = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtguardiandob23.DisplayText), "dd/MM/yyyy",
                                                                   System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));
                    if (result <= DateTime.Today)
                    {
                        long no_of_days = Microsoft.VisualBasic.DateAndTime.DateDiff("d", result, DateTime.Today, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1);
                        if (no_of_days < 6575)
                        {
                            dtguardiandob23.Text = null;
                            MessageHelper.Show("Guardian can not be Minor", "Alert", dtguardiandob23);
                        }
                    }
                    else
                    {
                        dtguardiandob23.Text = "";
                        MessageHelper.Show("Date of Birth can not be greater than Today", "Alert", dtguardiandob23);
                    }
                }
            }
        }
        #endregion
        #endregion

        #region Nominee
        #region Nominee 1
        /// <summary>
        /// Sets the flag first so the cascades stay quiet while address fields are filled. The
        /// permanent and correspondence options exclude each other, so a checked correspondence box
        /// is cleared. PerManentAddress is then called with true for group "Nominee", slot
        /// "Nominee_1". Unchecking calls it with false. The flag is still true afterwards.
        /// </summary>
        private void chkSameNomPermanent_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkSameNomPermanent.IsChecked == true)
            {
                if (chkCorrNomAddress.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    // If the correspondence box's handler is attached to its unchecked event, that
                    // handler runs here, before PerManentAddress, and sets the flag to true again.
                    this.chkCorrNomAddress.IsChecked = false;
                    _chkSelectedindex = true;
                }
                PerManentAddress(true, "Nominee", "Nominee_1");
            }
            else if (chkSameNomPermanent.IsChecked == false)
            {
                PerManentAddress(false, "Nominee", "Nominee_1");
            }
        }

        #endregion

        #region Nominee 2
        /// <summary>
        /// Uses the same pattern for slot "Nominee_2" with the second nominee's pair of boxes.
        /// </summary>
        private void chkSameNomPermanent2_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkSameNomPermanent2.IsChecked == true)
            {
                if (chkCorrNomAddress2.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkCorrNomAddress2.IsChecked = false;
                    _chkSelectedindex = true;
                }
                PerManentAddress(true, "Nominee", "Nominee_2");
            }
            else if (chkSameNomPermanent2.IsChecked == false)
            {
                PerManentAddress(false, "Nominee", "Nominee_2");
            }
        }


        #endregion

        #region Nominee 3
        /// <summary>
        /// Uses the same pattern for slot "Nominee_3" with the third nominee's pair of boxes.
        /// </summary>
        private void chkSameNomPermanent3_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkSameNomPermanent3.IsChecked == true)
            {
                if (chkCorrNomAddress3.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkCorrNomAddress3.IsChecked = false;
                    _chkSelectedindex = true;
                }
                PerManentAddress(true, "Nominee", "Nominee_3");
            }
            else if (chkSameNomPermanent3.IsChecked == false)
            {
                PerManentAddress(false, "Nominee", "Nominee_3");
            }
        }

        #endregion
        #endregion
        #region Validation
        /// <summary>
        /// Acts only on edits that come from typing (UpdateSource TextInput) with non-empty text.
        /// It also requires CrudState to be set, not empty and not "Deleted".
        /// </summary>
        private void txtEmailAddress_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput && !String.IsNullOrEmpty(this.txtEmailAddress.Text))
            {
                if ((UserAction.CrudState != null) && (UserAction.CrudState.ToString() != "Deleted" && UserAction.CrudState != ""))
                {
                    string result = string.Empty;
                }
            }
        }
        #endregion
        private void ctxtshareper_LostFocus(object sender, RoutedEventArgs e)
        {
        }

        #region Minor

        #region Major Minor 1

        /// <summary>
        /// This is the minor counterpart of the nominee permanent-address copy. It clears
        /// chkCorrMinorAddress when needed and calls PerManentAddress with group "Minor", slot
        /// "Nominee_1".
        /// </summary>
        private void chkSameMinorPermanent_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkSameMinorPermanent.IsChecked == true)
            {
                if (chkCorrMinorAddress.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkCorrMinorAddress.IsChecked = false;
                    _chkSelectedindex = true;
                }
                PerManentAddress(true, "Minor", "Nominee_1");
            }
            else if (chkSameMinorPermanent.IsChecked == false)
            {
                PerManentAddress(false, "Minor", "Nominee_1");
            }
        }


        #endregion

        #region Major Minor 2

        /// <summary>
        /// Uses the same pattern for the minor of slot "Nominee_2", clearing chkCorrMinorAddress2.
        /// </summary>
        private void chkSameMinorPermanent2_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkSameMinorPermanent2.IsChecked == true)
            {
                if (chkCorrMinorAddress2.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkCorrMinorAddress2.IsChecked = false;
                    _chkSelectedindex = true;
                }
                PerManentAddress(true, "Minor", "Nominee_2");
            }
            else if (chkSameMinorPermanent2.IsChecked == false)
            {
                PerManentAddress(false, "Minor", "Nominee_2");
            }
        }


        #endregion

        #region Major Minor 3

        /// <summary>
        /// Uses the same pattern for the minor of slot "Nominee_3", clearing chkCorrMinorAddress3.
        /// </summary>
        private void chkSameMinorPermanent3_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkSameMinorPermanent3.IsChecked == true)
            {
                if (chkCorrMinorAddress3.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkCorrMinorAddress3.IsChecked = false;
                    _chkSelectedindex = true;
                }
                PerManentAddress(true, "Minor", "Nominee_3");
            }
            else if (chkSameMinorPermanent3.IsChecked == false)
            {
                PerManentAddress(false, "Minor", "Nominee_3");
            }
        }
        #endregion
        #endregion

        #region Major Minor 1

        /// <summary>
        /// This is the correspondence-address counterpart for the first minor. It sets the flag,
        /// clears chkSameMinorPermanent if checked, and calls CorresPondenceAddress with group
        /// "Minor" and an empty slot key. The second and third minors pass "Nominee_2" and
        /// "Nominee_3".
        /// </summary>
        private void chkCorrMinorAddress_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkCorrMinorAddress.IsChecked == true)
            {
                if (chkSameMinorPermanent.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkSameMinorPermanent.IsChecked = false;
                    _chkSelectedindex = true;
                }
                CorresPondenceAddress(true, "Minor", "");
            }
            else if (chkCorrMinorAddress.IsChecked == false)
            {
                CorresPondenceAddress(false, "Minor", "");
            }
        }

        #endregion
        #region Major Minor 2
        /// <summary>
        /// Handles the second minor: it clears chkSameMinorPermanent2 when needed, then copies or
        /// releases the correspondence address for slot "Nominee_2".
        /// </summary>
        private void chkCorrMinorAddress2_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkCorrMinorAddress2.IsChecked == true)
            {
                if (chkSameMinorPermanent2.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkSameMinorPermanent2.IsChecked = false;
                    _chkSelectedindex = true;
                }
                CorresPondenceAddress(true, "Minor", "Nominee_2");
            }
            else if (chkCorrMinorAddress2.IsChecked == false)
            {
                CorresPondenceAddress(false, "Minor", "Nominee_2");
            }
        }
        #endregion

        #region Major Minor 3

        /// <summary>
        /// Handles the third minor: it clears chkSameMinorPermanent3 when needed, then copies or
        /// releases the correspondence address for slot "Nominee_3".
        /// </summary>
        private void chkCorrMinorAddress3_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkCorrMinorAddress3.IsChecked == true)
            {
                if (chkSameMinorPermanent3.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkSameMinorPermanent3.IsChecked = false;
                    _chkSelectedindex = true;
                }
                CorresPondenceAddress(true, "Minor", "Nominee_3");
            }
            else if (chkCorrMinorAddress3.IsChecked == false)
            {
                CorresPondenceAddress(false, "Minor", "Nominee_3");
            }
        }
        #endregion
        #region Nominee-1
        /// <summary>
        /// Handles the correspondence address for the first nominee. It clears chkSameNomPermanent
        /// when needed and calls CorresPondenceAddress with group "Nominee" and an empty slot key.
        /// </summary>
        private void chkCorrNomAddress_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkCorrNomAddress.IsChecked == true)
            {
                if (chkSameNomPermanent.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkSameNomPermanent.IsChecked = false;
                    _chkSelectedindex = true;
                }
                CorresPondenceAddress(true, "Nominee", "");
            }
            else if (chkCorrNomAddress.IsChecked == false)
            {
                CorresPondenceAddress(false, "Nominee", "");
            }
        }
        #endregion
        #region Nominee-2

        /// <summary>
        /// Uses the same pattern for the second nominee with slot key "Nominee_2", clearing
        /// chkSameNomPermanent2 first.
        /// </summary>
        private void chkCorrNomAddress2_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkCorrNomAddress2.IsChecked == true)
            {
                if (chkSameNomPermanent2.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkSameNomPermanent2.IsChecked = false;
                    _chkSelectedindex = true;
                }
                CorresPondenceAddress(true, "Nominee", "Nominee_2");
            }
            else if (chkCorrNomAddress2.IsChecked == false)
            {
                CorresPondenceAddress(false, "Nominee", "Nominee_2");
            }
        }
        #endregion
        #region Nominee-3
        /// <summary>
        /// Uses the same pattern for the third nominee with slot key "Nominee_3", clearing
        /// chkSameNomPermanent3 first.
        /// </summary>
        private void chkCorrNomAddress3_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if (chkCorrNomAddress3.IsChecked == true)
            {
                if (chkSameNomPermanent3.IsChecked == true)
                {
                    _chkSelectedindex = true;
                    this.chkSameNomPermanent3.IsChecked = false;
                    _chkSelectedindex = true;
                }
                CorresPondenceAddress(true, "Nominee", "Nominee_3");
            }
            else if (chkCorrNomAddress3.IsChecked == false)
            {
                CorresPondenceAddress(false, "Nominee", "Nominee_3");
            }
        }
        #endregion
    }
}
