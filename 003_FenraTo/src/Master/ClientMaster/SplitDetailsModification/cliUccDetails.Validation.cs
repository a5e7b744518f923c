/*
 * Checks and decorates the UCC details form of the client editor. ValidateControls pairs each
 * identity or proof entry with its date field and collects a message for every entry whose date is
 * blank. It shows the messages together, then clears IsLoading, stores false in lb_ReturnValue and
 * cancels the transaction on crud when anything failed. The popup and key handlers control
 * DevExpress editor popups. The two passport date editors route their Validate events through
 * GenerateError, and EnableValidationProperty switches their validation on or off. pancheck checks
 * the shape of a PAN string, and ToolTips sets hover text on the form's controls.
 */
using System;
using System.ComponentModel;
using System.Reflection;
using System.Reflection.Emit;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Docking;
using AppControls;
using TalteTra;
using Microsoft.VisualBasic;
using Microsoft.Win32;
using System.Security.Cryptography.X509Certificates;
using DevExpress.Office.Utils;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
using DevExpress.Xpf.Editors;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>
    /// Interaction logic for cliUccDetails.xaml
    /// </summary>
    public partial class cliUccDetails : BaseControl, IBaseControl
    {

        /// <summary>
        /// Returns true only when no rule fires, and stores the same value in lb_ReturnValue. Each
        /// rule fires when its entry box is not exactly "" and its date text is null, empty or
        /// whitespace, so an entry of spaces alone still demands a date. Every rule is checked even
        /// after one fails. Example: passport number "A1234567" with both passport dates blank adds
        /// two lines, shows one message and returns false.
        /// </summary>
        public bool ValidateControls()
        {
            // Accumulates one line per failed rule; an empty string at the end means validation
            // passed.
            string setselectedvalue = "";

            setselectedvalue = "";

            // The non-short-circuit & evaluates both sides. The passport number drives two rules,
            // one for issue date and one for expiry, as the driving licence number does below.
            if (string.IsNullOrWhiteSpace(dttxtpassport.Text) & txtpassportno.Text != "")
            {
                setselectedvalue = setselectedvalue + "Passport Issue Date Cannot be Left Empty" + System.Environment.NewLine;
                // Focus is queued on the dispatcher rather than set directly. When several rules
                // fail, the queued calls run in the order added, so the last failing date field
                // ends up focused.
                Dispatcher.BeginInvoke(new Action(() => dttxtpassport.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtxp.Text) & txtpassportno.Text != "")
            {
                setselectedvalue = setselectedvalue + "Passport Expiry Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtxp.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtvoter.Text) & txtvoterid.Text != "")
            {
                setselectedvalue = setselectedvalue + "Voter id Issue Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtvoter.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtreg.Text) & txtregno.Text != "")
            {
                setselectedvalue = setselectedvalue + "Registration Issue Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtreg.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtdrv.Text) & txtdrvno.Text != "")
            {
                setselectedvalue = setselectedvalue + "Driving Licence Issue Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtdrv.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtdrvxp.Text) & txtdrvno.Text != "")
            {
                setselectedvalue = setselectedvalue + "Driving Licence Expiry Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtdrvxp.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtration.Text) & txtrationno.Text != "")
            {
                setselectedvalue = setselectedvalue + "Ration Card Issue Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtration.Focus()));
            }
            // Here the gate is the non-individual client name rather than a document number.
            if (string.IsNullOrWhiteSpace(dttxtuccagree.Text) & txtuccname.Text != "")
            {
                setselectedvalue = setselectedvalue + "Agreement Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtuccagree.Focus()));
            }
            
            // The date of birth is required once a contact person is entered.
            if (string.IsNullOrWhiteSpace(dttxtuccdob.Text) & txtuccperson.Text != "")
            {
                setselectedvalue = setselectedvalue + "Date of Birth Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtuccdob.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtlease.Text) & txtLease.Text != "")
            {
                setselectedvalue = setselectedvalue + "Lease Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtlease.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtresi.Text) & txtresi.Text != "")
            {
                setselectedvalue = setselectedvalue + "Residence Agreement Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtresi.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtgasbill.Text) & txtgasprovider.Text != "")
            {
                setselectedvalue = setselectedvalue + "Gas Provider Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtgasbill.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtinsdate.Text) & txtinsurance.Text != "")
            {
                setselectedvalue = setselectedvalue + "Insurance Policy Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtinsdate.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxttel.Text) & txttelprovider.Text != "")
            {
                setselectedvalue = setselectedvalue + "Telephone Bill Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxttel.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtelec.Text) & txtelecprovider.Text != "")
            {
                setselectedvalue = setselectedvalue + "Electricity Bill Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtelec.Focus()));
            }
            if (string.IsNullOrWhiteSpace(dttxtscobill.Text) & txtSociety.Text != "")
            {
                setselectedvalue = setselectedvalue + "Society Bill Date Cannot be Left Empty" + System.Environment.NewLine;
                Dispatcher.BeginInvoke(new Action(() => dttxtscobill.Focus()));
            }
            

            // On failure the combined text is shown in a single MessageHelper call. IsLoading is
            // reset, and the transaction on the shared crud object is cancelled before false is
            // returned.
            if (setselectedvalue != "")
            {
                MessageHelper.Show(setselectedvalue);
                IsLoading = false;
                lb_ReturnValue = false;
                crud.CancelTransaction();
            }
            else
            {
                // Success sets the flag without touching crud, so the caller decides what to do
                // with the open transaction.
                lb_ReturnValue = true;
            }
                        
            return lb_ReturnValue;
        }

        /// <summary>
        /// Handles popup opening for several DevExpress editor types. The cast throws if sender is
        /// not a Control, and controls of other types fall through untouched. A read-only editor
        /// whose popup is open gets it closed straight away; in every other case the popup is
        /// forced open.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            Control ctrl = (Control)sender;
            if (ctrl is LookUpEditBase)
            {
                LookUpEditBase CommonLookUp = (LookUpEditBase)ctrl;
                if (CommonLookUp.IsPopupOpen && CommonLookUp.IsReadOnly) CommonLookUp.IsPopupOpen = false;
                else CommonLookUp.IsPopupOpen = true;
            }
            else if (ctrl is ComboBoxEdit)
            {
                // Same rule as above, applied through the ComboBoxEdit type.
                ComboBoxEdit CommonLookUp = (ComboBoxEdit)ctrl;
                if (CommonLookUp.IsPopupOpen && CommonLookUp.IsReadOnly) CommonLookUp.IsPopupOpen = false;
                else CommonLookUp.IsPopupOpen = true;
            }
            else if (ctrl is DateEdit)
            {
                // Date editors follow the same rule, so a read-only date field cannot keep its
                // calendar open.
                DateEdit CommonDateEdit = (DateEdit)ctrl;
                if (CommonDateEdit.IsPopupOpen && CommonDateEdit.IsReadOnly) CommonDateEdit.IsPopupOpen = false;
                else CommonDateEdit.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// The cast throws if sender is not a ComboBoxEdit. Only the Space key on an editable combo
        /// acts. e.Handled is not set, so the key keeps routing after the popup is shown.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            ComboBoxEdit CommonCombo = (ComboBoxEdit)sender;
            if (e.Key == Key.Space && CommonCombo.IsReadOnly == false)
            {
                // Given the outer test, IsReadOnly is false here, so this line reaches ShowPopup.
                if (CommonCombo.IsPopupOpen && CommonCombo.IsReadOnly) CommonCombo.ClosePopup();
                else CommonCombo.ShowPopup();
            }
        }      
        
        /// <summary>
        /// Returns an empty string for a well-formed value, otherwise the message for the first
        /// rule broken. Characters are read with the 1-based Strings.Mid and compared by code
        /// point. A null argument throws at the Length check. Example: "ABCDE1234F" returns "";
        /// "ABCD51234F" fails at position 5 with the alpha message; "ABC" returns the length
        /// message.
        /// </summary>
        public string pancheck(string txtcheck)
        {
            string pancheck = string.Empty;
            Regex ALLcheck = new Regex(@"[A-Z]{5}\d{4}[A-Z]{1}");
            if (txtcheck.Length == 10)
            {
                // Positions 1 to 5 must fall in 65-90 or 97-122, so both upper and lower case
                // letters pass this test.
                for (int i = 1; i <= 5; i++)
                {
                    int i2 = Strings.AscW(Strings.Mid(txtcheck, i, 1));
                    if (i2 < 65 | (i2 > 90 & i2 < 97) | i2 > 122)
                    {
                        pancheck = "First 5 Digits of Pan No. has to be Alpha";
                        return pancheck;
                    }
                }
                // Positions 6 to 9 must be the digits 0-9 (code points 48-57).
                for (int i = 6; i <= 9; i++)
                {
                    int i3 = Strings.AscW(Strings.Mid(txtcheck, i, 1));
                    if (i3 < 48 | i3 > 57)
                    {
                        pancheck = "4 Digits After First 5 of Pan # has to be Numeric";
                        return pancheck;
                    }
                }
                // Position 10 uses the same letter ranges as the first five, so a lower case final
                // letter is accepted.
                int lastchar = Strings.AscW(Strings.Mid(txtcheck, 10, 1));
                if (lastchar < 65 | (lastchar > 90 & lastchar < 97) | lastchar > 122)
                {
                    pancheck = "Last Digits has to be capital in Alpha";
                    return pancheck;
                }
            }
            else if (!(txtcheck.Length == 10))
            {
                pancheck = "Pan No. has to be 10 Digit";
                return pancheck;
            }
            return pancheck;
        }
       
        /// <summary>
        /// Passport issue date validation; GenerateError decides validity, and any exception is
        /// logged under this handler's name instead of propagating.
        /// </summary>
        private void dttxtpassport_Validate(object sender, ValidationEventArgs e)
        {
            try
            {
                GenerateError(sender, e);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Passport expiry date validation, identical in shape to the issue date handler above.
        /// </summary>
        private void dttxtxp_Validate(object sender, ValidationEventArgs e)
        {
            try
            {
                GenerateError(sender, e);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Assigns fixed hover text to each named control; each call replaces any tooltip the
        /// control already had.
        /// </summary>
        public void ToolTips()
        {
            ToolTipService.SetToolTip(this.txtclname, "Client Name");
            ToolTipService.SetToolTip(this.txtcode, "Client Code");
            ToolTipService.SetToolTip(this.txtterminal, "Terminal Code");
            ToolTipService.SetToolTip(this.txtpanno, "PAN Card No.");
            ToolTipService.SetToolTip(this.cboClientCat, "UCC Client Category");
            ToolTipService.SetToolTip(this.txtpassportno, "Passport No.");
            ToolTipService.SetToolTip(this.txtpassportplace, "Place of Passport Issue");
            ToolTipService.SetToolTip(this.dttxtpassport, "Passport Issue Date");
            ToolTipService.SetToolTip(this.dttxtxp, "Passport Expiry Date");
            ToolTipService.SetToolTip(this.txtvoterid, "Voter ID");
            ToolTipService.SetToolTip(this.txtvoter, "Place of Voter ID Issue");
            ToolTipService.SetToolTip(this.dttxtvoter, "Voter ID Issue Date");
            ToolTipService.SetToolTip(this.txtregno, "Registration No.");
            ToolTipService.SetToolTip(this.txtregplace, "Place of Registration");
            ToolTipService.SetToolTip(this.dttxtreg, "Date of Registration");
            ToolTipService.SetToolTip(this.txtregauth, "Authority of Registration");
            ToolTipService.SetToolTip(this.txtdrvno, "Driving License No.");
            ToolTipService.SetToolTip(this.txtdrivingplace, "Place of Driving License Issue");
            ToolTipService.SetToolTip(this.dttxtdrv, "Date of Driving Licence Issue");
            ToolTipService.SetToolTip(this.dttxtdrvxp, "Date of Driving Licence Expiry");
            ToolTipService.SetToolTip(this.txtrationno, "Ration Card No.");
            ToolTipService.SetToolTip(this.txtration, "Place of Ration Card Issue");
            ToolTipService.SetToolTip(this.dttxtration, "Date of Ration Card Issue");
            ToolTipService.SetToolTip(this.txtfname, "First Name");
            ToolTipService.SetToolTip(this.txtmname, "Middle Name");
            ToolTipService.SetToolTip(this.txtlname, "Last Name");
            ToolTipService.SetToolTip(this.txtuccname, "Non-Individual Client Name");
            ToolTipService.SetToolTip(this.txtuccperson, "Contact person for non- individual");
            ToolTipService.SetToolTip(this.dttxtuccagree, "Date of Agreement");
            ToolTipService.SetToolTip(this.dttxtuccdob, "Date of Birth UCC Client");
            ToolTipService.SetToolTip(this.txtLease, "Lease Detail");
            ToolTipService.SetToolTip(this.txtleaseplace, "Place of Lease Registration");
            ToolTipService.SetToolTip(this.dttxtlease, "Date of Lease Registration");
            ToolTipService.SetToolTip(this.txtresi, "Residence Agreement");
            ToolTipService.SetToolTip(this.txtresiplace, "Place of Residence Agreement");
            ToolTipService.SetToolTip(this.dttxtresi, "Date of Residence Agreement");
            ToolTipService.SetToolTip(this.txtgasprovider, "Gas Provider");
            ToolTipService.SetToolTip(this.txtgasbill, "Gas Bill No");
            ToolTipService.SetToolTip(this.dttxtgasbill, "Date of Gas Bill");
            ToolTipService.SetToolTip(this.txtinsurance, "Name of Insurance Company");
            ToolTipService.SetToolTip(this.txtinspolicy, "Insurance Policy Detail");
            ToolTipService.SetToolTip(this.dttxtinsdate, "Date of Insurance Policy");
            ToolTipService.SetToolTip(this.txttelprovider, "Telephone Provider");
            ToolTipService.SetToolTip(this.txttelbill, "Telephone Bill Detail");
            ToolTipService.SetToolTip(this.dttxttel, "Date of Telephone Bill");
            ToolTipService.SetToolTip(this.txtelecprovider, "Electricity Provider");
            ToolTipService.SetToolTip(this.txtelecbill, "Electricity Bill Detail");
            ToolTipService.SetToolTip(this.dttxtelec, "Date of Electricity Bill");
            ToolTipService.SetToolTip(this.txtSociety, "Society Maintenance");
            ToolTipService.SetToolTip(this.txtsocietyname, "Name of Society");
            ToolTipService.SetToolTip(this.dttxtscobill, "Date of Maintenance");
            ToolTipService.SetToolTip(this.dttxtscobill, "Date of Maintenance");
            ToolTipService.SetToolTip(this.txtEntity, "Entity Code");
            ToolTipService.SetToolTip(this.txtFatherName, "Father Name");
            ToolTipService.SetToolTip(this.txtpAppNo, "Application No.");          
            ToolTipService.SetToolTip(this.cbopDocumentSubmitted, "Document Submission");
            ToolTipService.SetToolTip(this.cbopPanCopyAttch, "Pancard Copy Attach");
            ToolTipService.SetToolTip(this.cbopIDProof, "ID Proof");
            ToolTipService.SetToolTip(this.cbopPanExempted, "Pancard Exempted");
            ToolTipService.SetToolTip(this.cbopPanExemptCategory, "Pancard ExemptCategory");
            ToolTipService.SetToolTip(this.txtincorplace, "Incorporation Place");
            ToolTipService.SetToolTip(this.txtanyother, "Anyother Information");
            ToolTipService.SetToolTip(this.cboamlcategory, "Aml Category");
            ToolTipService.SetToolTip(this.cbouccrequired, "Ucc Required");
            ToolTipService.SetToolTip(this.cbopNationality, "Nationality");
            ToolTipService.SetToolTip(this.cbopOtherNationality, "Other Nationality");
            ToolTipService.SetToolTip(this.txtcorcin, "Corp. CIN No.");
            ToolTipService.SetToolTip(this.cbocorflag, "Corp. CIN Flag");
            ToolTipService.SetToolTip(this.cbopResiStatus, "Resi. Status");
            ToolTipService.SetToolTip(this.cbomainaddproof, "Main Address Proof");
            ToolTipService.SetToolTip(this.txtmainaddproofid, "Main Proof ID");
            ToolTipService.SetToolTip(this.txtPersonIPV, "Name of Person IPV");
            ToolTipService.SetToolTip(this.txtDesigIpv, "Designation IPV");
            ToolTipService.SetToolTip(this.txtorgname, "Organization Name");
            ToolTipService.SetToolTip(this.cboCorraddproof, "Corr. Address Proof");
            ToolTipService.SetToolTip(this.txtcorraddproofid, "Corr. Proof ID");
            ToolTipService.SetToolTip(this.txtpanclientcode, "Client Pancard");
            ToolTipService.SetToolTip(this.lePanRelation, "Pancard Relationship");
            // This second call on lePanRelation replaces the text set on the line above, so this
            // control ends up with this text.
            ToolTipService.SetToolTip(this.lePanRelation, "Name As Per Pan");
            ToolTipService.SetToolTip(this.cbopCompanyStatus, "Company Status");
            ToolTipService.SetToolTip(this.cbopOccupation, "Occupation Details");
            ToolTipService.SetToolTip(this.cbopResiProof, "Resi. Proof");
            ToolTipService.SetToolTip(this.txtpOccuOther, "Other Occupation");
            ToolTipService.SetToolTip(this.txtMarital, "Marital Status");
            ToolTipService.SetToolTip(this.txtpComOtherDetail, "Other Company Detail");
            ToolTipService.SetToolTip(this.dtpbusinessdt, "Business Date");
            ToolTipService.SetToolTip(this.dtpAppDate, "Application Date");
            ToolTipService.SetToolTip(this.dtpbankDate, "Bank Date");
            ToolTipService.SetToolTip(this.dtpcorraddproofdt, "Corr. Address Proof Date");
            ToolTipService.SetToolTip(this.dtpmainaddproofdt, "Main Address Proof Date");
            ToolTipService.SetToolTip(this.txtClientcode, "Enter Clientcode");
        }

        /// <summary>
        /// Marks the value invalid only when its string form is empty. Convert.ToString turns null
        /// into an empty string, so null and "" both fail, while whitespace passes. The error text
        /// joins "Enter " with the string form of e.Source. Values that pass are left untouched.
        /// </summary>
        private void GenerateError(object sender, ValidationEventArgs e)
            {
                try
                {
                    if (Convert.ToString(e.Value) == string.Empty)
                    {
                        e.IsValid = false;
                        e.ErrorContent = "Enter " + e.Source;
                    }
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }

            /// <summary>
            /// Sets CausesValidation on both passport date editors to the same value, so they are
            /// validated together or not at all.
            /// </summary>
            private void EnableValidationProperty(bool IsValidate)
            {
                try
                {

                    dttxtpassport.CausesValidation = IsValidate;
                    dttxtxp.CausesValidation = IsValidate;

                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }

        /// <summary>
        /// Does nothing when the tab selection changes.
        /// </summary>
        private void tabControlLDKRADetails_SelectionChanged(object sender, System.Windows.Controls.SelectionChangedEventArgs e)
        {
            
        }

        /// <summary>
        /// Does nothing when the PAN relation lookup popup closes.
        /// </summary>
        private void lePanRelation_PopupClosed(object sender, ClosePopupEventArgs e)
        {

        }

        /// <summary>
        /// Does nothing when the PAN relation selection changes.
        /// </summary>
        private void lePanRelation_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

        }

        /// <summary>
        /// Supplies the fixed caption for this form.
        /// </summary>
        public string GetTitle()
        {
            return "UCC Details";
        }

       
        /// <summary>
        /// Returns null, so this form names no control to receive initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

    }

  
}
