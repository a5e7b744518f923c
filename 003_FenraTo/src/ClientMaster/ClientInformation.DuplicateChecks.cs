using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using Model;
using AppControls;
using FenraTo.MasterProxy;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientInformation.xaml
    /// </summary>
    public partial class ClientInformation : BaseControl,IBaseControl
    {
        #region Methods[Private]

        /// <summary>
        /// Handles the VerifyPANNoCompleted event of the mClient control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="VerifyPANNoCompletedEventArgs"/> instance containing the event data.</param>
        void mClient_VerifyPANNoCompleted(object sender, VerifyPANNoCompletedEventArgs e)
        {
            IsLoading = false;
            // Unsubscribes first so the next verification request does not raise this handler
            // twice on the same proxy. The handler is attached again each time a request is sent.
            mClient.VerifyPANNoCompleted -= new EventHandler<VerifyPANNoCompletedEventArgs>(mClient_VerifyPANNoCompleted);
            if (e.Error == null)
            {
                if (!string.IsNullOrWhiteSpace(e.Result))
                {
                    string Result = e.Result;
                    if (!string.IsNullOrWhiteSpace(Result) && Result.StartsWith("99"))
                    {
                        // Drops the "99" prefix and the single character after it, so field 0 of
                        // the split is the status. For example, "99^1^ABCDE1234F^..." becomes
                        // "1^ABCDE1234F^...".
                        Result = Result.Substring(3);
                        // StringSplitOptions.None keeps empty fields, so the field positions stay
                        // fixed even when a name part is blank.
                        string[] CkycVerificationInfo = Result.Split(new string[1] { "^" }, StringSplitOptions.None);
                        // At least 12 fields are needed because index 11 is read below. A shorter
                        // reply does nothing at all and shows no message.
                        if (CkycVerificationInfo != null && CkycVerificationInfo.Length >= 12)
                        {
                            ClientInformationContext.PanNoVerifiedStatus = CkycVerificationInfo[0];
                            // Only status "1" counts as verified. Any other value in field 0 is
                            // still stored on the context before the failure message is shown.
                            if (ClientInformationContext.PanNoVerifiedStatus == "1")
                            {
                                string PanNo = CkycVerificationInfo[1].Trim();
                                string PanStatusCd = CkycVerificationInfo[2].Trim();
                                string PanLastName = CkycVerificationInfo[3].Trim();
                                string PanFirstName = CkycVerificationInfo[4].Trim();
                                string PanMiddleName = CkycVerificationInfo[5].Trim();
                                string PanTitle = CkycVerificationInfo[6].Trim();
                                string PanLastUpdtDate = CkycVerificationInfo[7].Trim();
                                string PanCategory = CkycVerificationInfo[8].Trim();
                                // Fields 9 and 10 are skipped. The status text shown to the user
                                // comes from field 11, not from the code in field 2.
                                string PanStatus = CkycVerificationInfo[11].Trim();
                                string Message = string.Empty;
                                Message = "PAN No. " + PanNo + " Verfication status is " + PanStatus + "," + Environment.NewLine;
                                Message = Message + "Name On PAN Card is " + PanTitle + " " + PanFirstName + " " + PanMiddleName + " " + PanLastName + "," + Environment.NewLine;
                                Message = Message + "PAN Verification Status Code is " + PanStatusCd + "," + Environment.NewLine;
                                Message = Message + "PAN Last Update Date is " + PanLastUpdtDate + "," + Environment.NewLine;
                                // The name is always built with single spaces in first, middle,
                                // last order. A blank middle name therefore leaves a double space
                                // between the other two parts.
                                ClientInformationContext.NameAsPerPanNoVerification = PanFirstName.Trim() + " " + PanMiddleName.Trim() + " " + PanLastName.Trim();
                                // PanNoVerified is invoked only when something is attached. It runs after
                                // the verified name is stored on the context, so the name is
                                // available when it runs.
                                if (PanNoVerified != null)
                                    PanNoVerified.Invoke(null, null);
                                MyMessageHelper.ShowMessage(Message);
                            }
                            else
                                MyMessageHelper.ShowMessage("PAN No. Verfication failed !!!");
                        }
                    }
                    else
                        MyMessageHelper.ShowMessage(Result.Replace("99", "").Replace("01", ""));
                }
            }
            else
                MyMessageHelper.ShowError(e.Error);
        }

        /// <summary>
        /// Handles the LostFocus event of the txtFormNumber control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        private void txtFormNumber_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted")
                {
                    // The focus move is queued on the dispatcher so it runs after the current
                    // focus change has finished.
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        txtFirstName.Focus();
                    });

                }
            }
        }

        /// <summary>
        /// Handles the EditValueChanged event of the txtTerminalid control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.EditValueChangedEventArgs"/> instance containing the event data.</param>
        private void txtTerminalid_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    // The first letter of the state name is used only to confirm that the state is
                    // not blank, and it is always non-empty at this point.
                    string _loLetter = !string.IsNullOrWhiteSpace(UserAction.CrudState) ? UserAction.CrudState.ToString().Substring(0, 1) : string.Empty;
                    if (!txtTerminalid.IsReadOnly && !string.IsNullOrWhiteSpace(_loLetter))
                    {
                        if (ClientInformationContext != null && _loclientcontainer != null)
                        {
                            // The terminal id is copied to the container only when the box is
                            // editable and the context value is not null.
                            if (ClientInformationContext.Terminalid != null)
                                _loclientcontainer.Terminalid1 = ClientInformationContext.Terminalid;
                        }
                    }
                }
            }

        }

        /// <summary>
        /// Handles the LostFocus event of the txtBackofficid control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void txtBackofficid_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
        }

        /// <summary>
        /// Handles the Validate event of the txtBackofficid control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void txtBackofficid_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    // The non-short-circuit & evaluates both sides. The second test repeats the
                    // LostFocus check made above.
                    if (UserAction.CrudState.ToString() == "Inserted" & e.UpdateSource.ToString() == "LostFocus")
                    {
                        if (!string.IsNullOrWhiteSpace(txtBackofficid.Text))
                        {
                            // A new proxy is created and replaces mClient for every check.
                            // Completion handlers attached here are never removed.
                            mClient = ServiceFactory.CreateMasterClient(); 
                            mClient.getDuplicateClientCompleted += new EventHandler<getDuplicateClientCompletedEventArgs>(mClient_getDuplicateClientCompleted);
                            // The code is passed as the first argument and the second is left
                            // empty, so the server looks up the client code only. The terminal
                            // check below uses the opposite order.
                            mClient.getDuplicateClientAsync(txtBackofficid.Text, string.Empty);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Handles the getDuplicateClientCompleted event of the mClient control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="getDuplicateClientCompletedEventArgs"/> instance containing the event data.</param>
        void mClient_getDuplicateClientCompleted(object sender, getDuplicateClientCompletedEventArgs e)
        {
            List<getClientDetailsSC> _loItem = new List<getClientDetailsSC>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _loItem))
            {
                if (_loItem.Count > 0)
                {
                    // The duplicate value is cleared before the alert, so focus returns to an
                    // empty box.
                    txtBackofficid.Text = string.Empty;
                    MessageHelper.Show("Duplicate Client Code", "Alert", txtBackofficid);
                }
            }
        }

        /// <summary>
        /// Handles the LostFocus event of the txtTerminalid control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void txtTerminalid_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted")
                    {
                        if (!string.IsNullOrWhiteSpace(txtTerminalid.Text))
                        {
                            mClient = ServiceFactory.CreateMasterClient();   
                            mClient.getDuplicateTerminalCompleted += new EventHandler<getDuplicateTerminalCompletedEventArgs>(mClient_getDuplicateTerminalCompleted);
                            mClient.getDuplicateTerminalAsync(string.Empty, txtTerminalid.Text);
                        }
                    }
                }
            }

        }

        /// <summary>
        /// Handles the getDuplicateTerminalCompleted event of the mClient control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="getDuplicateTerminalCompletedEventArgs"/> instance containing the event data.</param>
        void mClient_getDuplicateTerminalCompleted(object sender, getDuplicateTerminalCompletedEventArgs e)
        {
            List<getClientDetailsSC> _loItem = new List<getClientDetailsSC>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _loItem))
            {
                if (_loItem.Count > 0)
                {
                    txtTerminalid.Text = string.Empty;
                    MessageHelper.Show("Duplicate Terminal Code", "Alert", txtTerminalid);
                }

            }
        }

        /// <summary>
        /// Handles the LostFocus event of the txtPanCard control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void txtPanCard_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    // UccValidation runs on every lost focus, before the state-specific checks
                    // below.
                    UccValidation();
                    if (UserAction.CrudState.ToString() == "Updated" || UserAction.CrudState.ToString() == "Inserted")
                    {
                        if (UserAction.CrudState.ToString() == "Updated")
                        {
                            if (ClientInformationContext.checkucccategoryforNRI == "NRI" && ClientInformationContext.Uccclientcategory == "NRI")
                            {
                                lbnriucccheck = true;
                            }
                        }
                        else if (UserAction.CrudState.ToString() == "Inserted" && ClientInformationContext.Uccclientcategory == "NRI")
                        {
                            lbnriucccheck = true;
                        }
                    }
                    // The duplicate PAN check is skipped for the Mutual Fund category and when the
                    // NRI flag is set. Once lbnriucccheck is set to true in this method, it is
                    // never cleared here, so later checks stay skipped.
                    if ((UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated") && (ClientInformationContext.Uccclientcategory != "Mutual Fund" && lbnriucccheck == false))
                    {
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.getDuplicatePanCardCompleted += new EventHandler<getDuplicatePanCardCompletedEventArgs>(mClient_getDuplicatePanCardCompleted);
                        mClient.getDuplicatePanCardAsync(txtPanCard.Text, string.Empty);
                    }
                }
            }
        }

        /// <summary>
        /// Handles the getDuplicatePanCardCompleted event of the mClient control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="getDuplicatePanCardCompletedEventArgs"/> instance containing the event data.</param>
        void mClient_getDuplicatePanCardCompleted(object sender, getDuplicatePanCardCompletedEventArgs e)
        {
            List<getClientDetailsSC> _loItem = new List<getClientDetailsSC>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _loItem))
            {
                if (_loItem.Count > 0)
                {
                    if (!string.IsNullOrWhiteSpace(_loItem[0].CClientCode))
                    {
                        // A match on the current client's own code is not reported as a duplicate,
                        // so an update does not flag itself.
                        if (_loItem[0].CClientCode != txtBackofficid.Text)
                        {
                            MessageHelper.Show("Pan No. already exist for Client :-" + _loItem[0].CClientCode, "Alert", txtPanCard);
                            return;
                        }
                    }
                    else if (!string.IsNullOrWhiteSpace(_loItem[0].CDebarredName))
                    {
                        MessageHelper.Show("Pan No. already exist for Debarred Client Name :-" + _loItem[0].CDebarredName, "Alert", txtPanCard);
                        return;
                    }
                }
                // PanDetail is recorded when no other client holds this PAN, or when the holder is
                // the current client code. An error reply or a failed decompression leaves it
                // unchanged.
                Clientcode.PanDetail = txtPanCard.Text;
            }
        }

        /// <summary>
        /// Handles the LostFocus event of the ctxtadd1per control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void ctxtadd1per_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                chkAddress(ClientInformationContext.Address1per, ClientInformationContext.Address1cor);
        }

        /// <summary>
        /// Handles the LostFocus event of the ctxtadd2per control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void ctxtadd2per_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                chkAddress(ClientInformationContext.Address2per, ClientInformationContext.Address2cor);
        }

        /// <summary>
        /// Handles the LostFocus event of the ctxtadd3per control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void ctxtadd3per_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                chkAddress(ClientInformationContext.Address3per, ClientInformationContext.Address3cor);
        }

        /// <summary>
        /// Chks the address.
        /// </summary>
        /// <param name="Address">The address.</param>
        /// <param name="CorrAddress">The corr address.</param>
        private void chkAddress(string Address, string CorrAddress)
        {
            if (UserAction.CrudState != null)
            {
                if (ClientInformationContext != null)
                {
                    // This applies only while inserting or updating. In any other state, editing
                    // does not touch the flag.
                    if ((UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    && ClientInformationContext.CorrSameasPer == true)
                    {
                        // string.Equals here is an ordinal, case-sensitive comparison. Two nulls
                        // count as equal, while null and an empty string do not.
                        if (!string.Equals(Address, CorrAddress))
                        {
                            // The "same as permanent" flag is cleared only when it was set and the
                            // two values differ. It is never set back to true here.
                            PerAddresChk = false;
                            ClientInformationContext.CorrSameasPer = false;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Handles the LostFocus event of the txtState control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        private void txtState_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ClientInformationContext != null)
                chkAddress(ClientInformationContext.Stateper, ClientInformationContext.Statecor);
        }

        /// <summary>
        /// Handles the SelectedIndexChanged event of the cbcPerCity control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        private void cbcPerCity_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ClientInformationContext != null)
                chkAddress(ClientInformationContext.Cityper, ClientInformationContext.Citycor);
        }

        /// <summary>
        /// Handles the LostFocus event of the txtCity control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        private void txtCity_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ClientInformationContext != null)
                chkAddress(ClientInformationContext.Cityper, ClientInformationContext.Citycor);
        }

        /// <summary>
        /// Handles the LostFocus event of the nisdnoper control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void nisdnoper_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (ClientInformationContext != null)
                    chkAddress(ClientInformationContext.Isdnoper, ClientInformationContext.Isdnocor);
            }
        }

        /// <summary>
        /// Handles the LostFocus event of the ntel1per control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void ntel1per_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (ClientInformationContext != null)
                    chkAddress(ClientInformationContext.Telphone1per, ClientInformationContext.Telphone1cor);
            }
        }

        /// <summary>
        /// Handles the LostFocus event of the ntxtpincode control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void ntxtpincode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && ClientInformationContext != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    {
                        // The length check runs only for an Indian correspondence country, and
                        // only when a cancel is not in progress. This avoids an alert while the
                        // user is leaving the form.
                        if (!string.IsNullOrWhiteSpace(ntxtpincode.Text) && ClientInformationContext.Countrycor == "INDIA" && _CheckCancel._CancelFlag == false)
                        {
                            string _loMobileNo = Convert.ToString(ntxtpincode.Text);
                            int _loChkLength = _loMobileNo.Length;
                            // Only short values are reported. The check uses character count, so
                            // "12345" fails and "123456" passes. Longer values are not flagged
                            // here.
                            if (_loChkLength < 6)
                                MessageHelper.Show("Pincode should be 6 digit", "Messagebox", ntxtpincode);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Handles the LostFocus event of the ctxtGstNumber control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void ctxtGstNumber_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (UserAction.CrudState != null)
                {
                    if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                    {
                        if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                        {
                            if (!string.IsNullOrWhiteSpace(ctxtGstNumber.Text))
                            {
                                // Length is checked before any Substring call. This keeps
                                // Substring(0, 2) and Substring(2, 10) within range, since a
                                // 15-character string has indexes 0 to 14.
                                if (ctxtGstNumber.Text.Length != 15)
                                {
                                    MessageHelper.Show("GST number should be 15 digit", "Error", ctxtGstNumber);
                                    return;
                                }
                                string stateCode = string.Empty;
                                bool Flag = false;
                                // The correspondence state takes priority whenever its text is not
                                // blank. The permanent state is used only when the correspondence
                                // state text is blank. If the chosen combo has text but no
                                // selected item, stateCode stays empty.
                                if(!string.IsNullOrWhiteSpace(cbcCorrState.Text.Trim()))
                                {
                                    if (cbcCorrState.SelectedItem != null)
                                        stateCode = ((getCityStateLookupSC)cbcCorrState.SelectedItem).CstateCode;
                                }
                                else
                                {
                                    if (cbcState.SelectedItem != null)
                                        stateCode = ((getCityStateLookupSC)cbcState.SelectedItem).CstateCode;
                                }
                                // Single-digit codes are zero-padded to match the two leading
                                // digits of the GST number. For example, "7" becomes "07". An
                                // empty code becomes "00", which never matches a real prefix and
                                // so the number is rejected.
                                if (stateCode.Length <= 1)
                                    stateCode = stateCode.PadLeft(2, '0');
                                // Only the first two characters of the state code are compared, so
                                // a longer code still compares by its prefix.
                                if (ctxtGstNumber.Text.Substring(0, 2) == stateCode.Substring(0, 2))
                                    Flag = true;
                                else
                                    Flag = false;


                                if (!Flag)
                                {
                                    MessageHelper.Show("Invalid GST Number", "Error", ctxtGstNumber);
                                    return;
                                }
                                else if (!string.Equals(ctxtGstNumber.Text.Substring(2, 10), txtPanCard.Text.IndexOf("**") > 0 ? ClientInformationContext.Pancardno : txtPanCard.Text, StringComparison.OrdinalIgnoreCase))
                                {
                                    MessageHelper.Show("Invalid GST Number", "Error", ctxtGstNumber);
                                    return;
                                }

                            }

                        }

                    }

                }
            }
            catch (Exception ex)
            {
                // An exception while reading the combo items or comparing the strings is shown to
                // the user and is not thrown further.
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Handles the Click event of the btnCheckMobile control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        private void btnCheckMobile_Click(object sender, RoutedEventArgs e)
        {
            // This button passes the key "EMILID", which differs from "EMAILID" used by the tagged
            // buttons. The value is sent as-is.
            if (!string.IsNullOrWhiteSpace(txtEmailAddress.Text))
                CheckDuplicateValue(txtEmailAddress.Text, "EMILID");
        }

        /// <summary>
        /// Handles the Click event of the btnCheckDuplicateValues control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="MouseButtonEventArgs"/> instance containing the event data.</param>
        private void btnCheckDuplicateValues_Click(object sender, MouseButtonEventArgs e)
        {
            // The button Tag selects which value to check. Any Tag other than "EMAILID" or
            // "MOBILE" leaves the value empty and no request is sent.
            string _loCheckedFor = Convert.ToString(((MyButtonEdit)sender).Tag);
            string _loDuplicateValue = string.Empty;
            if (_loCheckedFor == "EMAILID")
                _loDuplicateValue = txtEmailAddress.Text;
            else if (_loCheckedFor == "MOBILE")
                _loDuplicateValue = nmobileper.Text;
            if (!string.IsNullOrWhiteSpace(_loDuplicateValue) && !string.IsNullOrWhiteSpace(_loCheckedFor))
                CheckDuplicateValue(_loDuplicateValue, _loCheckedFor);
        }

        /// <summary>
        /// Checks the duplicate value.
        /// </summary>
        /// <param name="vDuplicateValue">The v duplicate value.</param>
        /// <param name="vCheckedFor">The v checked for.</param>
        private void CheckDuplicateValue(string vDuplicateValue, string vCheckedFor)
        {
            if (!string.IsNullOrWhiteSpace(vDuplicateValue) && !string.IsNullOrWhiteSpace(vCheckedFor))
            {
                IsLoading = true;
                // This reuses the existing mClient proxy. The completion handler removes itself,
                // so each request attaches it once.
                mClient.CheckDuplicateValueCompleted += new EventHandler<CheckDuplicateValueCompletedEventArgs>(mClient_CheckDuplicateValueCompleted);

                // vCheckedFor is passed as both the second and third arguments.
                mClient.CheckDuplicateValueAsync(vDuplicateValue, vCheckedFor, vCheckedFor);
            }
        }

        /// <summary>
        /// Handles the CheckDuplicateValueCompleted event of the mClient control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="CheckDuplicateValueCompletedEventArgs"/> instance containing the event data.</param>
        private void mClient_CheckDuplicateValueCompleted(object sender, CheckDuplicateValueCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.CheckDuplicateValueCompleted -= new EventHandler<CheckDuplicateValueCompletedEventArgs>(mClient_CheckDuplicateValueCompleted);

            // A successful reply with a blank result shows nothing.
            if (e.Error == null && !string.IsNullOrWhiteSpace(e.Result))
                MyMessageHelper.ShowMessage(e.Result);
            else if (e.Error != null)
                MyMessageHelperEx.ShowServiceError(this, e.Error);
        }

        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Intializes the CRUD.
        /// </summary>
        public void IntializeCRUD()
        {
        }

        /// <summary>
        /// Gets the title.
        /// </summary>
        /// <returns></returns>
        public string GetTitle()
        {
            return "Client Information";
        }

        /// <summary>
        /// Gets the default focusable control.
        /// </summary>
        /// <value>The default focusable control.</value>
        public Control DefaultFocusableControl
        {
            // Returning null means this control names no default focus target.
            get { return null; }
        }

        #endregion
    }
}
