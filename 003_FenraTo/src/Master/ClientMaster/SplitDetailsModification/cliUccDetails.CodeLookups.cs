/*
 * Copies codes picked in this control's combo box and lookup editors into the SH-suffixed
 * properties of CentralKycDetailContext, but only while CurrCRUDState is "Updated". Each lookup
 * has two handlers that write the same property: SelectedIndexChanged reads the code from the
 * selected row object, and PopupClosed reads the editor's EditValue as a string, so whichever runs
 * last sets the value. The supporting methods turn fixed display labels into two-digit or
 * one-digit codes, and ReturnCodeDesc turns either code form back into a number word. The ID proof
 * and occupation handlers keep their codes in class-level fields and ignore the CRUD state, and a
 * validator rejects declaration dates of today or later.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using FenraTo.ClientMaster.Helper;
using System;
using System.Windows;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>
    /// Interaction logic for cliUccDetails.xaml
    /// </summary>
    public partial class cliUccDetails : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Turns the combo's display text into a code through ReturnAddressCode, so any label that
        /// method does not list stores an empty string.
        /// </summary>
        private void cbcCorAddressTypeSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                // The comparison is exact and case-sensitive; for any other state, or null, the
                // context is left unchanged.
                if (CurrCRUDState == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource sources = _static.AddressType;
                        CentralKycDetailContext.cCorAddressTypecodeSH = ReturnAddressCode(cbcCorAddressTypeSH.Text);
                    }
                }
            }
        }

        #region Submission Of Documents

        /// <summary>
        /// Needs CentralKycDetailContext to be set and the selected row to be a
        /// getKraDocSubmissionSC, because the cast result is read without a null check.
        /// </summary>
        private void leDocSubmissionSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    LookUpEdit leDocSubmission = sender as LookUpEdit;

                    if (leDocSubmission.SelectedItem != null)
                    {
                        CentralKycDetailContext.CdocsubmissioncodeSH = (leDocSubmission.SelectedItem as getKraDocSubmissionSC).Cdocsubmissioncode;
                    }
                }
            }
        }

        /// <summary>
        /// Runs when the popup closes. A null EditValue keeps the code already stored, and a
        /// whitespace-only value is stored as an empty string, so "  " becomes "".
        /// </summary>
        private void leDocSubmissionSH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    // Convert.ToString gives the text of EditValue, and that text is stored as the
                    // code if it is not blank.
                    if (e.EditValue != null)
                        CentralKycDetailContext.CdocsubmissioncodeSH = (!String.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty);
                }

            }
        }
        #endregion

        #region Submission Of Address Proof

        /// <summary>
        /// Same pattern as the document-submission popup handler, for the correspondence address
        /// proof code, with a null check on the context added.
        /// </summary>
        private void leCorrAddressProofSH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        if (e.EditValue != null)
                            CentralKycDetailContext.CCoraddressproofcodeSH = (!String.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty);
                    }
                }

            }
        }

        /// <summary>
        /// Reads CCoraddressproofcode from the selected getKraCorAddressProofSC row; the context
        /// must not be null here.
        /// </summary>
        private void leCorrAddressProofSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    LookUpEdit leCorrAddressProof = sender as LookUpEdit;

                    if (leCorrAddressProof.SelectedItem != null)
                    {
                        CentralKycDetailContext.CCoraddressproofcodeSH = (leCorrAddressProof.SelectedItem as getKraCorAddressProofSC).CCoraddressproofcode;
                    }
                }
            }
        }
        #endregion

        #region Submission Of Perament Address Proof

        /// <summary>
        /// Stores the permanent address proof code from EditValue, turning blank text into an empty
        /// string, in the same way as the other PopupClosed handlers.
        /// </summary>
        private void leAddressProofSH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    if (e.EditValue != null)
                        CentralKycDetailContext.CaddressproofcodeSH = (!String.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty);
                }

            }
        }

        /// <summary>
        /// Reads Caddressproofcode from the selected getKraAddressProofSC row; the context must be
        /// set.
        /// </summary>
        private void leAddressProofSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    LookUpEdit leAddressProof = sender as LookUpEdit;

                    if (leAddressProof.SelectedItem != null)
                    {
                        CentralKycDetailContext.CaddressproofcodeSH = (leAddressProof.SelectedItem as getKraAddressProofSC).Caddressproofcode;
                    }
                }
            }
        }
        #endregion

        #region Supporting Methods

        /// <summary>
        /// Maps an address-type label to a two-digit code, for example "Business" gives "03".
        /// Matching is exact and case-sensitive, and null or an unknown label returns an empty
        /// string.
        /// </summary>
        public string ReturnAddressCode(string Value)
        {
            string AddressType = string.Empty;

            switch (Value)
            {
                case "Residential or Business":
                    AddressType = "01";
                    break;
                case "Residential":
                    AddressType = "02";
                    break;
                case "Business":
                    AddressType = "03";
                    break;
                case "Registered Office":
                    AddressType = "04";
                    break;
                case "Unspecified":
                    AddressType = "05";
                    break;
                default:
                    break;
            }

            return AddressType;
        }

        /// <summary>
        /// Only the two listed labels give codes, "01" and "02"; every other input returns an empty
        /// string.
        /// </summary>
        public string ReturnHolderTypeFlagCode(string Value)
        {
            string HolderCodeFlag = string.Empty;
            switch (Value)
            {
                case "US Reportable":
                    HolderCodeFlag = "01";
                    break;
                case "Other Reportable":
                    HolderCodeFlag = "02";
                    break;
            }

            return HolderCodeFlag;
        }

        /// <summary>
        /// Maps the three account-holder labels to "01" through "03", matching the whole string
        /// including the bracketed text of the third label.
        /// </summary>
        public string ReturnAccountTypeHolder(string Value)
        {
            string AcHolderCode = string.Empty;
            switch (Value)
            {
                case "Normal":
                    AcHolderCode = "01";
                    break;
                case "Small":
                    AcHolderCode = "02";
                    break;
                case "Simplified (for low risk customers)":
                    AcHolderCode = "03";
                    break;
            }

            return AcHolderCode;
        }

        /// <summary>
        /// Turns the number words "One" to "Five" into the two-digit codes "01" to "05"; other
        /// words return an empty string.
        /// </summary>
        public string ReturnCorpServiceCode(string Value)
        {
            string ReturnCorpServiceCode = string.Empty;
            switch (Value)
            {
                case "One":
                    ReturnCorpServiceCode = "01";
                    break;
                case "Two":
                    ReturnCorpServiceCode = "02";
                    break;
                case "Three":
                    ReturnCorpServiceCode = "03";
                    break;
                case "Four":
                    ReturnCorpServiceCode = "04";
                    break;
                case "Five":
                    ReturnCorpServiceCode = "05";
                    break;
            }

            return ReturnCorpServiceCode;
        }

        /// <summary>
        /// Takes the same number words as ReturnCorpServiceCode but returns one-digit codes, so
        /// "Three" gives "3" here and "03" there.
        /// </summary>
        public string ReturnAddressTypeCode(string Value)
        {
            string AddressCode = string.Empty;
            switch (Value)
            {
                case "One":
                    AddressCode = "1";
                    break;
                case "Two":
                    AddressCode = "2";
                    break;
                case "Three":
                    AddressCode = "3";
                    break;
                case "Four":
                    AddressCode = "4";
                    break;
                case "Five":
                    AddressCode = "5";
                    break;
            }

            return AddressCode;
        }

        /// <summary>
        /// The reverse of the two number-word mappings: it accepts both code forms, so "3" and "03"
        /// both return "Three", and a round trip through either mapping gives back the original
        /// word.
        /// </summary>
        public string ReturnCodeDesc(string Value)
        {
            string CodeText = string.Empty;
            switch (Value)
            {
                case "1":
                case "01":
                    CodeText = "One";
                    break;
                case "2":
                case "02":
                    CodeText = "Two";
                    break;
                case "3":
                case "03":
                    CodeText = "Three";
                    break;
                case "4":
                case "04":
                    CodeText = "Four";
                    break;
                case "5":
                case "05":
                    CodeText = "Five";
                    break;
            }

            return CodeText;
        }

        /// <summary>
        /// "Father" gives "1" and "Spouse" gives "2"; any other value gives an empty string.
        /// </summary>
        public string ReturnNumFatherSpouseCode(string Value)
        {
            string NumFatherSKyc = string.Empty;
            switch (Value)
            {
                case "Father":
                    NumFatherSKyc = "1";
                    break;
                case "Spouse":
                    NumFatherSKyc = "2";
                    break;
            }

            return NumFatherSKyc;
        }
        #endregion

        /// <summary>
        /// Keeps the selected exemption proof code in _loIdProofCode and shows its description in
        /// the editor. The selected row must be a getPanIDProof.
        /// </summary>
        private void cbopIDProof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            LookUpEdit loLookUp = sender as LookUpEdit;
            if (loLookUp.SelectedItem != null)
            {
                _loIdProofCode = (loLookUp.SelectedItem as getPanIDProof).CPANEXEMPTIDPROOF;
                cbopIDProof.Text = (loLookUp.SelectedItem as getPanIDProof).CPANEXEMPTIDDESC;
            }
        }

        /// <summary>
        /// Keeps the occupation code in _loOccupationCode and sets the editor text to its
        /// description. The row must be an OccupationDetailsSC.
        /// </summary>
        private void cbopOccupation_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            LookUpEdit loLookUp = sender as LookUpEdit;
            if (loLookUp.SelectedItem != null)
            {
                _loOccupationCode = (loLookUp.SelectedItem as OccupationDetailsSC).COCCUPATIONCODE;
                cbopOccupation.Text = (loLookUp.SelectedItem as OccupationDetailsSC).COCCUPATIONDESC;
            }
        }

        /// <summary>
        /// Checks only while the value is changing, and only when the context already has a
        /// declaration date.
        /// </summary>
        private void dtdeclaration_Validate(object sender, ValidationEventArgs e)
        {
            if (CentralKycDetailContext != null && CentralKycDetailContext.dtdeclaration != null && e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging)
            {
                // Compares against today's date at midnight, so both today and any later day fail.
                // For example, entering tomorrow shows the message. A null value converts to
                // DateTime.MinValue and passes.
                if (Convert.ToDateTime(e.Value) >= DateTime.Now.Date)
                {
                    MessageHelper.Show("Declaration Date can not be Future Date or System Date.", Title, dtdeclaration);
                    // Resets the bound date to the previous day; because it uses DateTime.Now, the
                    // reset value also carries the current time of day.
                    CentralKycDetailContext.dtdeclaration = DateTime.Now.AddDays(-1);
                }
            }
        }

    }
}
