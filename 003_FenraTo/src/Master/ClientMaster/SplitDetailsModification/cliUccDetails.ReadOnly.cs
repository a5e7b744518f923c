/*
 * Switches the client details screen between view and edit mode by setting the IsReadOnly property
 * of its text, date, combo, lookup, numeric and check controls from one flag. TextIsReadOnly
 * applies the caller's flag to almost every control. The exceptions are txtuccname, txtuccperson,
 * cbopOtherNationality and txtpOccuOther, which it sets to read-only whatever the flag is. The
 * controls are fields declared in another part of this partial class, so they must already exist
 * when the method runs. Any exception is written to the error log and swallowed rather than passed
 * to the caller.
 */
using AppControls;
using DevExpress.Xpf.Docking;
using FenraTo.Master;
using System;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using Microsoft.VisualBasic;
using DevExpress.Office.Utils;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification 
{
    /// <summary>
    /// Interaction logic for cliUccDetails.xaml
    /// </summary>
    public partial class cliUccDetails : AppControls.BaseControl 
    {
        #region User Defined Functions
        /// <summary>
        /// Applies readflag to the screen's input controls in a fixed order: main client fields
        /// first, then the extra tax-residency fields for the first, second and third holders, then
        /// the client KYC block with its FH and SH variants. Passing true locks the form for
        /// viewing and passing false opens it for editing. A few controls ignore the flag and are
        /// always left read-only. The method returns nothing, so callers cannot tell whether every
        /// assignment ran.
        /// </summary>
        private void TextIsReadOnly( bool readflag ) 
        {
            // Every assignment sits in one try block. If a control reference throws part way
            // through, the controls before it already carry the new flag and those after it keep
            // the old one. Nothing is rolled back, so the form can end up partly editable.
            try
            {
                // Identity and document-number fields for the client, such as name, code, PAN,
                // passport, voter, registration, driving and ration details, simply take the flag.
                this.txtclname.IsReadOnly = readflag;
                this.txtcode.IsReadOnly = readflag;
                this.txtterminal.IsReadOnly = readflag;
                this.txtpanno.IsReadOnly = readflag;
                this.txtpassportno.IsReadOnly = readflag;
                this.txtpassportplace.IsReadOnly = readflag;
                this.txtvoter.IsReadOnly = readflag;
                this.txtregplace.IsReadOnly = readflag;
                this.txtregauth.IsReadOnly = readflag;
                this.txtdrivingplace.IsReadOnly = readflag;
                this.txtration.IsReadOnly = readflag;
                this.txtvoterid.IsReadOnly = readflag;
                this.txtregno.IsReadOnly = readflag;
                this.txtdrvno.IsReadOnly = readflag;
                this.txtrationno.IsReadOnly = readflag;
                this.txtfname.IsReadOnly = readflag;
                this.txtmname.IsReadOnly = readflag;
                this.txtlname.IsReadOnly = readflag;
                // These two UCC fields are set to true rather than readflag, so
                // TextIsReadOnly(false) still leaves them locked. For example, after that call
                // txtclname is editable but txtuccname is not. This method never makes them
                // writable.
                this.txtuccname.IsReadOnly = true;
                this.txtuccperson.IsReadOnly = true;
                // Lease, residence, gas, insurance, telephone, electricity and society proof
                // fields each come as a number and provider or place pair, and both halves of
                // every pair share the flag.
                this.txtLease.IsReadOnly = readflag;
                this.txtleaseplace.IsReadOnly = readflag;
                this.txtresi.IsReadOnly = readflag;
                this.txtresiplace.IsReadOnly = readflag;
                this.txtgasbill.IsReadOnly = readflag;
                this.txtgasprovider.IsReadOnly = readflag;
                this.txtinspolicy.IsReadOnly = readflag;
                this.txtinsurance.IsReadOnly = readflag;
                this.txttelbill.IsReadOnly = readflag;
                this.txttelprovider.IsReadOnly = readflag;
                this.txtelecbill.IsReadOnly = readflag;
                this.txtelecprovider.IsReadOnly = readflag;
                this.txtSociety.IsReadOnly = readflag;
                this.txtsocietyname.IsReadOnly = readflag;
                // Date controls for the documents above, plus the business, bank, application and
                // address-proof dates, follow the same flag as their text fields. This keeps a
                // document's number and date both open or both locked.
                this.dtpbusinessdt.IsReadOnly = readflag;
                this.dttxtpassport.IsReadOnly = readflag;
                this.dttxtxp.IsReadOnly = readflag;
                this.dttxtvoter.IsReadOnly = readflag;
                this.dttxtreg.IsReadOnly = readflag;
                this.dttxtdrv.IsReadOnly = readflag;
                this.dttxtdrvxp.IsReadOnly = readflag;
                this.dttxtration.IsReadOnly = readflag;
                this.dttxtscobill.IsReadOnly = readflag;
                this.dttxtelec.IsReadOnly = readflag;
                this.dttxtinsdate.IsReadOnly = readflag;
                this.dttxtgasbill.IsReadOnly = readflag;
                this.dttxtresi.IsReadOnly = readflag;
                this.dttxtlease.IsReadOnly = readflag;
                this.dttxtuccagree.IsReadOnly = readflag;
                this.dttxttel.IsReadOnly = readflag;
                this.dttxtuccdob.IsReadOnly = readflag;
                this.dtpbankDate.IsReadOnly = readflag;
                this.dtpAppDate.IsReadOnly = readflag;
                this.dtpbankDate.IsReadOnly = readflag;
                this.dtpmainaddproofdt.IsReadOnly = readflag;
                this.dtpcorraddproofdt.IsReadOnly = readflag;
                

                // Entity, father's name, application number and the PAN and document combo boxes
                // follow the flag.
                this.txtEntity.IsReadOnly = readflag;
                this.txtFatherName.IsReadOnly = readflag;
                this.txtpAppNo.IsReadOnly = readflag;
                this.cbopDocumentSubmitted.IsReadOnly = readflag;
                this.cbopPanCopyAttch.IsReadOnly = readflag;
                this.cbopIDProof.IsReadOnly = readflag;
                this.cbopPanExempted.IsReadOnly = readflag;
                this.cbopPanExemptCategory.IsReadOnly = readflag;
                this.txtincorplace.IsReadOnly = readflag;
                this.txtanyother.IsReadOnly = readflag;
                this.cboamlcategory.IsReadOnly = readflag;
                this.cbouccrequired.IsReadOnly = readflag;
                this.cbopNationality.IsReadOnly = readflag;
                // The other-nationality combo is forced to read-only here whatever readflag is.
                // Calling this method with false does not unlock it.
                cbopOtherNationality.IsReadOnly = true;
                
                // Corporate, residential-status, address-proof, in-person verification and
                // PAN-relation controls take the flag like the rest.
                this.txtcorcin.IsReadOnly = readflag;
                this.cbocorflag.IsReadOnly = readflag;
                this.cbopResiStatus.IsReadOnly = readflag;
                this.cbomainaddproof.IsReadOnly = readflag;
                this.txtmainaddproofid.IsReadOnly = readflag;
                this.txtPersonIPV.IsReadOnly = readflag;
                this.txtDesigIpv.IsReadOnly = readflag;
                this.txtorgname.IsReadOnly = readflag;
                this.cboCorraddproof.IsReadOnly = readflag;
                this.txtcorraddproofid.IsReadOnly = readflag;
                this.txtpanclientcode.IsReadOnly = readflag;
                this.txtnameasperpan.IsReadOnly = readflag;
                this.lePanRelation.IsReadOnly = readflag;
                this.cbopCompanyStatus.IsReadOnly = readflag;
                this.cbopOccupation.IsReadOnly = readflag;
                this.cbopResiProof.IsReadOnly = readflag;
                // The other-occupation text box is forced to read-only here, like the UCC fields.
                // Only txtMarital and txtpComOtherDetail below follow readflag.
                this.txtpOccuOther.IsReadOnly = true;
                this.txtMarital.IsReadOnly = readflag;
                this.txtpComOtherDetail.IsReadOnly = readflag;
                // Extra Fields
                this.cbcAddressType.IsReadOnly = readflag;
                this.cbcCorpService.IsReadOnly = readflag;
                this.cbcCountryBirth.IsReadOnly = readflag;
                this.cbcDataSource.IsReadOnly = readflag;
                this.cbcFIIFlag.IsReadOnly = readflag;
                this.cbcGIINno.IsReadOnly = readflag;
                this.cbcListedExch.IsReadOnly = readflag;
                this.cbcNatureBusiness.IsReadOnly = readflag;
                this.cbcTaxResi1.IsReadOnly = readflag;
                this.cbcTaxResi2.IsReadOnly = readflag;
                this.cbcTaxResi3.IsReadOnly = readflag;
                this.cbcTaxResi4.IsReadOnly = readflag;
                this.txtPlaceofBirth.IsReadOnly = readflag;
                this.txtTaxPayId1.IsReadOnly = readflag;
                this.txtTaxPayID2.IsReadOnly = readflag;
                this.txtTaxPayID3.IsReadOnly = readflag;
                this.txtTaxPayID4.IsReadOnly = readflag;
                this.leIDProof1.IsReadOnly = readflag;
                this.leIDProof2.IsReadOnly = readflag;
                this.leIDProof3.IsReadOnly = readflag;
                this.leIDProof4.IsReadOnly = readflag;
                this.leSourceWealth.IsReadOnly = readflag;
                this.leTaxExmptCode.IsReadOnly = readflag;
                // Foreign address lines, country, state, city and the numeric pincode, telephone,
                // fax and mobile controls all share the flag.
                this.ctxtForeignadd1.IsReadOnly = readflag;
                this.ctxtForeignadd2.IsReadOnly = readflag;
                this.ctxtForeignadd3.IsReadOnly = readflag;
                this.cbcForeignCountry.IsReadOnly = readflag;
                this.cbcForeignState.IsReadOnly = readflag;
                this.cbcForeignCity.IsReadOnly = readflag;
                this.nForeignpincode.IsReadOnly = readflag;
                this.nForeigntel1.IsReadOnly = readflag;
                this.nForeignfaxno.IsReadOnly = readflag;
                this.nForeignmobile.IsReadOnly = readflag;
                // Birth country code and city for the first holder, then nationality, birth
                // country, country code and birth city for the second, third and guardian sets.
                // Each set has the same four kinds of control.
                this.txtCountryCodeFH.IsReadOnly = readflag;
                this.txtCityofBirthFH.IsReadOnly = readflag;
                this.cbcNationalityse.IsReadOnly = readflag;
                this.cbcCountryBirthse.IsReadOnly = readflag;
                this.txtCountryCodeSE.IsReadOnly = readflag;
                this.txtCityofBirthSE.IsReadOnly = readflag;
                this.cbcNationalityth.IsReadOnly = readflag;
                this.cbcCountryBirthth.IsReadOnly = readflag;
                this.txtCountryCodeTh.IsReadOnly = readflag;
                this.txtCityofBirthTh.IsReadOnly = readflag;
                this.cbcNationalityGur.IsReadOnly = readflag;
                this.cbcCountryBirthGur.IsReadOnly = readflag;
                this.txtCountryCodeGur.IsReadOnly = readflag;
                this.txtCityofBirthGur.IsReadOnly = readflag;
                // The three US and permanent residency check boxes for the first holder follow the
                // flag. They are written without the this. prefix but are the same instance
                // fields.
                chkInUsResident.IsReadOnly = readflag;
                chkInPerResident.IsReadOnly = readflag;
                chkInUsCitizen.IsReadOnly = readflag;
                
                // Each of the four tax-payer reason lookups has a matching free-text reason box.
                // Both are given the same flag so a chosen reason and its text stay editable
                // together. The CRS declaration date closes this first-holder group.
                this.leTaxPayReason1.IsReadOnly = readflag;
                this.txtTaxPayReason1.IsReadOnly = readflag;
                this.leTaxPayReason2.IsReadOnly = readflag;
                this.txtTaxPayReason2.IsReadOnly = readflag;
                this.leTaxPayReason3.IsReadOnly = readflag;
                this.txtTaxPayReason3.IsReadOnly = readflag;
                this.leTaxPayReason4.IsReadOnly = readflag;
                this.txtTaxPayReason4.IsReadOnly = readflag;
                this.dtcrsdeclartion.IsReadOnly = readflag;

                // The second-holder extra block mirrors the first holder's: address type through
                // tax-residency countries 1 to 4, ID proofs 1 to 4, wealth source, exemption code,
                // reasons 1 to 4, residency check boxes, GIIN, FATCA category and CRS declaration
                // date.
                this.cbcSHAddressType.IsReadOnly = readflag;
                this.cbcSHCorpService.IsReadOnly = readflag;
                this.cbcSHDataSource.IsReadOnly = readflag;
                this.cbcSHFIIFlag.IsReadOnly = readflag;
                this.cbcSHListedExch.IsReadOnly = readflag;
                this.cbcSHNatureBusiness.IsReadOnly = readflag;
                this.cbcSHTaxResi1.IsReadOnly = readflag;
                this.cbcSHTaxResi2.IsReadOnly = readflag;
                this.cbcSHTaxResi3.IsReadOnly = readflag;
                this.cbcSHTaxResi4.IsReadOnly = readflag;
                this.txtSHPlaceofBirth.IsReadOnly = readflag;
                this.leSHIDProof1.IsReadOnly = readflag;
                this.leSHIDProof2.IsReadOnly = readflag;
                this.leSHIDProof3.IsReadOnly = readflag;
                this.leSHIDProof4.IsReadOnly = readflag;
                this.leSHSourceWealth.IsReadOnly = readflag;
                this.leSHTaxExmptCode.IsReadOnly = readflag;
                this.leSHTaxPayReason1.IsReadOnly = readflag;
                this.leSHTaxPayReason2.IsReadOnly = readflag;
                this.leSHTaxPayReason3.IsReadOnly = readflag;
                this.leSHTaxPayReason4.IsReadOnly = readflag;
                this.chkSHUSResident.IsReadOnly = readflag;
                this.chkSHPerResident.IsReadOnly = readflag;
                this.chkSHUSCitizen.IsReadOnly = readflag;
                this.txtSHGIINno.IsReadOnly = readflag;
                this.cbcSHFatcaCategory.IsReadOnly = readflag;
                this.dtcrsdeclarationSH.IsReadOnly = readflag;

                // Third Holder 
                this.cbcTHAddressType.IsReadOnly = readflag;
                this.cbcTHCorpService.IsReadOnly = readflag;
                this.cbcTHDataSource.IsReadOnly = readflag;
                this.cbcTHFIIFlag.IsReadOnly = readflag;
                this.cbcTHListedExch.IsReadOnly = readflag;
                this.cbcTHNatureBusiness.IsReadOnly = readflag;
                this.cbcTHTaxResi1.IsReadOnly = readflag;
                this.cbcTHTaxResi2.IsReadOnly = readflag;
                this.cbcTHTaxResi3.IsReadOnly = readflag;
                this.cbcTHTaxResi4.IsReadOnly = readflag;
                this.txtTHPlaceofBirth.IsReadOnly = readflag;
                this.leTHIDProof1.IsReadOnly = readflag;
                this.leTHIDProof2.IsReadOnly = readflag;
                this.leTHIDProof3.IsReadOnly = readflag;
                this.leTHIDProof4.IsReadOnly = readflag;
                this.leTHSourceWealth.IsReadOnly = readflag;
                this.leTHTaxExmptCode.IsReadOnly = readflag;
                this.leTHTaxPayReason1.IsReadOnly = readflag;
                this.leTHTaxPayReason2.IsReadOnly = readflag;
                this.leTHTaxPayReason3.IsReadOnly = readflag;
                this.leTHTaxPayReason4.IsReadOnly = readflag;
                this.chkTHUSResident.IsReadOnly = readflag;
                this.chkTHPerResident.IsReadOnly = readflag;
                this.chkTHUSCitizen.IsReadOnly = readflag;
                this.txtTHGIINno.IsReadOnly = readflag;
                this.cbcTHFatcaCategory.IsReadOnly = readflag;
                this.dtcrsdeclarationTH.IsReadOnly = readflag;

                // Client
                this.cboClientCat.IsReadOnly = readflag;
                this.cbcAccountType.IsReadOnly = readflag;
                this.cbcAccountTypeFlag.IsReadOnly = readflag;
                this.cbcAddressType.IsReadOnly = readflag;
                this.cbcCorAddressType.IsReadOnly = readflag;
                this.cbcFatherSpouse.IsReadOnly = readflag;
                this.cbcIdentificationType.IsReadOnly = readflag;
                this.cbcPerAddressType.IsReadOnly = readflag;
                this.cbcPreFix.IsReadOnly = readflag;
                this.leAccountHolderType.IsReadOnly = readflag;
                this.leCountryIncorp.IsReadOnly = readflag;
                this.leCountryResidence.IsReadOnly = readflag;
                this.txtIdentificationNumber.IsReadOnly = readflag;
                this.txtKycVerificationBranch.IsReadOnly = readflag;
                this.txtKycVerificationEmpCode.IsReadOnly = readflag;
                this.dtdeclaration.IsReadOnly = readflag;
                this.txtDeclarationPlace.IsReadOnly = readflag;
                this.txtMothersMaidenName.IsReadOnly = readflag;
                this.leTinIssuingCountry.IsReadOnly = readflag;
                // Risk, FATCA status and the non-individual FII, entity, ISIC and
                // registration-country controls, with the GIIN and the W-8BEN and US-owner check
                // boxes, all take the flag.
                this.cbcRiskCategory.IsReadOnly = readflag;
                this.cbcFatcaStatus.IsReadOnly = readflag;
                this.cbcNonIndFIIFlag.IsReadOnly = readflag;
                this.cbcNonIndFIICategory.IsReadOnly = readflag;
                this.cbcNonIndEntityType.IsReadOnly = readflag;
                this.cbcNonIndEntCategory.IsReadOnly = readflag;
                this.cbcNonIndISICLocalCode.IsReadOnly = readflag;
                this.cbcNonIndISICGlobalCode.IsReadOnly = readflag;
                this.cbcCoutryofRegistration.IsReadOnly = readflag;
                this.txtNonIndGIINNo.IsReadOnly = readflag;
                this.chkSubUSOwner.IsReadOnly = readflag;
                this.chkW8BEN.IsReadOnly = readflag;
                // The FH-suffixed KYC controls repeat the client block for one holder set:
                // residential status, occupation, account type, documents submitted, prefix,
                // parent names, in-person verification person, organisation, designation and date,
                // declaration, verification branch, address proofs, address types and Aadhaar.
                this.leResiStatusFH.IsReadOnly = readflag;
                this.leOccupationFH.IsReadOnly = readflag;
                this.cbcAccountTypeFH.IsReadOnly = readflag; 
                this.leDocSubmissionFH.IsReadOnly = readflag; 
                this.cbcFatherSpouse.IsReadOnly = readflag; 
                this.cbcPreFixFH.IsReadOnly = readflag; 
                this.txtfathernameFH.IsReadOnly = readflag;
                this.txtMothersMaidenNameFH.IsReadOnly = readflag;
                this.txtpersonivpFH.IsReadOnly = readflag;
                this.txtivporgnameFH.IsReadOnly = readflag;
                this.txtivppersondesigFH.IsReadOnly = readflag;
                this.dtIPVDateFH.IsReadOnly = readflag;
                this.dtdeclarationFH.IsReadOnly = readflag;
                this.txtDeclarationPlaceFH.IsReadOnly = readflag;
                this.txtKycVerificationBranchFH.IsReadOnly = readflag;
                this.txtKycVerificationEmpCodeFH.IsReadOnly = readflag;
                this.leCorrAddressProofFH.IsReadOnly = readflag;
                this.leAddressProofFH.IsReadOnly = readflag;
                this.cbcPerAddressTypeFH.IsReadOnly = readflag;
                this.cbcCorAddressTypeFH.IsReadOnly = readflag;
                this.txtUidAadharFH.IsReadOnly = readflag;

                // The SH-suffixed set below is the same list with SH names. A control added to the
                // FH set normally needs its SH line here as well.
                this.leResiStatusSH.IsReadOnly = readflag;
                this.leOccupationSH.IsReadOnly = readflag;
                this.cbcAccountTypeSH.IsReadOnly = readflag;
                this.leDocSubmissionSH.IsReadOnly = readflag;
                this.cbcFatherSpouse.IsReadOnly = readflag;
                this.cbcPreFixSH.IsReadOnly = readflag;
                this.txtfathernameSH.IsReadOnly = readflag;
                this.txtMothersMaidenNameSH.IsReadOnly = readflag;
                this.txtpersonivpSH.IsReadOnly = readflag;
                this.txtivporgnameSH.IsReadOnly = readflag;
                this.txtivppersondesigSH.IsReadOnly = readflag;
                this.dtIPVDateSH.IsReadOnly = readflag;
                this.dtdeclarationSH.IsReadOnly = readflag;
                this.txtDeclarationPlaceSH.IsReadOnly = readflag;
                this.txtKycVerificationBranchSH.IsReadOnly = readflag;
                this.txtKycVerificationEmpCodeSH.IsReadOnly = readflag;
                this.leCorrAddressProofSH.IsReadOnly = readflag;
                this.leAddressProofSH.IsReadOnly = readflag;
                this.cbcPerAddressTypeSH.IsReadOnly = readflag;
                this.cbcCorAddressTypeSH.IsReadOnly = readflag;
                this.txtUidAadharSH.IsReadOnly = readflag;
            }
            catch (Exception exp)
            {
                // The log receives the exception message, the stack trace and this method's name
                // through reflection. Execution then falls out of the method normally, so the
                // caller continues with the form possibly only partly switched.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
       
       
        #endregion

    }
}
