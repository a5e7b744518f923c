/*
 * Loads and edits nominee and guardian details for up to three nominees of a client, and keeps
 * their data objects in step with the editors. Loading happens in two asynchronous steps.
 * getRecord resets the six detail objects and requests the saved minor record, and its completion
 * handler copies the first row of each returned list into those objects. A separate lookup
 * completion handler binds the country, state, city, prefix and proof-ID lists to the combo boxes.
 * Date-of-birth handlers tick the matching minor checkbox from the age in days, the proof-ID
 * handler writes the chosen codes back into the nominee objects, and the pincode handler warns
 * about short Indian pincodes.
 */
using System;
using System.Windows;
using DevExpress.Xpf.Editors;
using DevExpress.XtraPrinting;
using AppControls;
using Model;
using System.Collections.Generic;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.PdfViewer;
using DevExpress.XtraPrinting.Native;
using DevExpress.Xpf.Printing;
using System.Windows.Controls;
using System.Linq;
using DevExpress.Xpf.DocumentViewer;
using System.ServiceModel;
using System.Xml.Serialization;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;
using DevExpress.Xpf.DocumentViewer.Native;
using DevExpress.XtraReports.UI;
using TalteTra;
using System.Globalization;
using Microsoft.VisualBasic;
using DevExpress.Xpf.Editors.Validation.Native;

namespace FenraTo.ClientMaster
{
    public partial class MinorDetails : BaseControl
    {

        /// <summary>
        /// Runs when the lookup request finishes. It clears the loading flag first, so the busy
        /// state ends even when the reply has an error or fails to unpack. Binding happens only if
        /// DeCompressor.ErrorHandle accepts e.Error and the result unpacks into the container list.
        /// The code then reads that list by position: 25 for countries, 26 for states, 27 for
        /// cities and 45 for nominee proof types.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> obList = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out obList))
            {
                // The three nominee prefix boxes share one prefix list from _static; each shows
                // DisplayMember and stores CValueMember as its value.
                cbcnomineeprefix2.ItemsSource = cbcnomineeprefix.ItemsSource = cbcnomineeprefix3.ItemsSource = _static.Prefix;
                cbcnomineeprefix.DisplayMember = "DisplayMember";
                cbcnomineeprefix.ValueMember = "CValueMember";
                cbcnomineeprefix2.DisplayMember = "DisplayMember";
                cbcnomineeprefix2.ValueMember = "CValueMember";
                cbcnomineeprefix3.DisplayMember = "DisplayMember";
                cbcnomineeprefix3.ValueMember = "CValueMember";


                // Country, state and city boxes all bind getCityStateLookupSC rows and use one
                // column (Ccountry, Cstate or Ccity) as both display text and value. The value
                // saved is therefore the visible name itself, not a code.
                cbcnomineecountry2.ItemsSource = cbcnomineecountry.ItemsSource = cbcnomineecountry23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(obList[25].ListItem);
                cbcnomineecountry.DisplayMember = "Ccountry";
                cbcnomineecountry.ValueMember = "Ccountry";
                cbcnomineecountry2.DisplayMember = "Ccountry";
                cbcnomineecountry2.ValueMember = "Ccountry";
                cbcnomineecountry23.DisplayMember = "Ccountry";
                cbcnomineecountry23.ValueMember = "Ccountry";

                cbcnomineeState.ItemsSource = cbcnomineeState2.ItemsSource = cbcnomineeState23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(obList[26].ListItem);
                cbcnomineeState.DisplayMember = "Cstate";
                cbcnomineeState.ValueMember = "Cstate";
                cbcnomineeState2.DisplayMember = "Cstate";
                cbcnomineeState2.ValueMember = "Cstate";
                cbcnomineeState23.DisplayMember = "Cstate";
                cbcnomineeState23.ValueMember = "Cstate";
                // The state list is unpacked once more and kept in _citystate, apart from the
                // combo boxes, for use by other members of this class.
                _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(obList[26].ListItem);


                cbcnomineecity.ItemsSource = cbcnomineecity2.ItemsSource = cbcnomineecity23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(obList[27].ListItem);
                cbcnomineecity.DisplayMember = "Ccity";
                cbcnomineecity.ValueMember = "Ccity";
                cbcnomineecity2.DisplayMember = "Ccity";
                cbcnomineecity2.ValueMember = "Ccity";
                cbcnomineecity23.DisplayMember = "Ccity";
                cbcnomineecity23.ValueMember = "Ccity";


                // The city list is likewise unpacked again and kept in _cityper.
                _cityper = DeCompressor.Execute<List<getCityStateLookupSC>>(obList[27].ListItem);


                ctxtguardianprefix.DisplayMember = "DisplayMember";
                ctxtguardianprefix.ValueMember = "CValueMember";
                ctxtguardianprefix2.DisplayMember = "DisplayMember";
                ctxtguardianprefix2.ValueMember = "CValueMember";
                ctxtguardianprefix23.DisplayMember = "DisplayMember";
                ctxtguardianprefix23.ValueMember = "CValueMember";

                // The guardian country, state and city boxes for all three nominees read the same
                // positions 25, 26 and 27 as the nominee boxes.
                cbcguardiancountry2.ItemsSource = cbcguardiancountry.ItemsSource = cbcguardiancountry23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(obList[25].ListItem);
                cbcguardiancountry.DisplayMember = "Ccountry";
                cbcguardiancountry.ValueMember = "Ccountry";
                cbcguardiancountry2.DisplayMember = "Ccountry";
                cbcguardiancountry2.ValueMember = "Ccountry";
                cbcguardiancountry23.DisplayMember = "Ccountry";
                cbcguardiancountry23.ValueMember = "Ccountry";

                cbcguardianstate2.ItemsSource = cbcguardianstate.ItemsSource = cbcguardianstate23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(obList[26].ListItem);
                cbcguardianstate.DisplayMember = "Cstate";
                cbcguardianstate.ValueMember = "Cstate";
                cbcguardianstate2.DisplayMember = "Cstate";
                cbcguardianstate2.ValueMember = "Cstate";
                cbcguardianstate23.DisplayMember = "Cstate";
                cbcguardianstate23.ValueMember = "Cstate";

                cbcguardiancity.ItemsSource = cbcguardiancity2.ItemsSource = cbcguardiancity23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(obList[27].ListItem);
                cbcguardiancity.ValueMember = "Ccity";
                cbcguardiancity.DisplayMember = "Ccity";
                cbcguardiancity2.ValueMember = "Ccity";
                cbcguardiancity2.DisplayMember = "Ccity";
                cbcguardiancity23.ValueMember = "Ccity";
                cbcguardiancity23.DisplayMember = "Ccity";


                // Proof types are bound only when the list has at least one entry. With a null or
                // empty list, the three proof boxes keep whatever source they already had.
                // AutoComplete is turned on for the first proof box only.
                var Nomproof = DeCompressor.Execute<List<NomineeProofID>>(obList[45].ListItem);
                if (Nomproof != null && Nomproof.Count > 0)
                {
                    leproofid2.ItemsSource = leproofid3.ItemsSource = leproofid.ItemsSource = Nomproof;
                    leproofid3.DisplayMember = leproofid2.DisplayMember = leproofid.DisplayMember = "cnomineedesc";
                    leproofid3.ValueMember = leproofid2.ValueMember = leproofid.ValueMember = "cnomineecode";
                    leproofid.AutoComplete = true;
                }

                // This subscription runs on every completed lookup load. The handler is detached
                // first, so a repeated load leaves it attached once.
                dtdob.Validate -= dtdob_LostFocus;
                dtdob.Validate += dtdob_LostFocus;

                // When a new record is being inserted, all six nominee and guardian pincode fields
                // are emptied before the user types.
                if (UserAction.CrudState != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted")
                    {
                        nguardianpincode.Text = npincode.Text = npincode2.Text = npincode23.Text = nguardianpincode2.Text = nguardianpincode23.Text = string.Empty;
                    }
                }

            }
        }

        /// <summary>
        /// Checks the first nominee's date of birth and sets chkminor from it. The checkbox is
        /// cleared before any test, so an empty date, a future date or an adult's date all leave it
        /// unticked. Nothing beyond that first step runs while CrudState is null.
        /// </summary>
        void dtdob_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            chkminor.IsChecked = false;
            if (UserAction.CrudState != null)
            {
                if (dtdob.DisplayText != null && !string.IsNullOrWhiteSpace(dtdob.DisplayText))
                {
                    // The displayed text is passed through Helper.year4Dig and then parsed
                    // strictly as dd/MM/yyyy under en-GB, so 05/07/2010 is read as 5 July, not 7
                    // May.
                    DateTime dtText = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtdob.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // A date after today is rejected: the field is emptied, the box stays clear
                    // and a message is shown.
                    if (dtText <= DateTime.Today)
                    {
                        // DateDiff counts whole days from the birth date to today. For a birth on
                        // 10/03/2010 checked on 10/03/2020 it returns 3653, which is below 6575,
                        // so the box is ticked. A count of 6575 or more leaves it clear.
                        if (DateAndTime.DateDiff(DateInterval.Day, dtText, DateTime.Today) < 6575)
                        {
                            chkminor.IsChecked = true;
                            chkminor.Checked += chkminor_Checked;
                        }
                        else
                        {
                            chkminor.IsChecked = false;
                        }
                    }
                    else
                    {
                        dtdob.Text = "";
                        chkminor.IsChecked = false;
                        MessageHelper.Show("Date of Birth can not be greater than Today");
                    }
                }
            }
        }

        /// <summary>
        /// Same date-of-birth check as dtdob_LostFocus, applied to dtdob2 and its checkbox
        /// chkminor2.
        /// </summary>
        void dtdob2_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            chkminor2.IsChecked = false;
            if (UserAction.CrudState != null)
            {
                if (dtdob2.DisplayText != null && !string.IsNullOrWhiteSpace(dtdob2.DisplayText))
                {
                    DateTime dtText = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtdob2.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (dtText <= DateTime.Today)
                    {
                        if (DateAndTime.DateDiff(DateInterval.Day, dtText, DateTime.Today) < 6575)
                        {
                            chkminor2.IsChecked = true;
                            chkminor.Checked += chkminor_Checked;
                        }
                        else
                        {
                            chkminor2.IsChecked = false;
                        }
                    }
                    else
                    {
                        dtdob2.Text = "";
                        chkminor2.IsChecked = false;
                        MessageHelper.Show("Date of Birth can not be greater than Today");
                    }
                }
            }
        }
        /// <summary>
        /// Same date-of-birth check as dtdob_LostFocus, applied to dtdob3 and its checkbox
        /// chkminor3.
        /// </summary>
        void dtdob3_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            chkminor3.IsChecked = false;
            if (UserAction.CrudState != null)
            {
                if (dtdob3.DisplayText != null && !string.IsNullOrWhiteSpace(dtdob3.DisplayText))
                {
                    DateTime dtText = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtdob3.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (dtText <= DateTime.Today)
                    {
                        if (DateAndTime.DateDiff(DateInterval.Day, dtText, DateTime.Today) < 6575)
                        {
                            chkminor3.IsChecked = true;
                            chkminor.Checked += chkminor_Checked;
                        }
                        else
                        {
                            chkminor3.IsChecked = false;
                        }
                    }
                    else
                    {
                        dtdob3.Text = "";
                        chkminor3.IsChecked = false;
                        MessageHelper.Show("Date of Birth can not be greater than Today");
                    }
                }
            }
        }

        /// <summary>
        /// Copies the selected proof code from each of the three proof boxes into its nominee
        /// object: the first into MinorNomineeContext, the second into SecondNominee and the third
        /// into ThirdNominee. All three boxes are read whichever one raised the event. A box with
        /// no source, or with no NomineeProofID selected, leaves its object's code as it was.
        /// </summary>
        private void leproofid_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                NomineeProofID npid;

                if (leproofid.ItemsSource != null)
                {
                    if ((npid = leproofid.SelectedItem as NomineeProofID) != null)
                    {
                        MinorNomineeContext.cNomineeProofID = npid.cnomineecode;
                    }
                }
                if (leproofid2.ItemsSource != null)
                {
                    if ((npid = leproofid2.SelectedItem as NomineeProofID) != null)
                    {
                        SecondNominee.c2ndNomineeProofID = npid.cnomineecode;
                    }
                }
                if (leproofid3.ItemsSource != null)
                {
                    if ((npid = leproofid3.SelectedItem as NomineeProofID) != null)
                    {
                        ThirdNominee.c3rdNomineeProofID = npid.cnomineecode;
                    }
                }
            }
        }


        private void leproofid_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
        }



        /// <summary>
        /// Warns when an Indian pincode has fewer than six characters. It runs only on lost-focus
        /// validation, while inserting or updating, and only on the active tab.
        /// </summary>
        private void ntxtpincode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // Validation raised by any source other than losing focus is ignored here.
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    {
                        if (_TabContainer.TabActive)
                        {
                            // The else-if chain checks only the first nominee block whose pincode
                            // is non-empty and whose country text contains "India". For example,
                            // if the first nominee has an Indian pincode, the second and third are
                            // not examined in this call. The country test is a substring match.
                            if (!string.IsNullOrWhiteSpace(npincode.Text) && cbcnomineecountry.Text.Contains("India"))
                            {
                                var text = Convert.ToString(npincode.Text);
                                var count = text.Length;
                                // Only the length is tested: "56001" (five characters) raises the
                                // message, while "560001" and anything longer pass.
                                if (count < 6)
                                    MessageHelper.Show("Pincode should be 6 digit", "Messagebox", npincode);
                            }
                            else if (!string.IsNullOrWhiteSpace(npincode2.Text) && cbcnomineecountry2.Text.Contains("India"))
                            {
                                var text = Convert.ToString(npincode2.Text);
                                var count = text.Length;
                                if (count < 6)
                                    MessageHelper.Show("Pincode should be 6 digit", "Messagebox", npincode2);
                            }
                            else if (!string.IsNullOrWhiteSpace(npincode23.Text) && cbcnomineecountry23.Text.Contains("India"))
                            {
                                var text = Convert.ToString(npincode23.Text);
                                var count = text.Length;
                                if (count < 6)
                                    MessageHelper.Show("Pincode should be 6 digit", "Messagebox", npincode23);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Starts loading the minor and nominee record for a client; a null or empty client code
        /// does nothing.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The busy flag is raised only when the tab is not active, and the completion
                // handler lowers it.
                if (!_TabContainer.TabActive) IsLoading = true;
                // The six detail objects are replaced with empty ones first. Any list that comes
                // back null or empty then leaves a blank object, not the previous client's data.
                MinorNomineeContext = new MinorandNomineeDetailsSC();
                MinorGuardianContext = new MinorGuardianDetailsSC();
                SecondNominee = new SecondndNomineeDetailsSC();
                SecondGurd = new SecondGuardiandetail();
                ThirdNominee = new ThirdNomineeDetailsSC();
                Thirdgurd = new ThirdGuardiandetails();
                chkNomineeOpted.IsChecked = false;
                chkNomineeOpted.IsEnabled = false;
                // A fresh proxy is created for each call, and the completion handler is attached
                // before getMinorAsync starts the request.
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getMinorCompleted += _MasterProxy_getMinorCompleted;
                _MasterProxy.getMinorAsync(RecordNo, Clientcode);
            }
        }

        /// <summary>
        /// Unpacks the reply into six lists read by position 0 to 5: first nominee, first guardian,
        /// second nominee, second guardian, third nominee and third guardian. From each non-empty
        /// list it takes only the first row.
        /// </summary>
        void _MasterProxy_getMinorCompleted(object sender, getMinorCompletedEventArgs e)
        {
            List<ListContainer> obList = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out obList))
            {
                var ol = DeCompressor.Execute<List<MinorandNomineeDetailsSC>>(obList[0].ListItem);
                var ol1 = DeCompressor.Execute<List<MinorGuardianDetailsSC>>(obList[1].ListItem);
                var ol2 = DeCompressor.Execute<List<SecondndNomineeDetailsSC>>(obList[2].ListItem);
                var ol3 = DeCompressor.Execute<List<SecondGuardiandetail>>(obList[3].ListItem);
                var ol4 = DeCompressor.Execute<List<ThirdNomineeDetailsSC>>(obList[4].ListItem);
                var ol5 = DeCompressor.Execute<List<ThirdGuardiandetails>>(obList[5].ListItem);

                if (ol2 != null && ol2.Count > 0)
                {
                    SecondNominee = ol2[0];
                    // Share percentages are shown with the "n2" format, so a stored 33.5 appears
                    // as "33.50" in a culture that uses a dot as the decimal separator.
                    ctxtshareper2.EditValue = Convert.ToDouble(Convert.ToDouble(ol2[0].n2ndNomineesharepper)).ToString("n2");
                }
                if (ol3 != null && ol3.Count > 0)
                    SecondGurd = ol3[0];
                if (ol4 != null && ol4.Count > 0)
                {
                    ThirdNominee = ol4[0];
                    ctxtshareper3.EditValue = Convert.ToDouble(Convert.ToDouble(ol4[0].n3rdNomineesharepper)).ToString("n2");
                }
                if (ol5 != null && ol5.Count > 0)
                    Thirdgurd = ol5[0];
                if (ol != null && ol.Count > 0)
                {
                    MinorNomineeContext = ol[0];
                    ctxtshareper.EditValue = Convert.ToDouble(Convert.ToDouble(ol[0].nNomineesharepper)).ToString("n2");

                    // The stored proof code is turned into display text for the first proof box.
                    // Codes 01 to 05 each have a label, and any other code leaves the box text
                    // unchanged.
                    if (ol[0].cNomineeProofID == "03")
                        leproofid.Text = "Adhar Number";
                    else if (ol[0].cNomineeProofID == "01")
                        leproofid.Text = "Photograph and Signature";
                    else if (ol[0].cNomineeProofID == "02")
                        leproofid.Text = "PAN";
                    else if (ol[0].cNomineeProofID == "04")
                        leproofid.Text = "Saving Bank Account No.";
                    else if (ol[0].cNomineeProofID == "05")
                        leproofid.Text = "Demat Account ID";
                }
                // The first guardian object is replaced only when its list has a row; otherwise
                // the empty object from getRecord stays.
                if (ol1 != null && ol1.Count > 0) MinorGuardianContext = ol1[0];
                // In the Updated state the three nominee objects are made editable and FillDetails
                // is called. In every other state they are set read-only. The guardian objects'
                // IsReadOnly is not touched here.
                if (UserAction.CrudState == "Updated")
                {
                    MinorNomineeContext.IsReadOnly = SecondNominee.IsReadOnly = ThirdNominee.IsReadOnly = false;
                    FillDetails();
                }
                else
                {
                    MinorNomineeContext.IsReadOnly = SecondNominee.IsReadOnly = ThirdNominee.IsReadOnly = true;
                }
            }
        }
        #region Popupopened common Event

        /// <summary>
        /// Passes the popup-opened event of any editor wired to it on to the shared handler in
        /// _static.
        /// </summary>
        void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }
        #endregion

        /// <summary>
        /// Marks the first nominee and its guardian read-only; the second and third nominee and
        /// guardian objects are left as they are.
        /// </summary>
        public void IsReadOnly()
        {
            MinorNomineeContext.IsReadOnly = true;
            MinorGuardianContext.IsReadOnly = true;
        }
    }
}
