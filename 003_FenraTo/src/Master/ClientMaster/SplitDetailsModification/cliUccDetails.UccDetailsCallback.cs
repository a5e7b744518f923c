/*
 * Binds the lookup lists returned by the GetUccDetails web service call to the client-detail
 * form's combo boxes and lookup editors once the asynchronous call completes. The handler first
 * lets DeCompressor check the call's error and unpack the result into a list of ListContainer
 * entries. It then reads individual entries by fixed position, unpacks each entry's ListItem into
 * a typed model list and assigns it as an editor's ItemsSource, usually together with the property
 * names to show and to return. Some fields (_lstOccupation, _fatcaCategory, _citystate, _cityper)
 * also keep unpacked lists for later use elsewhere in the class. Any exception raised during
 * binding is written to the error log instead of propagating.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Model;
using FenraTo.LDErrorWriter;
using System.Data;
using FenraTo.MasterProxy;
using FenraTo;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
  /// <summary>
  /// Interaction logic for cliUccDetails.xaml
  /// </summary>
  public partial class cliUccDetails : BaseControl, IBaseControl
  {
    #region WEBSERVICE EVENTS

    /// <summary>
    /// Loads all the lookup details
    /// </summary>
    private void loWebSrv_GetUccDetailsCompleted2(object sender, GetUccDetailsCompletedEventArgs e)
    {
      // Every step below runs inside one try block. An exception part way through, such as an
      // index past the end of loListArray, stops binding at that editor: editors assigned earlier
      // keep their new sources and later ones keep whatever they had.
      try
      {
        // Receives the unpacked container list; each entry's ListItem still has to be unpacked
        // again into its own typed list.
        List<ListContainer> loListArray;
        // Because of the short-circuit &&, the result is only unpacked when ErrorHandle returns
        // true for e.Error. If either call returns false, the whole block is skipped, nothing is
        // bound and nothing is logged here.
        if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loListArray))
        {

          // Positions in loListArray are fixed, so each editor must read the entry whose position
          // matches the type it unpacks, e.g. entry 2 as getNationality and entry 3 as
          // getResiStatus. If the server's list order changes, these indexes must change with it.
          // Only ItemsSource is set for this first group of editors.
          cbopNationality.ItemsSource = DeCompressor.Execute<List<Model.getNationality>>(loListArray[2].ListItem, "");
          cbopResiStatus.ItemsSource = DeCompressor.Execute<List<Model.getResiStatus>>(loListArray[3].ListItem, "");
          cbopResiProof.ItemsSource = DeCompressor.Execute<List<Model.getNriIDProof>>(loListArray[5].ListItem, "");
          // Entry 6 feeds both the main and the correspondence address-proof lists, each through
          // its own Execute call.
          cbomainaddproof.ItemsSource = DeCompressor.Execute<List<Model.getAddProof>>(loListArray[6].ListItem, "");
          cboCorraddproof.ItemsSource = DeCompressor.Execute<List<Model.getAddProof>>(loListArray[6].ListItem, "");
          // Entry 4 is the PAN ID proof list; the same entry also feeds the twelve numbered
          // leIDProof, leSHIDProof and leTHIDProof editors further down.
          cbopIDProof.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          cbopCompanyStatus.ItemsSource = DeCompressor.Execute<List<Model.getCompanyOthers>>(loListArray[7].ListItem, "");
          // _lstOccupation and cbopOccupation.ItemsSource point to the same list object, so code
          // that reads the field sees exactly the items offered in the combo.
          _lstOccupation = DeCompressor.Execute<List<Model.OccupationDetailsSC>>(loListArray[9].ListItem, "");
          cbopOccupation.ItemsSource = _lstOccupation;
          cbopOccupation.DisplayMember = "COCCUPATIONDESC";
          cbopOccupation.ValueMember = "COCCUPATIONCODE";
          // Both members are CPANEXEMPTCODE, so the exemption category is shown and stored as its
          // code rather than a description.
          cbopPanExemptCategory.ItemsSource = DeCompressor.Execute<List<Model.PanExpmptCategorySC>>(loListArray[8].ListItem, "");
          cbopPanExemptCategory.DisplayMember = "CPANEXEMPTCODE";
          cbopPanExemptCategory.ValueMember = "CPANEXEMPTCODE";
          // Entry 10 is the country list used by most country editors in this method. Here the
          // code is both displayed and returned, whereas the later country editors display
          // CCOUNTRYDESC and return CCOUNTRYCODE.
          cbopOtherNationality.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbopOtherNationality.DisplayMember = "CCOUNTRYCODE";
          cbopOtherNationality.ValueMember = "CCOUNTRYCODE";

          // The ID proof editors come in four numbered slots, each with a plain, SH and TH
          // variant. All twelve show CPANEXEMPTIDDESC and return CPANEXEMPTIDPROOF from entry 4.
          leIDProof1.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leIDProof1.DisplayMember = "CPANEXEMPTIDDESC";
          leIDProof1.ValueMember = "CPANEXEMPTIDPROOF";
          leSHIDProof1.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leSHIDProof1.DisplayMember = "CPANEXEMPTIDDESC";
          leSHIDProof1.ValueMember = "CPANEXEMPTIDPROOF";
          leTHIDProof1.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leTHIDProof1.DisplayMember = "CPANEXEMPTIDDESC";
          leTHIDProof1.ValueMember = "CPANEXEMPTIDPROOF";

          leIDProof2.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leIDProof2.DisplayMember = "CPANEXEMPTIDDESC";
          leIDProof2.ValueMember = "CPANEXEMPTIDPROOF";
          leSHIDProof2.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leSHIDProof2.DisplayMember = "CPANEXEMPTIDDESC";
          leSHIDProof2.ValueMember = "CPANEXEMPTIDPROOF";
          leTHIDProof2.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leTHIDProof2.DisplayMember = "CPANEXEMPTIDDESC";
          leTHIDProof2.ValueMember = "CPANEXEMPTIDPROOF";

          leIDProof3.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leIDProof3.DisplayMember = "CPANEXEMPTIDDESC";
          leIDProof3.ValueMember = "CPANEXEMPTIDPROOF";
          leSHIDProof3.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leSHIDProof3.DisplayMember = "CPANEXEMPTIDDESC";
          leSHIDProof3.ValueMember = "CPANEXEMPTIDPROOF";
          leTHIDProof3.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leTHIDProof3.DisplayMember = "CPANEXEMPTIDDESC";
          leTHIDProof3.ValueMember = "CPANEXEMPTIDPROOF";

          leIDProof4.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leIDProof4.DisplayMember = "CPANEXEMPTIDDESC";
          leIDProof4.ValueMember = "CPANEXEMPTIDPROOF";
          leSHIDProof4.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leSHIDProof4.DisplayMember = "CPANEXEMPTIDDESC";
          leSHIDProof4.ValueMember = "CPANEXEMPTIDPROOF";
          leTHIDProof4.ItemsSource = DeCompressor.Execute<List<Model.getPanIDProof>>(loListArray[4].ListItem, "");
          leTHIDProof4.DisplayMember = "CPANEXEMPTIDDESC";
          leTHIDProof4.ValueMember = "CPANEXEMPTIDPROOF";

          // Country of birth for the first holder displays the country name and returns its code
          // from entry 10.
          cbcCountryBirth.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcCountryBirth.ValueMember = "CCOUNTRYCODE";
          cbcCountryBirth.DisplayMember = "CCOUNTRYDESC";

          // Tax residence country editors follow the same layout: four numbered slots in plain, SH
          // and TH variants, all bound to entry 10.
          cbcTaxResi1.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcTaxResi1.ValueMember = "CCOUNTRYCODE";
          cbcTaxResi1.DisplayMember = "CCOUNTRYDESC";
          cbcSHTaxResi1.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcSHTaxResi1.ValueMember = "CCOUNTRYCODE";
          cbcSHTaxResi1.DisplayMember = "CCOUNTRYDESC";
          cbcTHTaxResi1.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcTHTaxResi1.ValueMember = "CCOUNTRYCODE";
          cbcTHTaxResi1.DisplayMember = "CCOUNTRYDESC";

          cbcTaxResi2.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcTaxResi2.ValueMember = "CCOUNTRYCODE";
          cbcTaxResi2.DisplayMember = "CCOUNTRYDESC";
          cbcSHTaxResi2.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcSHTaxResi2.ValueMember = "CCOUNTRYCODE";
          cbcSHTaxResi2.DisplayMember = "CCOUNTRYDESC";
          cbcTHTaxResi2.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcTHTaxResi2.ValueMember = "CCOUNTRYCODE";
          cbcTHTaxResi2.DisplayMember = "CCOUNTRYDESC";

          cbcTaxResi3.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcTaxResi3.ValueMember = "CCOUNTRYCODE";
          cbcTaxResi3.DisplayMember = "CCOUNTRYDESC";
          cbcSHTaxResi3.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcSHTaxResi3.ValueMember = "CCOUNTRYCODE";
          cbcSHTaxResi3.DisplayMember = "CCOUNTRYDESC";
          cbcTHTaxResi3.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcTHTaxResi3.ValueMember = "CCOUNTRYCODE";
          cbcTHTaxResi3.DisplayMember = "CCOUNTRYDESC";

          cbcTaxResi4.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcTaxResi4.ValueMember = "CCOUNTRYCODE";
          cbcTaxResi4.DisplayMember = "CCOUNTRYDESC";
          cbcSHTaxResi4.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcSHTaxResi4.ValueMember = "CCOUNTRYCODE";
          cbcSHTaxResi4.DisplayMember = "CCOUNTRYDESC";
          cbcTHTaxResi4.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcTHTaxResi4.ValueMember = "CCOUNTRYCODE";
          cbcTHTaxResi4.DisplayMember = "CCOUNTRYDESC";
          // Source-of-wealth editors for the three holder variants use entry 11, showing CSWealth
          // and returning CCode.
          leSourceWealth.ItemsSource = DeCompressor.Execute<List<Model.getSourceWealthSC>>(loListArray[11].ListItem, "");
          leSourceWealth.DisplayMember = "CSWealth";
          leSourceWealth.ValueMember = "CCode";
          leSHSourceWealth.ItemsSource = DeCompressor.Execute<List<Model.getSourceWealthSC>>(loListArray[11].ListItem, "");
          leSHSourceWealth.DisplayMember = "CSWealth";
          leSHSourceWealth.ValueMember = "CCode";
          leTHSourceWealth.ItemsSource = DeCompressor.Execute<List<Model.getSourceWealthSC>>(loListArray[11].ListItem, "");
          leTHSourceWealth.DisplayMember = "CSWealth";
          leTHSourceWealth.ValueMember = "CCode";
          // Tax exemption editors for the three holder variants use entry 12, showing
          // CTaxDescription and returning CTaxCode.
          leTaxExmptCode.ItemsSource = DeCompressor.Execute<List<Model.getTaxExemptionSC>>(loListArray[12].ListItem, "");
          leTaxExmptCode.DisplayMember = "CTaxDescription";
          leTaxExmptCode.ValueMember = "CTaxCode";
          leSHTaxExmptCode.ItemsSource = DeCompressor.Execute<List<Model.getTaxExemptionSC>>(loListArray[12].ListItem, "");
          leSHTaxExmptCode.DisplayMember = "CTaxDescription";
          leSHTaxExmptCode.ValueMember = "CTaxCode";
          leTHTaxExmptCode.ItemsSource = DeCompressor.Execute<List<Model.getTaxExemptionSC>>(loListArray[12].ListItem, "");
          leTHTaxExmptCode.DisplayMember = "CTaxDescription";
          leTHTaxExmptCode.ValueMember = "CTaxCode";
          cboClientCat.ItemsSource = DeCompressor.Execute<List<Model.ClientUccCategoryMasterSC>>(loListArray[14].ListItem, "");
          cboClientCat.DisplayMember = "CUccCategoryDesc";
          // DisplayMember and ValueMember are both CUccCategoryDesc, so the selected value of
          // cboClientCat is the description text itself rather than a code.
          cboClientCat.ValueMember = "CUccCategoryDesc";
          // Index 0 preselects the first category in the order the service returned them.
          cboClientCat.SelectedIndex = 0;

          //FATCA
          _fatcaCategory = DeCompressor.Execute<List<Model.ClientUccCategoryMasterSC>>(loListArray[14].ListItem, "");
          //KRA START
          cbcForeignCountry.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcForeignCountry.ValueMember = "CCOUNTRYCODE";
          cbcForeignCountry.DisplayMember = "CCOUNTRYDESC";
          // The default country is set through Text rather than a value. It is therefore matched
          // against the displayed CCOUNTRYDESC text, not against a CCOUNTRYCODE.
          cbcForeignCountry.Text = "India";

          // States come from entry 15 and cities from entry 16; for both, the same name is
          // displayed and returned.
          cbcForeignState.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(loListArray[15].ListItem, "");
          cbcForeignState.ValueMember = "Cstate";
          cbcForeignState.DisplayMember = "Cstate";

          // _citystate and _cityper each receive their own Execute result from entry 16, separate
          // from the call whose result is bound to cbcForeignCity.
          _citystate = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(loListArray[16].ListItem, "");
          cbcForeignCity.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(loListArray[16].ListItem, "");
          cbcForeignCity.ValueMember = "Ccity";
          cbcForeignCity.DisplayMember = "Ccity";
          _cityper = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(loListArray[16].ListItem, "");
          // Nationality editors for the SE, TH and guardian variants come from entry 17. Each
          // shows Cnationalitydesc, returns Cnationalitycode and preselects the first item.
          cbcNationalityse.ItemsSource = DeCompressor.Execute<List<Model.getNationilitylookupSC>>(loListArray[17].ListItem, "");
          cbcNationalityse.DisplayMember = "Cnationalitydesc";
          cbcNationalityse.ValueMember = "Cnationalitycode";
          cbcNationalityse.SelectedIndex = 0;

          cbcNationalityth.ItemsSource = DeCompressor.Execute<List<Model.getNationilitylookupSC>>(loListArray[17].ListItem, "");
          cbcNationalityth.DisplayMember = "Cnationalitydesc";
          cbcNationalityth.ValueMember = "Cnationalitycode";
          cbcNationalityth.SelectedIndex = 0;

          cbcNationalityGur.ItemsSource = DeCompressor.Execute<List<Model.getNationilitylookupSC>>(loListArray[17].ListItem, "");
          cbcNationalityGur.DisplayMember = "Cnationalitydesc";
          cbcNationalityGur.ValueMember = "Cnationalitycode";
          cbcNationalityGur.SelectedIndex = 0;

          // Country-of-birth editors for the same three variants reuse the entry 10 country list.
          cbcCountryBirthse.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcCountryBirthse.ValueMember = "CCOUNTRYCODE";
          cbcCountryBirthse.DisplayMember = "CCOUNTRYDESC";

          cbcCountryBirthth.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcCountryBirthth.ValueMember = "CCOUNTRYCODE";
          cbcCountryBirthth.DisplayMember = "CCOUNTRYDESC";

          cbcCountryBirthGur.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcCountryBirthGur.ValueMember = "CCOUNTRYCODE";
          cbcCountryBirthGur.DisplayMember = "CCOUNTRYDESC";

          // Incorporation, residence and TIN-issuing country editors also read entry 10,
          // displaying names and returning codes.
          leCountryIncorp.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          leCountryIncorp.ValueMember = "CCOUNTRYCODE";
          leCountryIncorp.DisplayMember = "CCOUNTRYDESC";

          leCountryResidence.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          leCountryResidence.ValueMember = "CCOUNTRYCODE";
          leCountryResidence.DisplayMember = "CCOUNTRYDESC";

          leTinIssuingCountry.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          leTinIssuingCountry.ValueMember = "CCOUNTRYCODE";
          leTinIssuingCountry.DisplayMember = "CCOUNTRYDESC";

          // Account holder types come from entry 21, returning Choldertypecode.
          leAccountHolderType.ItemsSource = DeCompressor.Execute<List<Model.getHolderTypeSC>>(loListArray[21].ListItem, "");
          leAccountHolderType.ValueMember = "Choldertypecode";
          leAccountHolderType.DisplayMember = "Choldertypedesc";

          // Local ISIC codes come from entry 23 and global ISIC codes from entry 24. Each returns
          // its code and shows its description.
          cbcNonIndISICLocalCode.ItemsSource = DeCompressor.Execute<List<Model.getISICLocalSC>>(loListArray[23].ListItem, "");
          cbcNonIndISICLocalCode.ValueMember = "cLocalIsicCode";
          cbcNonIndISICLocalCode.DisplayMember = "cLocalIsicDesc";

          cbcNonIndISICGlobalCode.ItemsSource = DeCompressor.Execute<List<Model.getISICGlobalSC>>(loListArray[24].ListItem, "");
          cbcNonIndISICGlobalCode.ValueMember = "cGlobalIsicCode";
          cbcNonIndISICGlobalCode.DisplayMember = "cGlobalIsicDesc";

          cbcCoutryofRegistration.ItemsSource = DeCompressor.Execute<List<Model.CountryLookupSC>>(loListArray[10].ListItem, "");
          cbcCoutryofRegistration.ValueMember = "CCOUNTRYCODE";
          cbcCoutryofRegistration.DisplayMember = "CCOUNTRYDESC";

          // From here the FH/SH editor pairs each share one entry: residence status (27), address
          // proof (28), correspondence address proof (29), occupation (30) and document submission
          // (31).
          leResiStatusFH.ItemsSource = DeCompressor.Execute<List<Model.getResidenceStatusSC>>(loListArray[27].ListItem, "");
          leResiStatusFH.DisplayMember = "Cresdstatusdesc";
          leResiStatusFH.ValueMember = "Cresdstatuscode";

          leResiStatusSH.ItemsSource = DeCompressor.Execute<List<Model.getResidenceStatusSC>>(loListArray[27].ListItem, "");
          leResiStatusSH.DisplayMember = "Cresdstatusdesc";
          leResiStatusSH.ValueMember = "Cresdstatuscode";

          leAddressProofFH.ItemsSource = DeCompressor.Execute<List<Model.getKraAddressProofSC>>(loListArray[28].ListItem, "");
          leAddressProofFH.DisplayMember = "Caddressproofdesc";
          leAddressProofFH.ValueMember = "Caddressproofcode";

          leAddressProofSH.ItemsSource = DeCompressor.Execute<List<Model.getKraAddressProofSC>>(loListArray[28].ListItem, "");
          leAddressProofSH.DisplayMember = "Caddressproofdesc";
          leAddressProofSH.ValueMember = "Caddressproofcode";

          leCorrAddressProofFH.ItemsSource = DeCompressor.Execute<List<Model.getKraCorAddressProofSC>>(loListArray[29].ListItem, "");
          leCorrAddressProofFH.DisplayMember = "CCoraddressproofdesc";
          leCorrAddressProofFH.ValueMember = "CCoraddressproofcode";

          leCorrAddressProofSH.ItemsSource = DeCompressor.Execute<List<Model.getKraCorAddressProofSC>>(loListArray[29].ListItem, "");
          leCorrAddressProofSH.DisplayMember = "CCoraddressproofdesc";
          leCorrAddressProofSH.ValueMember = "CCoraddressproofcode";

          // The KRA occupation entry is unpacked once into a local list, so both occupation
          // editors can be given a sorted view of the same data.
          List <Model.getKraOccupationSC> occupationlist = DeCompressor.Execute<List<Model.getKraOccupationSC>>(loListArray[30].ListItem, "");

          // OrderBy sorts by Coccupationdesc without changing occupationlist, and ToList builds a
          // separate list for each editor. OrderBy throws on a null source, which the catch below
          // would log.
          leOccupationFH.ItemsSource = occupationlist.OrderBy(i => i.Coccupationdesc).ToList();
          leOccupationFH.DisplayMember = "Coccupationdesc";
          leOccupationFH.ValueMember = "Coccupationcode";

          leOccupationSH.ItemsSource = occupationlist.OrderBy(i => i.Coccupationdesc).ToList();
          leOccupationSH.DisplayMember = "Coccupationdesc";
          leOccupationSH.ValueMember = "Coccupationcode";

          leDocSubmissionFH.ItemsSource = DeCompressor.Execute<List<Model.getKraDocSubmissionSC>>(loListArray[31].ListItem, "");
          leDocSubmissionFH.DisplayMember = "Cdocsubmissiondesc";
          leDocSubmissionFH.ValueMember = "Cdocsubmissioncode";

          leDocSubmissionSH.ItemsSource = DeCompressor.Execute<List<Model.getKraDocSubmissionSC>>(loListArray[31].ListItem, "");
          leDocSubmissionSH.DisplayMember = "Cdocsubmissiondesc";
          leDocSubmissionSH.ValueMember = "Cdocsubmissioncode";

          // Entry 32 is the highest position read, so the service result must hold at least 33
          // entries for every binding to run. Only ItemsSource is set for lePanRelation here.
          lePanRelation.ItemsSource = DeCompressor.Execute<List<Model.getKraPanRelationSC>>(loListArray[32].ListItem, "");
        }
      }
      catch (Exception loEx)
      {
        // Logs the message, the stack trace and this handler's name, obtained through reflection.
        // The exception is not rethrown, so the caller sees no error and any lookups bound before
        // the failure stay in place.
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
      }
    }
    #endregion
  }
}
