/*
 * Collects every value entered on this control, together with values held by the
 * FatcaDetailsContext, FatcaDetailsIContext, SHFatcaDetailsContext, THFatcaDetailsContext,
 * CentralKycDetailContext and NonIndFatcaDetailsContext objects and a few class fields, into one
 * CliUccDetailsParam. Assign reads each source into a local and converts as it goes. A blank date
 * picker becomes new DateTime(), a boolean or check box becomes "Y" or "N", and a combo selection
 * is cast to its item type so that one code can be read from it. The parameter object is built
 * only after all of these reads have run. If any step throws, MessageHelper shows the message,
 * IsLoading is cleared and the method returns null instead of an object.
 */
using AppControls;
using FenraTo.Master.ClientMaster.SplitDetailsModification;
using Model;
using System;
using System.Windows;
using DevExpress.Xpf.Editors;
using System.Windows.Controls;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>
    /// Interaction logic for cliUccDetails.xaml
    /// </summary>
    public partial class cliUccDetails : BaseControl, IBaseControl
    {
        #region "Common"

        /// <summary>
        /// Returns a populated CliUccDetailsParam, or null when any read or conversion throws, so a
        /// caller must test the result before using it. The method only reads: no control, context
        /// object or field is changed, apart from IsLoading on the failure path. The result is a
        /// snapshot of the controls and context objects at the moment of the call, so it must run
        /// only after they hold the values that are to be sent.
        /// </summary>
        CliUccDetailsParam Assign()
        {
            // The whole body is one try block. An invalid cast of a combo selection, a value
            // Convert.ToDateTime cannot turn into a date, or a Substring on an empty state string
            // all end in the catch below instead of reaching the caller.
            try
            {
                // Plain text boxes are copied exactly as they stand, with no trimming, case change
                // or validation. A blank box passes on whatever its Text holds when empty.
                var icclientname = txtclname.Text;
                var icclientcode = txtcode.Text;
                var iccterminal = txtterminal.Text;
                var icpancardno = txtpanno.Text;
                // This combo contributes its displayed Text, not a code from a selected item
                // object, so the caption the user sees is what gets sent. Changing how the combo
                // displays its items changes the stored value.
                var icucccategory = cboClientCat.Text;
                var icpassportno = txtpassportno.Text;
                var icpassportplace = txtpassportplace.Text;
                // Blank-date rule for the date pickers below. When the picker's Text is empty the
                // field gets new DateTime(), which is DateTime.MinValue (1 January 0001, 00:00).
                // Otherwise it gets the picker's DateTime. Example: an empty passport date sends
                // 0001-01-01, while a picker showing 15 March 2020 sends that DateTime value. The
                // test is on Text, so any picker that shows something contributes its DateTime.
                var icpassportdt = dttxtpassport.Text == string.Empty ? new DateTime() : dttxtpassport.DateTime;
                // The issue and expiry dates are read independently, each with its own blank test.
                // One can be blank while the other is filled, and nothing here compares the two.
                var icpassportexpdt = dttxtxp.Text == string.Empty ? new DateTime() : dttxtxp.DateTime;
                // The voter, registration, licence and ration groups that follow use the same
                // layout as the passport group: a number or id from a text box, a place from a
                // text box, and one or two dates under the blank-date rule.
                var icvoterid = txtvoterid.Text;
                var icvoterplace = txtvoter.Text;
                var icvoterdt = dttxtvoter.Text == string.Empty ? new DateTime() : dttxtvoter.DateTime;
                var icregno = txtregno.Text;
                var icregplace = txtregplace.Text;
                var icregdt = dttxtreg.Text == string.Empty ? new DateTime() : dttxtreg.DateTime;
                // The registration authority is the one extra text field in its group. It has no
                // paired date.
                var icregauth = txtregauth.Text;
                var iclicenseno = txtdrvno.Text;
                var iclicenseplace = txtdrivingplace.Text;
                var iclicensedt = dttxtdrv.Text == string.Empty ? new DateTime() : dttxtdrv.DateTime;
                var iclicenseexpdt = dttxtdrvxp.Text == string.Empty ? new DateTime() : dttxtdrvxp.DateTime;
                var icrationcardno = txtrationno.Text;
                var icrationplace = txtration.Text;
                var icrationdt = dttxtration.Text == string.Empty ? new DateTime() : dttxtration.DateTime;
                // The first, middle and last names are passed as three separate values. No
                // combined name is built from them here, and icclientname comes from its own text
                // box above.
                var icfname = txtfname.Text;
                var icmname = txtmname.Text;
                var iclname = txtlname.Text;
                var icuccclientname = txtuccname.Text;
                var icucccontactperson = txtuccperson.Text;
                // The agreement date and the date of birth follow the blank-date rule, so an empty
                // date of birth is sent as DateTime.MinValue, not left out.
                var icuccdtagreement = dttxtuccagree.Text == string.Empty ? new DateTime() : dttxtuccagree.DateTime;
                var icuccdtdob = dttxtuccdob.Text == string.Empty ? new DateTime() : dttxtuccdob.DateTime;
                // Each document group from lease to society bill has the same shape: a number or
                // provider text, a second text (place, bill number or name), and a date under the
                // blank-date rule. A blank group therefore sends empty texts plus
                // DateTime.MinValue.
                var icleaseno = txtLease.Text;
                var icleaseplace = txtleaseplace.Text;
                var icleasedate = dttxtlease.Text == string.Empty ? new DateTime() : dttxtlease.DateTime;
                var icresiagreement = txtresi.Text;
                var icresiagplace = txtresiplace.Text;
                var icresiagdt = dttxtresi.Text == string.Empty ? new DateTime() : dttxtresi.DateTime;
                var icgasprovider = txtgasprovider.Text;
                var icgasbill = txtgasbill.Text;
                var icgasbilldt = dttxtgasbill.Text == string.Empty ? new DateTime() : dttxtgasbill.DateTime;
                var icinscname = txtinsurance.Text;
                var icinspolicy = txtinspolicy.Text;
                var icinspolicydt = dttxtinsdate.Text == string.Empty ? new DateTime() : dttxtinsdate.DateTime;
                var ictelprovider = txttelprovider.Text;
                var ictelbill = txttelbill.Text;
                var ictelbilldt = dttxttel.Text == string.Empty ? new DateTime() : dttxttel.DateTime;
                var icelecprovider = txtelecprovider.Text;
                var icelecbill = txtelecbill.Text;
                var icelecbilldt = dttxtelec.Text == string.Empty ? new DateTime() : dttxtelec.DateTime;
                var icsocbillmaint = txtSociety.Text;
                var icsocname = txtsocietyname.Text;
                var icsocbilldt = dttxtscobill.Text == string.Empty ? new DateTime() : dttxtscobill.DateTime;
                // The entity code and application number are taken as typed. The business and
                // application dates below use the blank-date rule.
                var icEntitycode = txtEntity.Text;
                var icApplicationnumber = txtpAppNo.Text;
                var icBusinessdate = dtpbusinessdt.Text == string.Empty ? new DateTime() : dtpbusinessdt.DateTime;
                var icApplicationdate = dtpAppDate.Text == string.Empty ? new DateTime() : dtpAppDate.DateTime;
                // The PAN-copy, exempted and exempt-category combos contribute their displayed
                // Text, like the client category combo, not a code from a selected item.
                var icPancopyenclosed = cbopPanCopyAttch.Text;
                // This value comes from the class field _loIdProofCode, not from a control, so it
                // carries whatever was last stored in that field when Assign runs.
                var icPanExemptidProof = _loIdProofCode;
                var icPanexempted = cbopPanExempted.Text;
                var icPanexemptcode = cbopPanExemptCategory.Text;
                // Pattern for the lookup combos. If SelectedItemValue is null the code is
                // string.Empty. Otherwise the value is cast to the combo's item type and one code
                // property is read. The explicit cast requires the combo to hold that type; any
                // other type throws InvalidCastException and the catch makes Assign return null.
                // Example: with no company status selected icCompanycode is ""; with a
                // getCompanyOthers item selected it is that item's CCOMPANYCODE.
                var icCompanycode = cbopCompanyStatus.SelectedItemValue != null ? (((getCompanyOthers)cbopCompanyStatus.SelectedItemValue).CCOMPANYCODE) : string.Empty;
                // A null Text is turned into string.Empty, so this field is never sent as null.
                // The plain text boxes above have no such guard.
                var icCompanyothers = (txtpComOtherDetail.Text != null) ? txtpComOtherDetail.Text : string.Empty;
                var icNationalitycode = cbopNationality.SelectedItemValue != null ? (((getNationality)cbopNationality.SelectedItemValue).CNATIONALITYCODE) : string.Empty;
                // The other-nationality combo holds CountryLookupSC items, so its code comes from
                // CCOUNTRYCODE. The main nationality reads getNationality.CNATIONALITYCODE.
                var icOthercountrycode = cbopOtherNationality.SelectedItemValue != null ? (((CountryLookupSC)cbopOtherNationality.SelectedItemValue).CCOUNTRYCODE) : string.Empty;
                var icResidentstatuscode = cbopResiStatus.SelectedItemValue != null ? (((getResiStatus)cbopResiStatus.SelectedItemValue).CRESISTATUS) : string.Empty;
                // The residence status and the NRI proof each read their own item type and
                // property, CRESISTATUS and CNRIPROOF. Both fall back to string.Empty when nothing
                // is selected.
                var icNRIproofcode = cbopResiProof.SelectedItemValue != null ? (((getNriIDProof)cbopResiProof.SelectedItemValue).CNRIPROOF) : string.Empty;
                // Both address-proof combos hold getAddProof items and read CMAINADDPROOFID, the
                // correspondence combo at the next group included. Each proof is paired with its
                // own date picker and reference text box.
                var icAddressproof = cbomainaddproof.SelectedItemValue != null ? (((getAddProof)cbomainaddproof.SelectedItemValue).CMAINADDPROOFID) : string.Empty;
                var icAddressproofdate = dtpmainaddproofdt.Text == string.Empty ? new DateTime() : dtpmainaddproofdt.DateTime;
                var icAddressproofrefcode = txtmainaddproofid.Text;
                var icCorrAddressproof = cboCorraddproof.SelectedItemValue != null ? (((getAddProof)cboCorraddproof.SelectedItemValue).CMAINADDPROOFID) : string.Empty;
                var icCorrAddressproofdate = dtpcorraddproofdt.Text == string.Empty ? new DateTime() : dtpcorraddproofdt.DateTime;
                var icCorrAddressproofrefcode = txtcorraddproofid.Text;
                var icFatherhusbandname = txtFatherName.Text;
                // The bank statement date has only a date picker and no paired text field.
                var icBankstatementdate = dtpbankDate.Text == string.Empty ? new DateTime() : dtpbankDate.DateTime;
                // The document-submitted combo and the service-required combo both hold
                // Model.tblld items but read different properties: Str2 here and Str3 further
                // down. Using the wrong property would send a different stored value.
                var icDocsubmissioncode = cbopDocumentSubmitted.SelectedItemValue != null ? (((Model.tblld)cbopDocumentSubmitted.SelectedItemValue).Str2) : string.Empty;
                // The occupation code comes from the class field _loOccupationCode, not from a
                // control, so it reflects the last value stored in that field.
                var icOccupationcode = _loOccupationCode;
                // An empty other-occupation box is replaced by a single space, not string.Empty.
                // Example: "" is sent as " ", and "Trader" is sent as "Trader".
                var icOtheroccupation = txtpOccuOther.Text == string.Empty ? " " : txtpOccuOther.Text;
                var icPlaceofincorporation = txtincorplace.Text;
                var icAnyotherinformation = txtanyother.Text;
                // The AML category and the corporate CIN flag are displayed Texts of their combos.
                // The CIN itself is free text.
                var icAmlcategory = cboamlcategory.Text;
                var icUCCservicerequired = cbouccrequired.SelectedItemValue != null ? (((Model.tblld)cbouccrequired.SelectedItemValue).Str3) : string.Empty;
                var icCorporatehascinflag = cbocorflag.Text;
                var icCorporatecin = txtcorcin.Text;
                // The name and designation of the person doing IPV are copied as typed. The
                // organisation name for IPV is read further down from txtorgname.
                var icNameofpersondoingipv = txtPersonIPV.Text;
                var icDesignofpersondoingipv = txtDesigIpv.Text;
                // The master PAN code and the name as per PAN are plain text-box reads with no
                // cross-check against icpancardno.
                var icMasterPancode = txtpanclientcode.Text;
                var icnameasperpan = txtnameasperpan.Text;
                // Reads SelectedItem, not SelectedItemValue, and casts it with as to
                // getKraPanRelationSC. With nothing selected the relationship is a single space,
                // like the occupation fallback, rather than the string.Empty used by the other
                // combos.
                var icMasterpanrelationship = lePanRelation.SelectedItem != null ? (lePanRelation.SelectedItem as getKraPanRelationSC).Nrelationshipcode : " ";
                // The IPV document code and date are not read from any input. The code is always
                // string.Empty and the date is always DateTime.MinValue.
                var icdocipvcode = string.Empty;
                var icdocipvdate = new DateTime();
                // The user action is the first character of CurrCRUDState's string form. For an
                // enum state this is the first letter of the member name, so a state named Edit
                // gives "E". An empty string form makes Substring throw, and the catch then
                // returns null.
                var icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1);
                // The marital status is free text from a text box, not a coded selection.
                var icMaritalstatus = txtMarital.Text;

                // From here on, values are copied from context objects rather than controls, so
                // they reflect whatever those objects hold when Assign runs. Apart from the
                // pincode and the boolean and date conversions, they pass through without change.
                var rdcDataSource = FatcaDetailsContext.cDatasource;
                var rdcexchangeListed = FatcaDetailsContext.cListedExchCode;
                var rdcFatcaCategory = FatcaDetailsContext.cFatcaCatCode;
                var rdcAddressTypeCode = FatcaDetailsContext.AddressTypeCode;
                // The country and place of birth are read from FatcaDetailsContext. The SH and TH
                // blocks further down supply a place of birth but no country of birth.
                var rdcCountryBirth = FatcaDetailsContext.cCountryofbirth;
                var rdcPlaceofBirth = FatcaDetailsContext.cPlaceofbirth;
                // The IDtypeNCode values go to icIdTypeN, while cIDtypeN further down go to
                // icPayIDNoN. The names are close, so check the pairing when adding or moving a
                // field.
                var rdcIdType1 = FatcaDetailsContext.IDtype1Code;
                var rdcIdType2 = FatcaDetailsContext.IDtype2Code;
                var rdcIdType3 = FatcaDetailsContext.IDtype3Code;
                var rdcIdType4 = FatcaDetailsContext.IDtype4Code;
                var rdcTaxResi1 = FatcaDetailsContext.cTaxresidence1;
                var rdcTaxResi2 = FatcaDetailsContext.cTaxresidence2;
                var rdcTaxResi3 = FatcaDetailsContext.cTaxresidence3;
                var rdcTaxResi4 = FatcaDetailsContext.cTaxresidence4;
                // The source of wealth, corporate service, tax exemption, flag, GIIN and
                // nature-of-business codes are single values. Each maps to one icXxx property with
                // a matching name.
                var rdcSourceWealth = FatcaDetailsContext.SourceofwealthCode;
                var rdcCorpService = FatcaDetailsContext.CorpServicesCode;
                var rdcTaxExempCode = FatcaDetailsContext.cTaxexemptcode;
                var rdcGIIFLAG = FatcaDetailsContext.cFFIFEflag;
                var rdcGIINo = FatcaDetailsContext.GIINCodeCode;
                var rdcNatureBusines = FatcaDetailsContext.NatureBusinessCode;
                var rdcPayIDNo1 = FatcaDetailsContext.cIDtype1;
                var rdcPayIDNo2 = FatcaDetailsContext.cIDtype2;
                var rdcPayIDNo3 = FatcaDetailsContext.cIDtype3;
                var rdcPayIDNo4 = FatcaDetailsContext.cIDtype4;

                // The foreign address fields are copied without change and assigned under the same
                // names. Only the pincode is converted.
                var ForeignAdd1 = FatcaDetailsContext.ForeignAdd1;
                var ForeignAdd2 = FatcaDetailsContext.ForeignAdd2;
                var ForeignAdd3 = FatcaDetailsContext.ForeignAdd3;
                var ForeignCity = FatcaDetailsContext.ForeignCity;
                var ForeignState = FatcaDetailsContext.ForeignState;
                // Convert.ToString turns the pincode into text whatever its stored type. For
                // example, a numeric 560001 becomes "560001", so the parameter always receives its
                // string form.
                var ForeignPincode = Convert.ToString(FatcaDetailsContext.ForeignPincode);
                var ForeignCountry = FatcaDetailsContext.ForeignCountry;
                var ForeignTelphone = FatcaDetailsContext.ForeignTelphone;
                var ForeignFaxno = FatcaDetailsContext.ForeignFaxno;
                var ForeignMobileno = FatcaDetailsContext.ForeignMobileno;

                // FatcaDetailsIContext is a separate object from FatcaDetailsContext. For the fh
                // suffix only the country code and city of birth are read, while the se, th and
                // gur groups each also read a nationality description, a nationality code and a
                // country of birth.
                var cCountryCodefh = FatcaDetailsIContext.cCountryCodefh;
                var cCityofbirthfh = FatcaDetailsIContext.cCityofbirthfh;

                var Cnationalitydescse = FatcaDetailsIContext.Cnationalitydescse;
                var Cnationalitycodese = FatcaDetailsIContext.Cnationalitycodese;
                var cCountryofbirthse = FatcaDetailsIContext.cCountryofbirthse;
                var cCountryCodese = FatcaDetailsIContext.cCountryCodese;
                var cCityofbirthse = FatcaDetailsIContext.cCityofbirthse;

                var Cnationalitydescth = FatcaDetailsIContext.Cnationalitydescth;
                var Cnationalitycodeth = FatcaDetailsIContext.Cnationalitycodeth;
                var cCountryofbirthth = FatcaDetailsIContext.cCountryofbirthth;
                var cCountryCodeth = FatcaDetailsIContext.cCountryCodeth;
                var cCityofbirthth = FatcaDetailsIContext.cCityofbirthth;

                var Cnationalitydescgur = FatcaDetailsIContext.Cnationalitydescgur;
                var Cnationalitycodegur = FatcaDetailsIContext.Cnationalitycodegur;
                var cCountryofbirthgur = FatcaDetailsIContext.cCountryofbirthgur;
                var cCountryCodegur = FatcaDetailsIContext.cCountryCodegur;
                var cCityofbirthgur = FatcaDetailsIContext.cCityofbirthgur;

                // Boolean flags become strings: true gives "Y" and false gives "N". The SH and TH
                // sets below use the same mapping.
                var InUSResident = FatcaDetailsIContext.InUSResident ? "Y" : "N";
                var InPerResident = FatcaDetailsIContext.InPerResident ? "Y" : "N";
                var InUSCitizen = FatcaDetailsIContext.InUSCitizen ? "Y" : "N";
                // The four tax-pay reasons and their four descriptions are copied in parallel.
                // Slot N of the reasons pairs with slot N of the descriptions.
                var TaxPayReason1 = FatcaDetailsIContext.TaxPayReason1;
                var TaxPayReason2 = FatcaDetailsIContext.TaxPayReason2;
                var TaxPayReason3 = FatcaDetailsIContext.TaxPayReason3;
                var TaxPayReason4 = FatcaDetailsIContext.TaxPayReason4;
                var TaxPayReason1Desc = FatcaDetailsIContext.TaxPayReason1Desc;
                var TaxPayReason2Desc = FatcaDetailsIContext.TaxPayReason2Desc;
                var TaxPayReason3Desc = FatcaDetailsIContext.TaxPayReason3Desc;
                var TaxPayReason4Desc = FatcaDetailsIContext.TaxPayReason4Desc;
                // Convert.ToDateTime has no blank test like the pickers above. A null value yields
                // DateTime.MinValue, the same as an empty picker, but an empty or unparseable
                // string throws FormatException, and the catch then makes Assign return null.
                var dtcrsdeclaration = Convert.ToDateTime(FatcaDetailsIContext.dtcrsdeclaration);            

                // SHFatcaDetailsContext mirrors the base set with an SH prefix, but some source
                // names differ. The GIIN number is cSHGIINno rather than GIINCodeCode, and the pay
                // id numbers are cSHTaxpayidnumberN rather than cIDtypeN.
                var rdcSHDataSource = SHFatcaDetailsContext.cSHDatasource;
                var rdcSHAddressTypeCode = SHFatcaDetailsContext.SHAddressTypeCode;
                var rdcSHPlaceofBirth = SHFatcaDetailsContext.cSHPlaceofbirth;
                var rdcSHexchangeListed = SHFatcaDetailsContext.cSHListedExchCode;
                var rdcSHFatcaCategory = SHFatcaDetailsContext.cSHFatcaCatCode;
                var rdcSHIdType1 = SHFatcaDetailsContext.SHIDtype1Code;
                var rdcSHIdType2 = SHFatcaDetailsContext.SHIDtype2Code;
                var rdcSHIdType3 = SHFatcaDetailsContext.SHIDtype3Code;
                var rdcSHIdType4 = SHFatcaDetailsContext.SHIDtype4Code;
                var rdcSHTaxResi1 = SHFatcaDetailsContext.cSHTaxresidence1;
                var rdcSHTaxResi2 = SHFatcaDetailsContext.cSHTaxresidence2;
                var rdcSHTaxResi3 = SHFatcaDetailsContext.cSHTaxresidence3;
                var rdcSHTaxResi4 = SHFatcaDetailsContext.cSHTaxresidence4;
                var rdcSHSourceWealth = SHFatcaDetailsContext.SHSourceofwealthCode;
                var rdcSHCorpService = SHFatcaDetailsContext.SHCorpServicesCode;
                var rdcSHTaxExempCode = SHFatcaDetailsContext.cSHTaxexemptcode;
                var rdcSHGIIFLAG = SHFatcaDetailsContext.cSHFFIFEflag;
                var rdcSHGIINo = SHFatcaDetailsContext.cSHGIINno;
                // In this local the SH suffix is at the end (rdcNatureBusinesSH). It is assigned
                // to icSHNatureBusines in the initializer.
                var rdcNatureBusinesSH = SHFatcaDetailsContext.cSHNatureofbusiness;
                var rdcSHPayIDNo1 = SHFatcaDetailsContext.cSHTaxpayidnumber1;
                var rdcSHPayIDNo2 = SHFatcaDetailsContext.cSHTaxpayidnumber2;
                var rdcSHPayIDNo3 = SHFatcaDetailsContext.cSHTaxpayidnumber3;
                var rdcSHPayIDNo4 = SHFatcaDetailsContext.cSHTaxpayidnumber4;

                // The SH flags get the same true-to-"Y", false-to-"N" mapping as the base flags
                // above.
                var InSHUSResident = SHFatcaDetailsContext.InSHUSResident ? "Y" : "N";
                var InSHPerResident = SHFatcaDetailsContext.InSHPerResident ? "Y" : "N";
                var InSHUSCitizen = SHFatcaDetailsContext.InSHUSCitizen ? "Y" : "N";
                // The locals are named TaxPayReasonSHN but the parameter properties are
                // TaxPayReasonNSH, with the digit before the suffix. Keep the digits aligned when
                // editing.
                var TaxPayReasonSH1 = SHFatcaDetailsContext.TaxPayReasonSH1;
                var TaxPayReasonSH2 = SHFatcaDetailsContext.TaxPayReasonSH2;
                var TaxPayReasonSH3 = SHFatcaDetailsContext.TaxPayReasonSH3;
                var TaxPayReasonSH4 = SHFatcaDetailsContext.TaxPayReasonSH4;
                var TaxPayReasonSH1Desc = SHFatcaDetailsContext.TaxPayReasonSH1Desc;
                var TaxPayReasonSH2Desc = SHFatcaDetailsContext.TaxPayReasonSH2Desc;
                var TaxPayReasonSH3Desc = SHFatcaDetailsContext.TaxPayReasonSH3Desc;
                var TaxPayReasonSH4Desc = SHFatcaDetailsContext.TaxPayReasonSH4Desc;
                // The SH declaration date follows the same Convert.ToDateTime rules as the base
                // one: null gives MinValue, and an unparseable string throws.
                var dtSHcrsdeclaration = Convert.ToDateTime(SHFatcaDetailsContext.dtcrsdeclarationSH);

                // The THFatcaDetailsContext reads mirror the SH block field for field, with TH in
                // place of SH. This includes the cTHGIINno and cTHTaxpayidnumberN names and the
                // swapped digit order in TaxPayReasonNTH.
                var rdcTHDataSource = THFatcaDetailsContext.cTHDatasource;
                var rdcTHAddressTypeCode = THFatcaDetailsContext.THAddressTypeCode;
                var rdcTHPlaceofBirth = THFatcaDetailsContext.cTHPlaceofbirth;
                var rdcTHexchangeListed = THFatcaDetailsContext.cTHListedExchCode;
                var rdcTHFatcaCategory = THFatcaDetailsContext.cTHFatcaCatCode;
                var rdcTHIdType1 = THFatcaDetailsContext.THIDtype1Code;
                var rdcTHIdType2 = THFatcaDetailsContext.THIDtype2Code;
                var rdcTHIdType3 = THFatcaDetailsContext.THIDtype3Code;
                var rdcTHIdType4 = THFatcaDetailsContext.THIDtype4Code;
                var rdcTHTaxResi1 = THFatcaDetailsContext.cTHTaxresidence1;
                var rdcTHTaxResi2 = THFatcaDetailsContext.cTHTaxresidence2;
                var rdcTHTaxResi3 = THFatcaDetailsContext.cTHTaxresidence3;
                var rdcTHTaxResi4 = THFatcaDetailsContext.cTHTaxresidence4;
                var rdcTHSourceWealth = THFatcaDetailsContext.THSourceofwealthCode;
                var rdcTHCorpService = THFatcaDetailsContext.THCorpServicesCode;
                var rdcTHTaxExempCode = THFatcaDetailsContext.cTHTaxexemptcode;
                var rdcTHGIIFLAG = THFatcaDetailsContext.cTHFFIFEflag;
                var rdcTHGIINo = THFatcaDetailsContext.cTHGIINno;
                var rdcNatureBusinesTH = THFatcaDetailsContext.cTHNatureofbusiness;
                var rdcTHPayIDNo1 = THFatcaDetailsContext.cTHTaxpayidnumber1;
                var rdcTHPayIDNo2 = THFatcaDetailsContext.cTHTaxpayidnumber2;
                var rdcTHPayIDNo3 = THFatcaDetailsContext.cTHTaxpayidnumber3;
                var rdcTHPayIDNo4 = THFatcaDetailsContext.cTHTaxpayidnumber4;

                // The TH flags use the same "Y"/"N" mapping.
                var InTHUSResident = THFatcaDetailsContext.InTHUSResident ? "Y" : "N";
                var InTHPerResident = THFatcaDetailsContext.InTHPerResident ? "Y" : "N";
                var InTHUSCitizen = THFatcaDetailsContext.InTHUSCitizen ? "Y" : "N";
                var TaxPayReasonTH1 = THFatcaDetailsContext.TaxPayReasonTH1;
                var TaxPayReasonTH2 = THFatcaDetailsContext.TaxPayReasonTH2;
                var TaxPayReasonTH3 = THFatcaDetailsContext.TaxPayReasonTH3;
                var TaxPayReasonTH4 = THFatcaDetailsContext.TaxPayReasonTH4;
                var TaxPayReasonTH1Desc = THFatcaDetailsContext.TaxPayReasonTH1Desc;
                var TaxPayReasonTH2Desc = THFatcaDetailsContext.TaxPayReasonTH2Desc;
                var TaxPayReasonTH3Desc = THFatcaDetailsContext.TaxPayReasonTH3Desc;
                var TaxPayReasonTH4Desc = THFatcaDetailsContext.TaxPayReasonTH4Desc;
                // The TH declaration date has the same conversion rules as the SH and base dates.
                var dtTHcrsdeclaration = Convert.ToDateTime(THFatcaDetailsContext.dtcrsdeclarationTH);

                // Central KYC values come from CentralKycDetailContext. The father/spouse code and
                // the prefix, however, come from the class fields _loFatherSpouseCode and
                // _loPrefixCode, not from that context.
                var CActHolderTypeFlagCode = CentralKycDetailContext.CActHolderTypeFlagCode;
                var CAccountTypeCode = CentralKycDetailContext.CAccountTypeCode;
                var CActHolderTypeCode = CentralKycDetailContext.CActHolderTypeCode;
                var CFatherSpouseCode = _loFatherSpouseCode;
                var CPrefix = _loPrefixCode;
                var cCountryofIncorpCode = CentralKycDetailContext.cCountryofIncorpCode;
                var cCountryofResiCode = CentralKycDetailContext.cCountryofResiCode;
                // The identification type code and identification number are separate properties
                // and are copied as a pair.
                var cIdentificationTypeCode = CentralKycDetailContext.cIdentificationTypeCode;
                var cIdentificationNumber = CentralKycDetailContext.cIdentificationNumber;
                var cTinIssuingCountryCode = CentralKycDetailContext.cTinIssuingCountryCode;
                var cPerAddressTypeCode = CentralKycDetailContext.cPerAddressTypeCode;
                var cCorAddressTypeCode = CentralKycDetailContext.cCorAddressTypeCode;
                var cRiskCategoryCode = CentralKycDetailContext.cRiskCategoryCode;
                var cKycVerificationBranch = CentralKycDetailContext.cKycVerificationBranch;
                var cKycVerificationEmpCode = CentralKycDetailContext.cKycVerificationEmpCode;
                // The declaration date is converted with the same rules as the other declaration
                // dates: null becomes DateTime.MinValue, and an unconvertible value throws.
                var dtdeclaration = Convert.ToDateTime(CentralKycDetailContext.dtdeclaration);
                var cDeclarationPlace = CentralKycDetailContext.cDeclarationPlace;
                var cMothersMaidenName = CentralKycDetailContext.cMothersMaidenName;
                

                // NonIndFatcaDetailsContext supplies the registration country, FATCA status and
                // entity fields. cCoutryofRegistration is used with the spelling the property has.
                var cCoutryofRegistration = NonIndFatcaDetailsContext.cCoutryofRegistration;
                var cFatcaStatus = NonIndFatcaDetailsContext.cFatcaStatus;
                var cNonIndFFIflag = NonIndFatcaDetailsContext.cNonIndFFIflag;
                var cNonIndFIICategory = NonIndFatcaDetailsContext.cNonIndFIICategory;
                var cNonIndEntityType = NonIndFatcaDetailsContext.cNonIndEntityType;
                var cNonIndEntityCat = NonIndFatcaDetailsContext.cNonIndEntityCat;
                var cNonIndLocalISICCode = NonIndFatcaDetailsContext.cNonIndLocalISICCode;
                var cNonIndGlobalISICCode = NonIndFatcaDetailsContext.cNonIndGlobalISICCode;
                var cNonIndGIINNo = NonIndFatcaDetailsContext.cNonIndGIINNo;
                // IsChecked is a nullable bool. Comparing it with true maps both false and null to
                // "N", so only a ticked box gives "Y". The W8BEN box works the same way.
                var SubUSOwnerPassive = chkSubUSOwner.IsChecked == true ? "Y" : "N";
                var W8BenE = chkW8BEN.IsChecked == true ? "Y" : "N";
                // The IPV organisation name is a plain text-box read.
                var Orgpersonipv = txtorgname.Text;

               // The object is built in one initializer after all the locals above are computed.
               // icfirmnumber is taken from CurrentCompany.Firmnumber rather than from this
               // screen. The FH- and SH-suffixed Central KYC values near the end are read straight
               // from CentralKycDetailContext inside the initializer, and their dtIpvDate and
               // dtdeclaration conversions follow the same null and failure rules. A throw there
               // also ends in the catch.
               var CljUccDetailParam = new CliUccDetailsParam
               {
                   icfirmnumber = CurrentCompany.Firmnumber,
                   icclientname = icclientname,
                   icclientcode = icclientcode,
                   iccterminal = iccterminal,
                   icpancardno = icpancardno,
                   icucccategory = icucccategory,
                   icpassportno = icpassportno,
                   icpassportplace = icpassportplace,
                   icpassportdt = icpassportdt,
                   icpassportexpdt = icpassportexpdt,
                   icvoterid = icvoterid,
                   icvoterplace = icvoterplace,
                   icvoterdt = icvoterdt,
                   icregno = icregno,
                   icregplace = icregplace,
                   icregdt = icregdt,
                   icregauth = icregauth,
                   iclicenseno = iclicenseno,
                   iclicenseplace = iclicenseplace,
                   iclicensedt = iclicensedt,
                   iclicenseexpdt = iclicenseexpdt,
                   icrationcardno = icrationcardno,
                   icrationplace = icrationplace,
                   icrationdt = icrationdt,
                   icfname = icfname,
                   icmname = icmname,
                   iclname = iclname,
                   icuccclientname = icuccclientname,
                   icucccontactperson = icucccontactperson,
                   icuccdtagreement = icuccdtagreement,
                   icuccdtdob = icuccdtdob,
                   icleaseno = icleaseno,
                   icleaseplace = icleaseplace,
                   icleasedate = icleasedate,
                   icresiagreement = icresiagreement,
                   icresiagplace = icresiagplace,
                   icresiagdt = icresiagdt,
                   icgasprovider = icgasprovider,
                   icgasbill = icgasbill,
                   icgasbilldt = icgasbilldt,
                   icinscname = icinscname,
                   icinspolicy = icinspolicy,
                   icinspolicydt = icinspolicydt,
                   ictelprovider = ictelprovider,
                   ictelbill = ictelbill,
                   ictelbilldt = ictelbilldt,
                   icelecprovider = icelecprovider,
                   icelecbill = icelecbill,
                   icelecbilldt = icelecbilldt,
                   icsocbillmaint = icsocbillmaint,
                   icsocname = icsocname,
                   icsocbilldt = icsocbilldt,
                   icEntitycode = icEntitycode,
                   icApplicationnumber = icApplicationnumber,
                   icBusinessdate = icBusinessdate,
                   icApplicationdate = icApplicationdate,
                   icPancopyenclosed = icPancopyenclosed,
                   icPanExemptidProof = icPanExemptidProof,
                   icPanexempted = icPanexempted,
                   icPanexemptcode = icPanexemptcode,
                   icCompanycode = icCompanycode,
                   icCompanyothers = icCompanyothers,
                   icNationalitycode = icNationalitycode,
                   icOthercountrycode = icOthercountrycode,
                   icResidentstatuscode = icResidentstatuscode,
                   icNRIproofcode = icNRIproofcode,
                   icAddressproof = icAddressproof,
                   icAddressproofdate = icAddressproofdate,
                   icAddressproofrefcode = icAddressproofrefcode,
                   icCorrAddressproof = icCorrAddressproof,
                   icCorrAddressproofdate = icCorrAddressproofdate,
                   icCorrAddressproofrefcode = icCorrAddressproofrefcode,
                   icFatherhusbandname = icFatherhusbandname,
                   icBankstatementdate = icBankstatementdate,
                   icDocsubmissioncode = icDocsubmissioncode,
                   icOccupationcode = icOccupationcode,
                   icOtheroccupation = icOtheroccupation,
                   icPlaceofincorporation = icPlaceofincorporation,
                   icAnyotherinformation = icAnyotherinformation,
                   icAmlcategory = icAmlcategory,
                   icUCCservicerequired = icUCCservicerequired,
                   icCorporatehascinflag = icCorporatehascinflag,
                   icCorporatecin = icCorporatecin,
                   icNameofpersondoingipv = icNameofpersondoingipv,
                   icDesignofpersondoingipv = icDesignofpersondoingipv,
                   icMasterPancode = icMasterPancode,
                   icMasterpanrelationship = icMasterpanrelationship,
                   icdocipvcode = icdocipvcode,
                   icdocipvdate = icdocipvdate,
                   icMaritalstatus = icMaritalstatus,
                   icuseraction = icuseraction,
                   icnameasperpan = icnameasperpan,


                   icDataSource = rdcDataSource,
                   icExchList = rdcexchangeListed,
                   icFatcaCategory = rdcFatcaCategory,
                   icAddressTypeCode = rdcAddressTypeCode,
                   icCountryBirth = rdcCountryBirth,
                   icPlaceofBirth = rdcPlaceofBirth,
                   icIdType1 = rdcIdType1,
                   icIdType2 = rdcIdType2,
                   icIdType3 = rdcIdType3,
                   icIdType4 = rdcIdType4,
                   icTaxResi1 = rdcTaxResi1,
                   icTaxResi2 = rdcTaxResi2,
                   icTaxResi3 = rdcTaxResi3,
                   icTaxResi4 = rdcTaxResi4,
                   icSourceWealth = rdcSourceWealth,
                   icCorpService = rdcCorpService,
                   icTaxExempCode = rdcTaxExempCode,
                   icGIIFlag = rdcGIIFLAG,
                   icGIINo = rdcGIINo,
                   icNatureBusines = rdcNatureBusines,
                   icPayIDNo1 = rdcPayIDNo1,
                   icPayIDNo2 = rdcPayIDNo2,
                   icPayIDNo3 = rdcPayIDNo3,
                   icPayIDNo4 = rdcPayIDNo4,

                   ForeignAdd1 = ForeignAdd1,
                   ForeignAdd2 = ForeignAdd2,
                   ForeignAdd3 = ForeignAdd3,
                   ForeignCity = ForeignCity,
                   ForeignCountry = ForeignCountry,
                   ForeignFaxno = ForeignFaxno,

                   ForeignMobileno = ForeignMobileno,
                   ForeignPincode = ForeignPincode,
                   ForeignState = ForeignState,
                   ForeignTelphone = ForeignTelphone,
                   cCountryCodefh = cCountryCodefh,
                   cCityofbirthfh = cCityofbirthfh,

                   Cnationalitydescse = Cnationalitydescse,

                   Cnationalitycodese = Cnationalitycodese,
                   cCountryofbirthse = cCountryofbirthse,
                   cCountryCodese = cCountryCodese,
                   cCityofbirthse = cCityofbirthse,

                   Cnationalitydescth = Cnationalitydescth,
                   Cnationalitycodeth = Cnationalitycodeth,
                   cCountryofbirthth = cCountryofbirthth,
                   cCountryCodeth = cCountryCodeth,
                   cCityofbirthth = cCityofbirthth,

                   Cnationalitydescgur = Cnationalitydescgur,
                   Cnationalitycodegur = Cnationalitycodegur,
                   cCountryofbirthgur = cCountryofbirthgur,
                   cCountryCodegur = cCountryCodegur,
                   cCityofbirthgur = cCityofbirthgur,

                   InUSResident = InUSResident,
                   InPerResident = InPerResident,
                   InUSCitizen = InUSCitizen,
                   TaxPayReason1 = TaxPayReason1,
                   TaxPayReason2 = TaxPayReason2,
                   TaxPayReason3 = TaxPayReason3,
                   TaxPayReason4 = TaxPayReason4,
                   TaxPayReason1Desc = TaxPayReason1Desc,
                   TaxPayReason2Desc = TaxPayReason2Desc,
                   TaxPayReason3Desc = TaxPayReason3Desc,
                   TaxPayReason4Desc = TaxPayReason4Desc,
                   dtcrsdeclaration = dtcrsdeclaration,
                   //Holders

                   icSHDataSource = rdcSHDataSource,
                   icSHAddressTypeCode = rdcSHAddressTypeCode,
                   icSHExchList = rdcSHexchangeListed,
                   icSHFatcaCategory = rdcSHFatcaCategory,
                   icSHPlaceofBirth = rdcSHPlaceofBirth,
                   icSHNatureBusines = rdcNatureBusinesSH,
                   icSHIdType1 = rdcSHIdType1,
                   icSHIdType2 = rdcSHIdType2,
                   icSHIdType3 = rdcSHIdType3,
                   icSHIdType4 = rdcSHIdType4,
                   icSHTaxResi1 = rdcSHTaxResi1,
                   icSHTaxResi2 = rdcSHTaxResi2,
                   icSHTaxResi3 = rdcSHTaxResi3,
                   icSHTaxResi4 = rdcSHTaxResi4,
                   icSHPayIDNo1 = rdcSHPayIDNo1,
                   icSHPayIDNo2 = rdcSHPayIDNo2,
                   icSHPayIDNo3 = rdcSHPayIDNo3,
                   icSHPayIDNo4 = rdcSHPayIDNo4,
                   icSHSourceWealth = rdcSHSourceWealth,
                   icSHCorpService = rdcSHCorpService,
                   icSHTaxExempCode = rdcSHTaxExempCode,
                   icSHGIIFlag = rdcSHGIIFLAG,
                   icSHGIINo = rdcSHGIINo,
                   InSHUSResident = InSHUSResident,
                   InSHPerResident = InSHPerResident,
                   InSHUSCitizen = InSHUSCitizen,
                   TaxPayReason1SH = TaxPayReasonSH1,
                   TaxPayReason2SH = TaxPayReasonSH2,
                   TaxPayReason3SH = TaxPayReasonSH3,
                   TaxPayReason4SH = TaxPayReasonSH4,
                   TaxPayReason1SHDesc = TaxPayReasonSH1Desc,
                   TaxPayReason2SHDesc = TaxPayReasonSH2Desc,
                   TaxPayReason3SHDesc = TaxPayReasonSH3Desc,
                   TaxPayReason4SHDesc = TaxPayReasonSH4Desc,
                   dtSHcrsdeclaration = dtSHcrsdeclaration,

                   icTHDataSource = rdcTHDataSource,
                   icTHAddressTypeCode = rdcTHAddressTypeCode,
                   icTHExchList = rdcTHexchangeListed,
                   icTHFatcaCategory = rdcTHFatcaCategory,
                   icTHPlaceofBirth = rdcTHPlaceofBirth,
                   icTHNatureBusines = rdcNatureBusinesTH,
                   icTHIdType1 = rdcTHIdType1,
                   icTHIdType2 = rdcTHIdType2,
                   icTHIdType3 = rdcTHIdType3,
                   icTHIdType4 = rdcTHIdType4,
                   icTHTaxResi1 = rdcTHTaxResi1,
                   icTHTaxResi2 = rdcTHTaxResi2,
                   icTHTaxResi3 = rdcTHTaxResi3,
                   icTHTaxResi4 = rdcTHTaxResi4,
                   icTHPayIDNo1 = rdcTHPayIDNo1,
                   icTHPayIDNo2 = rdcTHPayIDNo2,
                   icTHPayIDNo3 = rdcTHPayIDNo3,
                   icTHPayIDNo4 = rdcTHPayIDNo4,
                   icTHSourceWealth = rdcTHSourceWealth,
                   icTHCorpService = rdcTHCorpService,
                   icTHTaxExempCode = rdcTHTaxExempCode,
                   icTHGIIFlag = rdcTHGIIFLAG,
                   icTHGIINo = rdcTHGIINo,
                   InTHUSResident = InTHUSResident,
                   InTHPerResident = InTHPerResident,
                   InTHUSCitizen = InTHUSCitizen,
                   TaxPayReason1TH = TaxPayReasonTH1,
                   TaxPayReason2TH = TaxPayReasonTH2,
                   TaxPayReason3TH = TaxPayReasonTH3,
                   TaxPayReason4TH = TaxPayReasonTH4,
                   TaxPayReason1THDesc = TaxPayReasonTH1Desc,
                   TaxPayReason2THDesc = TaxPayReasonTH2Desc,
                   TaxPayReason3THDesc = TaxPayReasonTH3Desc,
                   TaxPayReason4THDesc = TaxPayReasonTH4Desc,
                   dtTHcrsdeclaration = dtTHcrsdeclaration,
                   // CentralKycEDetails

                   CActHolderTypeFlagCode = CActHolderTypeFlagCode,
                   CAccountTypeCode= CAccountTypeCode,
                   CActHolderTypeCode= CActHolderTypeCode,
                   CFatherSpouseCode= CFatherSpouseCode,
                   CPrefix= CPrefix,
                   cCountryofIncorpCode= cCountryofIncorpCode,
                   cCountryofResiCode= cCountryofResiCode,
                   cIdentificationTypeCode= cIdentificationTypeCode,
                   cIdentificationNumber= cIdentificationNumber,
                   cTinIssuingCountryCode= cTinIssuingCountryCode,
                   cPerAddressTypeCode= cPerAddressTypeCode,
                   cCorAddressTypeCode= cCorAddressTypeCode,
                   cRiskCategoryCode= cRiskCategoryCode,
                   cKycVerificationBranch= cKycVerificationBranch,
                   cKycVerificationEmpCode= cKycVerificationEmpCode,
                   dtdeclaration= dtdeclaration,
                   cDeclarationPlace= cDeclarationPlace,
                   cMothersMaidenName= cMothersMaidenName,
                   

                   cCoutryofRegistration = cCoutryofRegistration,
                   cFatcaStatus = cFatcaStatus,
                   cNonIndFFIflag = cNonIndFFIflag,
                   cNonIndFIICategory = cNonIndFIICategory,
                   cNonIndEntityType = cNonIndEntityType,
                   cNonIndEntityCat = cNonIndEntityCat,
                   cNonIndLocalISICCode = cNonIndLocalISICCode,
                   cNonIndGlobalISICCode = cNonIndGlobalISICCode,
                   cNonIndGIINNo = cNonIndGIINNo,
                   SubUSOwnerPassive = SubUSOwnerPassive,
                   W8BenE = W8BenE,
                   Orgpersonipv = Orgpersonipv,
                   CresdstatuscodeFH = CentralKycDetailContext.CresdstatuscodeFH,
                        CoccupationcodeFH =CentralKycDetailContext.CoccupationcodeFH,
                        CAccountTypecodeFH = CentralKycDetailContext.CAccountTypecodeFH,
                        CFatherSpousecodeFH =CentralKycDetailContext.CFatherSpousecodeFH,
                        CPreFixFH =CentralKycDetailContext.CPreFixFH,
                        cPerAddressTypecodeFH = CentralKycDetailContext.cPerAddressTypecodeFH,
                        cCorAddressTypecodeFH =CentralKycDetailContext.cCorAddressTypecodeFH,
                        dtIpvDateFH =Convert.ToDateTime(CentralKycDetailContext.dtIpvDateFH),
                        PersonivpFH = CentralKycDetailContext.PersonivpFH,
                        IvppersondesigFH = CentralKycDetailContext.IvppersondesigFH,
                        IvporgnameFH = CentralKycDetailContext.IvporgnameFH,
                        cKycVerificationBranchFH =  CentralKycDetailContext.cKycVerificationBranchFH,
                        cKycVerificationEmpCodeFH = CentralKycDetailContext.cKycVerificationEmpCodeFH,
                        dtdeclarationFH = Convert.ToDateTime(CentralKycDetailContext.dtdeclarationFH),
                        cDeclarationPlaceFH = CentralKycDetailContext.cDeclarationPlaceFH,
                        CfatherhusbandnameFH = CentralKycDetailContext.CfatherhusbandnameFH,
                        cMothersMaidenNameFH = CentralKycDetailContext.cMothersMaidenNameFH,
                        CdocsubmissioncodeFH = CentralKycDetailContext.CdocsubmissioncodeFH,
                        UidaadharFH = CentralKycDetailContext.UidaadharFH,
                        CCoraddressproofcodeFH = CentralKycDetailContext.CCoraddressproofcodeFH,
                        CaddressproofcodeFH = CentralKycDetailContext.CaddressproofcodeFH,
                        
                        CresdstatuscodeSH = CentralKycDetailContext.CresdstatuscodeSH,
                        CoccupationcodeSH =CentralKycDetailContext.CoccupationcodeSH,
                        CAccountTypecodeSH = CentralKycDetailContext.CAccountTypecodeSH,
                        CFatherSpousecodeSH = CentralKycDetailContext.CFatherSpousecodeSH,
                        CPreFixSH =CentralKycDetailContext.CPreFixSH,
                        cPerAddressTypecodeSH = CentralKycDetailContext.cPerAddressTypecodeSH,
                        cCorAddressTypecodeSH = CentralKycDetailContext.cCorAddressTypecodeSH,
                        dtIpvDateSH = Convert.ToDateTime(CentralKycDetailContext.dtIpvDateSH),
                       
                        PersonivpSH = CentralKycDetailContext.PersonivpSH,
                        IvppersondesigSH = CentralKycDetailContext.IvppersondesigSH,
                        IvporgnameSH = CentralKycDetailContext.IvporgnameSH,
                        cKycVerificationBranchSH = CentralKycDetailContext.cKycVerificationBranchSH,
                        cKycVerificationEmpCodeSH = CentralKycDetailContext.cKycVerificationEmpCodeSH,
                        dtdeclarationSH = Convert.ToDateTime(CentralKycDetailContext.dtdeclarationSH),
                        cDeclarationPlaceSH = CentralKycDetailContext.cDeclarationPlaceSH,
                        CfatherhusbandnameSH = CentralKycDetailContext.CfatherhusbandnameSH,
                        cMothersMaidenNameSH = CentralKycDetailContext.cMothersMaidenNameSH,
                        CdocsubmissioncodeSH = CentralKycDetailContext.CdocsubmissioncodeSH,
                        UidaadharSH = CentralKycDetailContext.UidaadharSH,
                        CCoraddressproofcodeSH = CentralKycDetailContext.CCoraddressproofcodeSH,
                        CaddressproofcodeSH = CentralKycDetailContext.CaddressproofcodeSH
               };
                // This is reached only when every read and conversion succeeded, and it hands the
                // caller the populated object.
                return CljUccDetailParam;
            }
            catch (Exception ex)
            {
                // Clears IsLoading so a failure here leaves the flag false.
                IsLoading = false;
                // Shows only the exception's message to the user. The exception itself is not
                // rethrown.
                MessageHelper.Show(ex.Message);
                // Null is the failure signal. The message has already been shown, so the caller
                // only needs to stop when it gets null.
                return null;
            }
        }

        #endregion
    }
}
