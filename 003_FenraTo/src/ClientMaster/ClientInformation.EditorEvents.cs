/*
 * Handles the editor events of the client information form and copies what the user picks or types
 * into ClientInformationContext, mirroring some values into _loclientcontainer. Almost every
 * handler first checks UserAction.CrudState: most act only while it is "Inserted" or "Updated",
 * while the focus and email handlers act in any non-null state other than "Deleted". Country and
 * state choices filter the shared lookup lists _citystate and _cityper into the dependent state
 * and city combos. Blur-time validators check UID, email, date, pincode and mobile values, show a
 * message through MessageHelper and usually clear a rejected entry. Remaining editors are
 * validated by the shared _static helper, and the PAN check starts an asynchronous service call.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Mvvm;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using FenraTo;
using Model;
using ProtoBuf;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Threading;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientInformation.xaml
    /// </summary>
    public partial class ClientInformation : BaseControl
    {
        /// <summary>
        /// Permanent state changed: while inserting or updating, the city combo is reloaded with
        /// the _cityper entries whose Cstate equals the chosen state. chkAddress is then called for
        /// any non-null CrudState, including "Deleted" or an empty state.
        /// </summary>
        private void cbcState_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    var _objState = cbcState.SelectedItem as getCityStateLookupSC;
                    if (_objState != null)
                    {
                        // The query result is copied into a new list, so ItemsSource holds a
                        // materialized list and not a deferred query. For example, if three
                        // entries in _cityper share the selected Cstate, cbcPerCity shows those
                        // three, and index 0 is the first of them in _cityper order.
                        var c = (from i in _cityper
                                 where i.Cstate == _objState.Cstate
                                 select i).ToList();
                        List<getCityStateLookupSC> _cityperList = new List<getCityStateLookupSC>();
                        _cityperList.AddRange(c);
                        cbcPerCity.ItemsSource = _cityperList;
                        // The handler is detached so that selecting index 0 from code does not run
                        // cbcPerCity_SelectedIndexChanged. It is reattached afterwards so that the
                        // user's own picks still do.
                        cbcPerCity.SelectedIndexChanged -= cbcPerCity_SelectedIndexChanged;
                        cbcPerCity.SelectedIndex = 0;
                        cbcPerCity.SelectedIndexChanged += cbcPerCity_SelectedIndexChanged;
                    }
                }
                // Receives the permanent and correspondence state texts together. The same method
                // is called with the two pincodes in npincodeper_LostFocus.
                chkAddress(cbcState.Text, cbcCorrState.Text);
            }
        }
        
        /// <summary>
        /// Correspondence country changed: for "INDIA" the state and city combos are filled and
        /// shown, and the mobile mask allows 10 digits. For any other country, free-text state and
        /// city boxes are shown instead and the mask allows 14 digits.
        /// </summary>
        private void cbcCorCountry_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    var _objCorCountry = cbcCorCountry.SelectedItem as getCityStateLookupSC;
                    if (_objCorCountry != null)
                    {
                        if (_objCorCountry.Ccountry == "INDIA")
                        {
                            // Only states whose Ccountry matches the selected country are offered,
                            // and the first one is preselected.
                            var s = from i in _citystate
                                    where i.Ccountry == _objCorCountry.Ccountry
                                    select i;
                            List<getCityStateLookupSC> _stateres = new List<getCityStateLookupSC>();
                            _stateres.AddRange(s.ToList());
                            cbcCorrState.ItemsSource = _stateres;
                            cbcCorrState.SelectedIndex = 0;
                            List<getCityStateLookupSC> _cityres1 = new List<getCityStateLookupSC>();
                            // The filter reads cbcCorrState.Text right after index 0 was set, so
                            // it depends on that selection having already updated the text. The
                            // cities listed are those of the first state in the list.
                            var CorCityResult = from i in _cityper
                                                where (i.Cstate == cbcCorrState.Text)
                                                select i;
                            _cityres1.AddRange(CorCityResult.ToList());
                            cbcCorrCity.ItemsSource = _cityres1;

                            cbcCorrCity.SelectedIndex = 0;

                            // MaxLength and the regex mask carry the same limit. \d{0,10} accepts
                            // anything from an empty value up to ten digits.
                            nmobile.MaxLength = 10;
                            nmobile.Mask = @"\d{0,10}";
                            nmobile.MaskType = MaskType.RegEx;
                            // The combo and text layouts are swapped together, so exactly one
                            // state input and one city input is visible for the correspondence
                            // address.
                            lytCorCitycmb.Visibility = Visibility.Visible;
                            lytCorCitytxt.Visibility = Visibility.Collapsed;
                            lytCorStatecmb.Visibility = Visibility.Visible;
                            lytCorStatetxt.Visibility = Visibility.Collapsed;
                        }
                        else
                        {
                            nmobile.MaxLength = 14;
                            nmobile.Mask = @"\d{0,14}";
                            nmobile.MaskType = MaskType.RegEx;
                            // The text boxes are emptied before they are shown, so values typed
                            // for an earlier non-Indian country do not carry over.
                            txtCorCity.Text = string.Empty;
                            txtCorState.Text = string.Empty;
                            lytCorCitycmb.Visibility = Visibility.Collapsed;
                            lytCorCitytxt.Visibility = Visibility.Visible;
                            lytCorStatecmb.Visibility = Visibility.Collapsed;
                            lytCorStatetxt.Visibility = Visibility.Visible;


                        }
                    }
                }
            }
        }

        /// <summary>
        /// Correspondence state changed: while inserting or updating, the correspondence city combo
        /// is reloaded from _cityper for that state and its first city is selected.
        /// </summary>
        private void cbcCorrState_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    var _objState = cbcCorrState.SelectedItem as getCityStateLookupSC;
                    if (_objState != null)
                    {
                        var _CorCityResult = from i in _cityper
                                             where (i.Cstate == _objState.Cstate)
                                             select i;
                        List<getCityStateLookupSC> _CorCity = new List<getCityStateLookupSC>();
                        _CorCity.AddRange(_CorCityResult.ToList());
                        cbcCorrCity.ItemsSource = _CorCity;
                        cbcCorrCity.SelectedIndex = 0;
                    }
                }
            }
        }

        /// <summary>
        /// Shared validation handler. On LostFocus it runs the UID rules for txtUidAadhar itself.
        /// Every other editor that reaches the end is passed to _static.Text_Validate, except a
        /// marital combo when the UCC category is not an individual one.
        /// </summary>
        private void Text_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                // The cast assumes every editor wired to this handler is a Control. Any other
                // sender throws InvalidCastException.
                Control c = (Control)sender;
                if (e.UpdateSource == UpdateEditorSource.LostFocus && e.UpdateSource.ToString() == "LostFocus")
                {
                    if (e.Value != null)
                    {
                        if (c is TextEdit)
                        {
                            TextEdit txt = (TextEdit)c;
                            if (txt.Name == "txtUidAadhar")
                            {
                                // A value without "**" is treated as typed input and checked. A
                                // value containing "**" is taken as a masked display, so the
                                // stored UID is left unchanged.
                                if (e.Value.ToString().IndexOf("**") < 0)
                                {
                                    // All() returns true for an empty string, so an empty value
                                    // passes this check and is handled by the length test below.
                                    if (!e.Value.ToString().All(char.IsDigit))
                                    {
                                        AppControls.MessageHelper.Show("Enter Valid UID", "Error", txtUidAadhar);
                                        txtUidAadhar.Text = "";
                                        ClientInformationContext.Uidaadhar = txtUidAadhar.Text;
                                        return;
                                    }
                                    // Only exactly 12 digits are stored. For example, "12345" has
                                    // length 5, so the message is shown, the text is cleared, and
                                    // the next step then stores the empty text in the context.
                                    if (e.Value.ToString().Length == 12)
                                    {
                                        if (!(ClientInformationContext.Uidaadhar == (string)e.Value))
                                        {
                                            ClientInformationContext.Uidaadhar = e.Value.ToString();
                                        }
                                    }
                                    else
                                    {
                                        if (e.Value.ToString().Length != 0)
                                        {
                                            AppControls.MessageHelper.Show("UID must be 12 digit", "Error", txtUidAadhar);
                                            txtUidAadhar.Text = "";
                                        }
                                    }

                                    // Whenever the editor ends up blank after these checks, the
                                    // context UID is blanked as well.
                                    if (string.IsNullOrWhiteSpace(txtUidAadhar.Text)) ClientInformationContext.Uidaadhar = txtUidAadhar.Text;
                                    // An unmasked UID value returns here, so it never reaches
                                    // _static.Text_Validate.
                                    return;
                                }
                                else
                                {
                                    ClientInformationContext.Uidaadhar = ClientInformationContext.Uidaadhar;
                                }
                            }
                        }
                    }
                    // Reached by other editors and by masked UID values. A blank UID box still
                    // clears the stored UID.
                    if (string.IsNullOrWhiteSpace(txtUidAadhar.Text)) ClientInformationContext.Uidaadhar = txtUidAadhar.Text;
                }
                // Delegation needs the _static helper and a non-null UCC category text. Validation
                // events that are not LostFocus also get here.
                if (_static != null && cbcUccCategory.Text != null)
                {
                    if (c is ComboBoxEdit)
                    {
                        ComboBoxEdit cbc = (ComboBoxEdit)c;

                        // The marital-status combo is validated only when the UCC category text
                        // contains "Individual"; for other categories it is skipped.
                        if (cbc.Name == "cbcMarital" && !cbcUccCategory.Text.Contains("Individual")) return;

                    }
                    _static.Text_Validate(sender, e);
                }
            }
        }

        /// <summary>
        /// Popup openings are forwarded to the shared _static helper whenever it exists, whatever
        /// the CrudState is.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            if (_static != null) _static.PopupOpened(sender, e);
        }

        /// <summary>
        /// Branch lookup closed: while inserting or updating, the context stores the lookup's edit
        /// value, and the container stores the display text.
        /// </summary>
        private void leBranchCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    // The condition holds for every close mode, so the values are stored however
                    // the popup was closed.
                    if (e.CloseMode != PopupCloseMode.Normal || e.CloseMode == PopupCloseMode.Normal)
                    {
                        // A null edit value is stored as an empty string.
                        ClientInformationContext.Branchcode = e.EditValue != null ? e.EditValue.ToString() : string.Empty;
                        // The container receives leBranchCode.Text, the shown text, which can
                        // differ from the edit value stored in the context.
                        _loclientcontainer.Branchcode1 = leBranchCode.Text;
                    }
                }
            }
        }

        /// <summary>
        /// Back-office id changed: its value is copied into the terminal id and form number of the
        /// context, and into the matching container fields.
        /// </summary>
        private void txtBackofficid_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (txtBackofficid == null) return;

            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    // _Name is the first letter of CrudState. Inside this branch it is "I" or "U",
                    // so it is never empty, and the check below in effect depends only on
                    // IsReadOnly.
                    string _Name = !string.IsNullOrWhiteSpace(UserAction.CrudState) ? UserAction.CrudState.Substring(0, 1) : string.Empty;

                    if (!txtBackofficid.IsReadOnly && !string.IsNullOrWhiteSpace(_Name))
                    {
                        if (ClientInformationContext != null && _loclientcontainer != null)
                        {
                            // The value copied is ClientInformationContext.Backofficeid, not the
                            // editor text. A null back-office id is written as an empty string to
                            // all four targets.
                            ClientInformationContext.Terminalid = ClientInformationContext.Backofficeid != null ? ClientInformationContext.Backofficeid : string.Empty; ;
                            ClientInformationContext.Formno = ClientInformationContext.Backofficeid != null ? ClientInformationContext.Backofficeid : string.Empty; ;
                            _loclientcontainer.Terminalid1 = ClientInformationContext.Backofficeid != null ? ClientInformationContext.Backofficeid : string.Empty; ;
                            _loclientcontainer.Backofficeid1 = ClientInformationContext.Backofficeid != null ? ClientInformationContext.Backofficeid : string.Empty; ;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// First name changed: while inserting or updating, Fullname is rebuilt in both the context
        /// and the container from the three name parts held in the context.
        /// </summary>
        private void txtFirstName_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (ClientInformationContext != null)
                    {
                        if (ClientInformationContext != null && _loclientcontainer != null)
                        {
                            // If all three parts are blank, Fullname keeps its previous value and
                            // is not cleared.
                            if (!string.IsNullOrWhiteSpace(ClientInformationContext.Firstname) || !string.IsNullOrWhiteSpace(ClientInformationContext.Middlename) || !string.IsNullOrWhiteSpace(ClientInformationContext.Lastname))
                            {
                                // The parts are always joined with single spaces, and a null part
                                // adds nothing. For example, first "A", middle null and last "C"
                                // give "A  C", with two spaces.
                                ClientInformationContext.Fullname = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;
                                _loclientcontainer.Fullname1 = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Uses the same rule as txtFirstName_EditValueChanged, so a change to any one name part
        /// produces the same Fullname.
        /// </summary>
        private void txtmiddlename_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (ClientInformationContext != null)
                    {
                        if (ClientInformationContext != null && _loclientcontainer != null)
                        {
                            if (!string.IsNullOrWhiteSpace(ClientInformationContext.Firstname) || !string.IsNullOrWhiteSpace(ClientInformationContext.Middlename) || !string.IsNullOrWhiteSpace(ClientInformationContext.Lastname))
                            {
                                ClientInformationContext.Fullname = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;
                                _loclientcontainer.Fullname1 = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Third copy of the Fullname rebuild, run when the last name changes.
        /// </summary>
        private void txtlastname_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (ClientInformationContext != null)
                    {
                        if (ClientInformationContext != null && _loclientcontainer != null)
                        {
                            if (!string.IsNullOrWhiteSpace(ClientInformationContext.Firstname) || !string.IsNullOrWhiteSpace(ClientInformationContext.Middlename) || !string.IsNullOrWhiteSpace(ClientInformationContext.Lastname))
                            {
                                ClientInformationContext.Fullname = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;
                                _loclientcontainer.Fullname1 = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Moves focus from the branch settings editor to cbcPrefix. BeginInvoke queues the move so
        /// that it runs after the current focus change has finished.
        /// </summary>
        private void leBranchSett_Lostfocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState.ToString() != "Deleted")
                this.Dispatcher.BeginInvoke(() =>
                {
                    cbcPrefix.Focus();
                });
        }

        /// <summary>
        /// Continues the focus chain from cbcPrefix to txtFormNumber, skipped only when CrudState
        /// is null or "Deleted".
        /// </summary>
        private void cbcPrefix_Lostfocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState.ToString() != "Deleted")
                this.Dispatcher.BeginInvoke(() =>
                {
                    txtFormNumber.Focus();
                });
        }

        /// <summary>
        /// Email check on blur. A valid address is stored in the context. An invalid one shows a
        /// message and clears the editor, and the context keeps its earlier value. When the text is
        /// empty, the else branch clears the stored address.
        /// </summary>
        private void txtEmailAddress_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {

            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrEmpty(txtEmailAddress.Text))
            {
                if (UserAction.CrudState != null && UserAction.CrudState.ToString() != "Deleted" && UserAction.CrudState != "")
                {
                    string mailaddress = string.Empty;
                    // "**" found after the first character marks a masked display, so the stored
                    // address is validated instead of the shown text. "**" at position 0 gives
                    // IndexOf 0 and is validated as typed.
                    if (txtEmailAddress.Text.IndexOf("**") > 0) mailaddress = ClientInformationContext.Emailaddress; else mailaddress = txtEmailAddress.Text;
                    if (FenraTo.Helper.EmailValidation(mailaddress))
                    {
                        ClientInformationContext.Emailaddress = mailaddress;
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("Invalid Email ID", "Error", txtEmailAddress);
                        txtEmailAddress.Text = string.Empty;
                    }
                }
            }
            else if (ClientInformationContext != null && string.IsNullOrEmpty(txtEmailAddress.Text)) ClientInformationContext.Emailaddress = string.Empty;
        }

        /// <summary>
        /// Same rules as txtEmailAddress_LostFocus, applied to the CC address and
        /// ClientInformationContext.Emailcc.
        /// </summary>
        private void txtEmailCC_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrEmpty(txtEmailCC.Text))
            {
                if (UserAction.CrudState != null && UserAction.CrudState.ToString() != "Deleted" && UserAction.CrudState != "")
                {
                    string mailaddress = string.Empty;
                    // The masked-value rule is the same here: "**" after the first character means
                    // the stored Emailcc is checked and kept.
                    if (txtEmailCC.Text.IndexOf("**") > 0) mailaddress = ClientInformationContext.Emailcc; else mailaddress = txtEmailCC.Text;
                    if (FenraTo.Helper.EmailValidation(mailaddress))
                    {
                        ClientInformationContext.Emailcc = mailaddress;
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("Invalid Email ID", "Error", txtEmailCC);
                        txtEmailCC.Text = string.Empty;
                    }
                }
            }

            else if (ClientInformationContext != null && string.IsNullOrEmpty(txtEmailCC.Text)) ClientInformationContext.Emailcc = "";

        }

        /// <summary>
        /// Same rules for the BCC address. Here the null CrudState check sits in the outer
        /// condition, so with no CrudState a non-empty text falls to the else branch, which changes
        /// nothing.
        /// </summary>
        private void txtEmailBCC_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrEmpty(txtEmailBCC.Text) && UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() != "Deleted" && UserAction.CrudState != "")
                {
                    string mailaddress = string.Empty;
                    if (txtEmailBCC.Text.IndexOf("**") > 0) mailaddress = ClientInformationContext.Emailbcc; else mailaddress = txtEmailBCC.Text;

                    if (FenraTo.Helper.EmailValidation(mailaddress))
                    {
                        ClientInformationContext.Emailbcc = mailaddress;
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("Invalid Email ID", "Error", txtEmailBCC);
                        txtEmailBCC.Text = string.Empty;
                    }

                }

            }
            else if (ClientInformationContext != null && string.IsNullOrEmpty(txtEmailBCC.Text)) ClientInformationContext.Emailbcc = "";
        }

        /// <summary>
        /// Access date check on blur while inserting or updating. A parsable date later than the
        /// company's system date only triggers a warning, and the value is kept.
        /// </summary>
        private void DtClientAccess_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    {
                        if (DtClientAccess != null)
                        {
                            var date = new DateTime();
                            // The shown date is expanded to a four digit year and read as
                            // day/month/year (the editor's mask adds HH:mm) in the en-GB culture;
                            // a value that does not match is not checked further.
                            if (!DateTime.TryParseExact(FenraTo.Helper.year4Dig(DtClientAccess.DisplayText), new[] { "dd/MM/yyyy", "dd/MM/yyyy HH:mm" }, new CultureInfo("en-GB"), DateTimeStyles.None, out date)) return;
                            // CurrentCompany.sysDate must be in dd/MM/yyyy form, otherwise
                            // ParseExact throws FormatException.
                            var curdate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                            // TimeSpan.Days truncates toward zero. A date one day after sysDate
                            // gives -1 and the warning, but a time later on the same day gives a
                            // span of a few hours with Days 0, so no warning.
                            var noOfDays = (curdate - date).Days;
                            if (noOfDays < 0)
                            {
                                AppControls.MessageHelper.Show("Date cannot be greater than Today's Date", "Message Box", DtClientAccess);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Permanent pincode check on blur while inserting or updating. Messages are suppressed
        /// while _CheckCancel._CancelFlag is set, and chkAddress runs afterwards unless the
        /// empty-pincode branch returns first.
        /// </summary>
        private void npincodeper_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    {
                        // The length rule applies only when the permanent country in the context
                        // is "INDIA". For other countries a non-blank pincode is accepted as it
                        // is.
                        if (!string.IsNullOrWhiteSpace(npincodeper.Text) && ClientInformationContext.Countryper == "INDIA" && (!_CheckCancel._CancelFlag))
                        {
                            string str = Convert.ToString(npincodeper.Text);
                            int charNum = str.Length;
                            // The rule is a minimum length only. "12345" has 5 characters and gets
                            // the message, but processing continues to chkAddress.
                            if (charNum < 6) AppControls.MessageHelper.Show("Pincode should be 6 digit", "Messagebox", npincodeper);

                        }
                        else if (string.IsNullOrWhiteSpace(npincodeper.Text) && npincodeper.IsReadOnly == false && (!_CheckCancel._CancelFlag))
                        {
                            // A blank pincode is rejected only when the editor is editable.
                            // Returning here skips chkAddress.
                            AppControls.MessageHelper.Show("Pincode cannot be left empty", "Message Box", npincodeper);
                            return;
                        }
                        chkAddress(npincodeper.Text, ntxtpincode.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Permanent mobile check on blur while inserting or updating. The number is validated,
        /// stored in the context, and then used to pick the contact type.
        /// </summary>
        private void nmobileper_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                string str = string.Empty;
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrEmpty(nmobileper.Text))
                {
                    if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    {
                        // "**" after the first character marks a masked display, so the stored
                        // number is used in place of the shown text.
                        if (nmobileper.Text.IndexOf("**") > 0)
                        {
                            str = ClientInformationContext.Mobilenoper;
                        }
                        else
                        {
                            str = nmobileper.Text;
                        }

                        if (!string.IsNullOrWhiteSpace(str) && !string.IsNullOrEmpty(ClientInformationContext.Countryper))
                        {
                            string st = Convert.ToString(str);
                            int charNum = st.Length;
                            // The 10-digit minimum applies only when the permanent country is
                            // "INDIA". A shorter number shows a message and returns before
                            // anything is stored.
                            if (charNum < 10 && ClientInformationContext.Countryper == "INDIA")
                            {
                                AppControls.MessageHelper.Show("Mobile Number has to be 10 digits in length", "Messagebox", nmobileper);
                                return;
                            }
                        }

                        // Reached only when the number passed or was exempt from the length rule.
                        ClientInformationContext.Mobilenoper = str;
                        if (!string.IsNullOrEmpty(str))
                        {
                            // Contact type index 2 is chosen when a mobile number and any of the
                            // five telephone editors are filled, and index 1 when only the mobile
                            // number is filled.
                            if (!string.IsNullOrWhiteSpace(ntel1per.Text) || !string.IsNullOrWhiteSpace(ntel2per.Text) || !string.IsNullOrWhiteSpace(ntel3per.Text) || !string.IsNullOrWhiteSpace(ntel1.Text) || !string.IsNullOrWhiteSpace(ntel2.Text))
                            {
                                cbcContactType.SelectedIndex = 2;
                            }
                            else cbcContactType.SelectedIndex = 1;
                        }
                        else
                        {
                            // An empty number can arise only from the masked path with an empty
                            // stored value. If any telephone editor is filled, index 0 is chosen;
                            // otherwise the contact type is left unchanged.
                            if (!string.IsNullOrWhiteSpace(ntel1per.Text) || !string.IsNullOrWhiteSpace(ntel2per.Text) || !string.IsNullOrWhiteSpace(ntel3per.Text) || !string.IsNullOrWhiteSpace(ntel1.Text) || !string.IsNullOrWhiteSpace(ntel2.Text))
                            {
                                cbcContactType.SelectedIndex = 0;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Permanent address proof closed: while inserting or updating, the edit value is stored,
        /// with null written as an empty string.
        /// </summary>
        private void leAddressProof_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if ((UserAction.CrudState != null && UserAction.CrudState != "") && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                if (leAddressProof != null) ClientInformationContext.Addressproofper = e.EditValue != null ? e.EditValue.ToString() : string.Empty;
        }

        /// <summary>
        /// Correspondence address proof closed: the edit value is stored both as the proof and as
        /// its code.
        /// </summary>
        private void leCorrAddressProof_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState.ToString() != "")
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    ClientInformationContext.Addressproofcor = e.EditValue != null ? e.EditValue.ToString() : string.Empty;
                    // For the code, a whitespace-only value is also turned into an empty string,
                    // while Addressproofcor keeps it as it is.
                    if (leCorrAddressProof != null) ClientInformationContext.Caddressproofcode = e.EditValue != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        /// <summary>
        /// Nationality code is taken from the edit value while inserting or updating, and a null or
        /// whitespace value becomes an empty string.
        /// </summary>
        private void cbcNationality_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    ClientInformationContext.Cnationalitycode = e.EditValue != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        /// <summary>
        /// PAN check: while inserting or updating with a non-blank PAN, and unless the context
        /// marks PAN verification as ignored, an asynchronous verification of the back-office id
        /// and PAN is started.
        /// </summary>
        private void btnPanCheck_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(txtPanCard.Text) && ClientInformationContext != null && !ClientInformationContext.IgnorePanNoVerification)
                    {
                        // IsLoading is set before the call starts, and the result arrives later in
                        // mClient_VerifyPANNoCompleted.
                        IsLoading = true;
                        // Each click creates a new master client, stores it in mClient and
                        // subscribes the completion handler on that new instance.
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.VerifyPANNoCompleted += mClient_VerifyPANNoCompleted;
                        mClient.VerifyPANNoAsync(txtBackofficid.Text, txtPanCard.Text, null);
                    }
                }
            }
        }
    }
}
