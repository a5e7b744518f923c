/*
 * Loads one client's saved details into the modification form. FillText takes the containers
 * returned for a client and decompresses the slots at indexes 0, 1, 13, 18, 19, 20, 22 and 25 into
 * typed lists. It copies the first record of each list into on-screen controls or into the form's
 * detail context objects. Slot 0 holds the basic client record and acts as a gate: if it is empty,
 * nothing else is read. The client category that slot 0 writes into cboClientCat is later used to
 * filter the FATCA tax-status lists, so that step must come first. Any exception is logged and
 * swallowed, leaving every field filled before the failure in place.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using TalteTra;
using Model;
using FenraTo.LDErrorWriter;
using FenraTo.Master;
using System.Net.NetworkInformation;
using System.Reflection;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>
    /// Interaction logic for cliUccDetails.xaml
    /// </summary>
    public partial class cliUccDetails : BaseControl, IBaseControl
    {
        #region Methods
        /// <summary>
        /// Fills the form from lcUcc, which must hold at least 26 containers because slot 25 is the
        /// highest index read. The method also relies on _lstOccupation, _static and _fatcaCategory
        /// being loaded before it runs.
        /// </summary>
        private void FillText(List<ListContainer> lcUcc)
        {
            try
            {
                // Holds the FindIndex result for the occupation combo. FindIndex returns -1 when
                // no code matches, and a SelectedIndex of -1 leaves the combo with no selection.
                int slectedindex;
                // Slot 0 carries the basic client and identity-document record. The same
                // DeCompressor.Execute call with an empty second argument turns every slot's
                // ListItem into its typed list.
                var lcClientDetails = DeCompressor.Execute<List<getcliuccdetails>>(lcUcc[0].ListItem, "");
                // An empty or null basic record means the client code was not found. The method
                // then shows the message with txtClientcode and returns before any other slot is
                // read, so controls from an earlier client stay as they were.
                if (lcClientDetails == null || lcClientDetails.Count == 0)
                {
                    MessageHelper.Show("Client code does not exist", "Message Box", txtClientcode);
                    return;
                }
                if (lcClientDetails != null && lcClientDetails.Count > 0)
                {
                    // Only the first row is used here and in every later section. Any extra rows
                    // the service returns are ignored.
                    txtclname.Text = lcClientDetails.FirstOrDefault().CLIENTNAME;
                    txtcode.Text = lcClientDetails.FirstOrDefault().CLIENTCODE;
                    txtterminal.Text = lcClientDetails.FirstOrDefault().CTERMINAL;
                    txtpanno.Text = lcClientDetails.FirstOrDefault().PANCARDNO;
                    // The client category placed in cboClientCat here is read back by the FATCA
                    // category filters further down. Reordering these sections would make those
                    // filters compare against the previous client's category.
                    cboClientCat.Text = lcClientDetails.FirstOrDefault().UCCLIENTCAT;
                    txtpassportno.Text = lcClientDetails.FirstOrDefault().PASSPORTNO;
                    txtpassportplace.Text = lcClientDetails.FirstOrDefault().PASSPORTPLACE;
                    // The passport issue and expiry editors are given values without NullValue or
                    // NullText settings in this method, unlike the date editors that follow.
                    dttxtpassport.EditValue = lcClientDetails.FirstOrDefault().PASSPORTDT;
                    dttxtxp.EditValue = lcClientDetails.FirstOrDefault().PASSPORTEXPDT;
                    txtvoterid.Text = lcClientDetails.FirstOrDefault().VOTERID;
                    txtvoter.Text = lcClientDetails.FirstOrDefault().VOTERPLACE;
                    dttxtvoter.EditValue = lcClientDetails.FirstOrDefault().VOTERDT;
                    // Setting NullValue to DateTime.MinValue with an empty NullText makes the
                    // editor show blank when the stored date is unset. For example, a VOTERDT
                    // equal to DateTime.MinValue displays as an empty box instead of 01/01/0001.
                    // Each later date editor repeats this pair.
                    dttxtvoter.NullValue = DateTime.MinValue;
                    dttxtvoter.NullText = string.Empty;
                    txtregno.Text = lcClientDetails.FirstOrDefault().REGNO;
                    txtregauth.Text = lcClientDetails.FirstOrDefault().REGAUTH;
                    txtregplace.Text = lcClientDetails.FirstOrDefault().REGPLACE;
                    // Registration, licence, ration card and the utility bill blocks below all
                    // follow one pattern. A number or name and a place go to text boxes, and the
                    // matching date goes to an editor with the blank-on-MinValue setting.
                    dttxtreg.EditValue = lcClientDetails.FirstOrDefault().REGDT;
                    dttxtreg.NullValue = DateTime.MinValue;
                    dttxtreg.NullText = string.Empty;
                    txtdrvno.Text = lcClientDetails.FirstOrDefault().LICENSENO;
                    txtdrivingplace.Text = lcClientDetails.FirstOrDefault().LICENSEPLACE;
                    dttxtdrv.EditValue = lcClientDetails.FirstOrDefault().LICENSEDT;
                    dttxtdrv.NullValue = DateTime.MinValue;
                    dttxtdrv.NullText = string.Empty;
                    dttxtdrvxp.EditValue = lcClientDetails.FirstOrDefault().LICENSEEXPDT;
                    dttxtdrvxp.NullValue = DateTime.MinValue;
                    dttxtdrvxp.NullText = string.Empty;
                    txtrationno.Text = lcClientDetails.FirstOrDefault().RATIONCARDNO;
                    txtration.Text = lcClientDetails.FirstOrDefault().RATIONPLACE;
                    dttxtration.EditValue = lcClientDetails.FirstOrDefault().RATIONDT;
                    dttxtration.NullValue = DateTime.MinValue;
                    dttxtration.NullText = string.Empty;
                    txtfname.Text = lcClientDetails.FirstOrDefault().FNAME;
                    txtmname.Text = lcClientDetails.FirstOrDefault().MNAME;
                    txtlname.Text = lcClientDetails.FirstOrDefault().LNAME;
                    // These are the UCC-specific name, contact person, agreement date and date of
                    // birth. They are held separately from the first, middle and last name fields
                    // filled just above.
                    txtuccname.Text = lcClientDetails.FirstOrDefault().UCCCLIENTNAME;
                    txtuccperson.Text = lcClientDetails.FirstOrDefault().UCCCONTACTPERSON;
                    dttxtuccagree.EditValue = lcClientDetails.FirstOrDefault().UCCDTAGREEMENT;
                    dttxtuccagree.NullValue = DateTime.MinValue;
                    dttxtuccagree.NullText = string.Empty;
                    dttxtuccdob.EditValue = lcClientDetails.FirstOrDefault().UCCDTDOB;
                    dttxtuccdob.NullValue = DateTime.MinValue;
                    dttxtuccdob.NullText = string.Empty;
                    txtLease.Text = lcClientDetails.FirstOrDefault().LEASENO;
                    txtleaseplace.Text = lcClientDetails.FirstOrDefault().LEASEPLACE;
                    dttxtlease.EditValue = lcClientDetails.FirstOrDefault().LEASEPREGDT;
                    dttxtlease.NullValue = DateTime.MinValue;
                    dttxtlease.NullText = string.Empty;
                    txtresi.Text = lcClientDetails.FirstOrDefault().RESINO;
                    txtresiplace.Text = lcClientDetails.FirstOrDefault().RESIPLACE;
                    dttxtresi.EditValue = lcClientDetails.FirstOrDefault().RESIDATE;
                    dttxtresi.NullValue = DateTime.MinValue;
                    dttxtresi.NullText = string.Empty;
                    txtgasprovider.Text = lcClientDetails.FirstOrDefault().GASPROVIDER;
                    txtgasbill.Text = lcClientDetails.FirstOrDefault().GASBILLNO;
                    dttxtgasbill.EditValue = lcClientDetails.FirstOrDefault().GASBILLDT;
                    dttxtgasbill.NullValue = DateTime.MinValue;
                    dttxtgasbill.NullText = string.Empty;
                    txtinsurance.Text = lcClientDetails.FirstOrDefault().INSUNAME;
                    txtinspolicy.Text = lcClientDetails.FirstOrDefault().INSUPOLICY;
                    dttxtinsdate.EditValue = lcClientDetails.FirstOrDefault().INSUDT;
                    dttxtinsdate.NullValue = DateTime.MinValue;
                    dttxtinsdate.NullText = string.Empty;
                    txttelprovider.Text = lcClientDetails.FirstOrDefault().TELPROVIDER;
                    txttelbill.Text = lcClientDetails.FirstOrDefault().TELBILLNO;
                    dttxttel.EditValue = lcClientDetails.FirstOrDefault().TELBILLDT;
                    dttxttel.NullValue = DateTime.MinValue;
                    dttxttel.NullText = string.Empty;
                    txtelecprovider.Text = lcClientDetails.FirstOrDefault().ELECPROVIDER;
                    txtelecbill.Text = lcClientDetails.FirstOrDefault().ELECBILLNO;
                    dttxtelec.EditValue = lcClientDetails.FirstOrDefault().ELECBILLDT;
                    dttxtelec.NullValue = DateTime.MinValue;
                    dttxtelec.NullText = string.Empty;
                    txtSociety.Text = lcClientDetails.FirstOrDefault().SOCMAINT;
                    txtsocietyname.Text = lcClientDetails.FirstOrDefault().SOCNAME;
                    dttxtscobill.EditValue = lcClientDetails.FirstOrDefault().SOCDT;
                    dttxtscobill.NullValue = DateTime.MinValue;
                    dttxtscobill.NullText = string.Empty;

                }
                // Slot 1 carries the KRA details. Unlike slot 0, an empty list does not stop the
                // method. The KRA controls keep their current values and loading continues with
                // the FATCA slots.
                var ListClientKRA = DeCompressor.Execute<List<getkradetails>>(lcUcc[1].ListItem, "");
                if (ListClientKRA.Count > 0)
                {
                    txtEntity.Text = ListClientKRA.FirstOrDefault().CENTITYCODE;
                    // The KRA date pickers are set through DateTime rather than EditValue. The
                    // NullValue of DateTime.MinValue that follows makes an unset business date
                    // show as blank.
                    dtpbusinessdt.DateTime = ListClientKRA.FirstOrDefault().DBUSINESSDATE;
                    dtpbusinessdt.NullValue = DateTime.MinValue;
                    dtpbusinessdt.NullText = string.Empty;
                    txtpComOtherDetail.Text = ListClientKRA.FirstOrDefault().CCOMPANYOTHERS;
                    txtMarital.Text = ListClientKRA.FirstOrDefault().CMARITALSTATUS;
                    // Nationality, residential status, address-proof and document combos receive
                    // the stored code through EditValue. The pan-exemption and AML combos receive
                    // plain Text.
                    cbopOtherNationality.EditValue = ListClientKRA.FirstOrDefault().CCOUNTRYCODE;
                    txtFatherName.Text = ListClientKRA.FirstOrDefault().CFATHERNAME;
                    txtpAppNo.Text = ListClientKRA.FirstOrDefault().CAPPNO;
                    dtpAppDate.DateTime = ListClientKRA.FirstOrDefault().DAPPDATE;
                    dtpAppDate.NullValue = DateTime.MinValue;
                    dtpAppDate.NullText = string.Empty;
                    dtpbankDate.DateTime = ListClientKRA.FirstOrDefault().DBANKSTMTDATE;
                    dtpbankDate.NullValue = DateTime.MinValue;
                    dtpbankDate.NullText = string.Empty;
                    cbopDocumentSubmitted.EditValue = ListClientKRA.FirstOrDefault().CDOCSUBMITTED;
                    cbopPanCopyAttch.Text = ListClientKRA.FirstOrDefault().CPANCOPYENCLOSED;
                    cbopIDProof.Text = ListClientKRA.FirstOrDefault().CPANEXEMPTIDDESC;
                    cbopPanExempted.Text = ListClientKRA.FirstOrDefault().CPANEXEMPTED;
                    cbopPanExemptCategory.Text = ListClientKRA.FirstOrDefault().CPANEXEMPTCODE;
                    txtincorplace.Text = ListClientKRA.FirstOrDefault().CINCORPPLACE;
                    txtanyother.Text = ListClientKRA.FirstOrDefault().CANYOTHERINFORMATION;
                    cboamlcategory.Text = ListClientKRA.FirstOrDefault().CAMLCATEGORY;
                    cbouccrequired.EditValue = ListClientKRA.FirstOrDefault().CUCCSERVICEREQD;
                    cbopNationality.EditValue = ListClientKRA.FirstOrDefault().CNATIONALITYCODE;
                    txtcorcin.Text = ListClientKRA.FirstOrDefault().CCORCIN;
                    cbocorflag.Text = ListClientKRA.FirstOrDefault().CCORCINFLAG;
                    cbopResiStatus.EditValue = ListClientKRA.FirstOrDefault().CRESISTATUS;
                    cbomainaddproof.EditValue = ListClientKRA.FirstOrDefault().CMAINADDPROOF;
                    dtpmainaddproofdt.DateTime = ListClientKRA.FirstOrDefault().DMAINADDPROOFDT;
                    dtpmainaddproofdt.NullValue = DateTime.MinValue;
                    dtpmainaddproofdt.NullText = string.Empty;
                    txtmainaddproofid.Text = ListClientKRA.FirstOrDefault().CMAINADDPROOFID;
                    txtPersonIPV.Text = ListClientKRA.FirstOrDefault().CNAMEOFPERSONDOINGIPV;
                    txtDesigIpv.Text = ListClientKRA.FirstOrDefault().CIPVPERSONDESIGNATION;
                    txtorgname.Text = ListClientKRA.FirstOrDefault().CORGPERSONIPV;
                    cboCorraddproof.EditValue = ListClientKRA.FirstOrDefault().CCORADDPROOF;
                    dtpcorraddproofdt.DateTime = ListClientKRA.FirstOrDefault().DCORADDPROOFDT;
                    dtpcorraddproofdt.NullValue = DateTime.MinValue;
                    dtpcorraddproofdt.NullText = string.Empty;
                    txtcorraddproofid.Text = ListClientKRA.FirstOrDefault().CCORADDPROOFID;
                    txtpanclientcode.Text = ListClientKRA.FirstOrDefault().CMASTERPANCODE;
                    lePanRelation.EditValue = ListClientKRA.FirstOrDefault().CMASTERPANRELATIONSHIP;
                    cbopCompanyStatus.EditValue = ListClientKRA.FirstOrDefault().COMPANYSTATUS;
                    // The occupation is found by position, not by value. The stored COCCUPATION
                    // code is searched for in _lstOccupation, and that list index becomes the
                    // combo's SelectedIndex. This only picks the right item if the combo's items
                    // are in the same order as _lstOccupation. If the code is not found, -1 clears
                    // the selection.
                    slectedindex = _lstOccupation.FindIndex(p => p.COCCUPATIONCODE == ListClientKRA.FirstOrDefault().COCCUPATION);
                    cbopOccupation.SelectedIndex = slectedindex;
                    cbopResiProof.EditValue = ListClientKRA.FirstOrDefault().CNRIPROOF;
                    // The occupation detail text is paired with the occupation combo just set. It
                    // is filled whether or not a matching occupation was found.
                    txtpOccuOther.Text = ListClientKRA.FirstOrDefault().COCCUPATIONDETAIL; ;
                    cbcFatherSpouse.Text = ListClientKRA.FirstOrDefault().CFatherSpouse;
                    cbcPreFix.Text = ListClientKRA.FirstOrDefault().CPrefix;
                    txtnameasperpan.Text = ListClientKRA.FirstOrDefault().cnameasperpan;
                }
                // Slot 13 carries the primary holder's FATCA details. The first record becomes
                // FatcaDetailsContext, and its description fields are then written on that same
                // object.
                var lcFatca = DeCompressor.Execute<List<FatcaDetailsSC>>(lcUcc[13].ListItem, "");
                if (lcFatca.Count > 0)
                {
                    FatcaDetailsContext = lcFatca[0];
                    var lstAddtype = _static.AddressType;
                    var lstCorpService = _static.CorpServices;
                    var lstExchName = _static.ExchangeName;
                    // ReturnCodeDesc converts the stored address-type and corporate-service codes
                    // into strings. These are compared against the DisplayMember of the static
                    // AddressType and CorpServices lists.
                    var _GetAddressCode = ReturnCodeDesc(lcFatca[0].AddressTypeCode.ToString());
                    var _GetCorpServiceCode = ReturnCodeDesc(lcFatca[0].CorpServicesCode.ToString());
                    var _GetAddTypeName = lstAddtype.Where(i => i.DisplayMember == _GetAddressCode.ToString()).ToList();
                    var _Corpname = lstCorpService.Where(i => i.DisplayMember == _GetCorpServiceCode.ToString()).ToList();
                    var _exchange = lstExchName.Where(i => i.DisplayMember == lcFatca[0].ListedExch.ToString()).ToList();
                    // Each Where is a membership test. When a match exists, the assigned
                    // DisplayMember equals the string looked up. For example, if ReturnCodeDesc
                    // yields "X" and AddressType contains an item displayed as "X", cAddresstype
                    // becomes "X". With no match, the field keeps whatever the decompressed record
                    // held.
                    if (_GetAddTypeName.Count > 0)
                        FatcaDetailsContext.cAddresstype = _GetAddTypeName.FirstOrDefault().DisplayMember.ToString();
                    if (_Corpname.Count > 0)
                        FatcaDetailsContext.cCorposervice = _Corpname.FirstOrDefault().DisplayMember.ToString();
                    if (_exchange.Count > 0)
                        FatcaDetailsContext.cListedExch = _exchange.FirstOrDefault().DisplayMember.ToString();
                    // Tax-status choices are the _fatcaCategory rows whose trimmed
                    // CUccCategoryDesc equals the category shown in cboClientCat. A row stored as
                    // "Individual " with trailing spaces still matches the text "Individual". The
                    // combo text itself is not trimmed.
                    var _category = _fatcaCategory.Where(i => i.CUccCategoryDesc.ToString().Trim() == cboClientCat.Text);

                    // The matches are copied into a fresh list, so each call binds new items
                    // instead of a deferred query over _fatcaCategory.
                    List<ClientUccCategoryMasterSC> lstCategory = new List<ClientUccCategoryMasterSC>();
                    lstCategory.AddRange(_category.ToList<ClientUccCategoryMasterSC>());
                    cbcFatcaCategory.ItemsSource = lstCategory;
                    cbcFatcaCategory.DisplayMember = "TaxStatusDesc";
                    cbcFatcaCategory.ValueMember = "TaxStatusDesc";
                    // Index 0 preselects the first matching tax status. When no category matched,
                    // the bound list is empty and nothing is shown as selected.
                    cbcFatcaCategory.SelectedIndex = 0;
                }

                // Slot 18 is only handed to FatcaDetailsIContext. No lookups or combo bindings are
                // done for it here.
                var lcFatcaI = DeCompressor.Execute<List<FatcaDetailsISC>>(lcUcc[18].ListItem, "");
                if (lcFatcaI.Count > 0)
                {
                    FatcaDetailsIContext = lcFatcaI[0];
                }

                // Slot 19 is the second holder's FATCA record. It goes through the same
                // description lookups as the primary holder, using the SH-prefixed code and
                // description properties on SHFatcaDetailsContext.
                var lcFatcaSH = DeCompressor.Execute<List<SecondHolderFatcaDetailsSC>>(lcUcc[19].ListItem, "");
                if (lcFatcaSH.Count > 0)
                {
                    SHFatcaDetailsContext = lcFatcaSH[0];
                    var lstAddtype = _static.AddressType;
                    var lstCorpService = _static.CorpServices;
                    var lstExchName = _static.ExchangeName;
                    var _GetAddressCode = ReturnCodeDesc(lcFatcaSH[0].SHAddressTypeCode.ToString());
                    var _GetCorpServiceCode = ReturnCodeDesc(lcFatcaSH[0].SHCorpServicesCode.ToString());
                    var _GetAddTypeName = lstAddtype.Where(i => i.DisplayMember == _GetAddressCode.ToString()).ToList();
                    var _Corpname = lstCorpService.Where(i => i.DisplayMember == _GetCorpServiceCode.ToString()).ToList();
                    var _exchange = lstExchName.Where(i => i.DisplayMember == lcFatcaSH[0].SHListedExch.ToString()).ToList();
                    if (_GetAddTypeName.Count > 0)
                        SHFatcaDetailsContext.cSHAddresstype = _GetAddTypeName.FirstOrDefault().DisplayMember.ToString();
                    if (_Corpname.Count > 0)
                        SHFatcaDetailsContext.cSHCorposervice = _Corpname.FirstOrDefault().DisplayMember.ToString();
                    if (_exchange.Count > 0)
                        SHFatcaDetailsContext.cSHListedExch = _exchange.FirstOrDefault().DisplayMember.ToString();
                    // The second holder's tax-status list is filtered by the same client category
                    // as the primary holder. It is built as a separate list instance, so the two
                    // combos do not share an items source.
                    var _category = _fatcaCategory.Where(i => i.CUccCategoryDesc.ToString().Trim() == cboClientCat.Text);

                    List<ClientUccCategoryMasterSC> lstCategory = new List<ClientUccCategoryMasterSC>();
                    lstCategory.AddRange(_category.ToList<ClientUccCategoryMasterSC>());
                    cbcSHFatcaCategory.ItemsSource = lstCategory;
                    cbcSHFatcaCategory.DisplayMember = "TaxStatusDesc";
                    cbcSHFatcaCategory.ValueMember = "TaxStatusDesc";
                    cbcSHFatcaCategory.SelectedIndex = 0;
                }
                // Slot 20 repeats the same lookup and category binding for the third holder, using
                // the TH-prefixed properties and cbcTHFatcaCategory.
                var lcFatcaTH = DeCompressor.Execute<List<ThirdHolderFatcaDetailsSC>>(lcUcc[20].ListItem, "");
                if (lcFatcaTH.Count > 0)
                {
                    THFatcaDetailsContext = lcFatcaTH[0];
                    var lstAddtype = _static.AddressType;
                    var lstCorpService = _static.CorpServices;
                    var lstExchName = _static.ExchangeName;
                    var _GetAddressCode = ReturnCodeDesc(lcFatcaTH[0].THAddressTypeCode.ToString());
                    var _GetCorpServiceCode = ReturnCodeDesc(lcFatcaTH[0].THCorpServicesCode.ToString());
                    var _GetAddTypeName = lstAddtype.Where(i => i.DisplayMember == _GetAddressCode.ToString()).ToList();
                    var _Corpname = lstCorpService.Where(i => i.DisplayMember == _GetCorpServiceCode.ToString()).ToList();
                    var _exchange = lstExchName.Where(i => i.DisplayMember == lcFatcaTH[0].THListedExch.ToString()).ToList();
                    if (_GetAddTypeName.Count > 0)
                        THFatcaDetailsContext.cTHAddresstype = _GetAddTypeName.FirstOrDefault().DisplayMember.ToString();
                    if (_Corpname.Count > 0)
                        THFatcaDetailsContext.cTHCorposervice = _Corpname.FirstOrDefault().DisplayMember.ToString();
                    if (_exchange.Count > 0)
                        THFatcaDetailsContext.cTHListedExch = _exchange.FirstOrDefault().DisplayMember.ToString();
                    var _category = _fatcaCategory.Where(i => i.CUccCategoryDesc.ToString().Trim() == cboClientCat.Text);

                    List<ClientUccCategoryMasterSC> lstCategory = new List<ClientUccCategoryMasterSC>();
                    lstCategory.AddRange(_category.ToList<ClientUccCategoryMasterSC>());
                    cbcTHFatcaCategory.ItemsSource = lstCategory;
                    cbcTHFatcaCategory.DisplayMember = "TaxStatusDesc";
                    cbcTHFatcaCategory.ValueMember = "TaxStatusDesc";
                    cbcTHFatcaCategory.SelectedIndex = 0;
                }
                // Slot 22 carries the central KYC record, which becomes CentralKycDetailContext.
                // getvalue is applied to each stored code before lookup, and a null or empty
                // result skips that combo entirely.
                var lcCentralKyc = DeCompressor.Execute<List<CentralKycDetailsSC>>(lcUcc[22].ListItem, "");
                if (lcCentralKyc.Count > 0)
                {
                    CentralKycDetailContext = lcCentralKyc[0];
                    var lstAccountTypeHolder = _static.AccountTypeHolder;
                    var lstAddtype = _static.AddressType;
                    var lstRiskCategory = _static.RiskCategory;
                    var lcAccountTypeCode = getvalue(lcCentralKyc[0].CAccountTypeCode);
                    var lcAddresstype = getvalue(lcCentralKyc[0].cCorAddressTypeCode);
                    var lcperAddresstype = getvalue(lcCentralKyc[0].cPerAddressTypeCode);
                    var lcRiskcate = getvalue(lcCentralKyc[0].cRiskCategoryCode);
                    // Each block below checks that the value appears as a DisplayMember in its
                    // static list before writing it to the combo's Text. When it matches, the text
                    // ends up equal to the looked-up value itself.
                    if (!string.IsNullOrEmpty(lcAccountTypeCode))
                    {
                        var _lstAccountTypeHolder = lstAccountTypeHolder.Where(i => i.DisplayMember == lcAccountTypeCode).ToList();
                        cbcAccountType.Text = _lstAccountTypeHolder.FirstOrDefault().DisplayMember.ToString();
                    }
                    if (!string.IsNullOrEmpty(lcAddresstype))
                    {
                        var _lstAddtype = lstAddtype.Where(i => i.DisplayMember == lcAddresstype).ToList();
                        cbcCorAddressType.Text = _lstAddtype.FirstOrDefault().DisplayMember.ToString();
                    }
                    // Correspondence and permanent address types are both checked against the same
                    // static AddressType list but go to different combos.
                    if (!string.IsNullOrEmpty(lcperAddresstype))
                    {
                        var _lstAddtype = lstAddtype.Where(i => i.DisplayMember == lcperAddresstype).ToList();
                        cbcPerAddressType.Text = _lstAddtype.FirstOrDefault().DisplayMember.ToString();
                    }
                    if (!string.IsNullOrEmpty(lcRiskcate))
                    {
                        var _lstRiskCategory = lstRiskCategory.Where(i => i.DisplayMember == lcRiskcate).ToList();
                        cbcRiskCategory.Text = _lstRiskCategory.FirstOrDefault().DisplayMember.ToString();
                    }
                }

                // Slot 25 carries non-individual FATCA details and is the last slot read. It is
                // only assigned to NonIndFatcaDetailsContext.
                var lcNonInd = DeCompressor.Execute<List<NonIndFatcaDetailsSC>>(lcUcc[25].ListItem, "");
                if (lcNonInd.Count > 0)
                {
                    NonIndFatcaDetailsContext = lcNonInd[0];
                }
            }
            catch (Exception ex)
            {
                // The exception is logged with its message, stack trace and this method's name,
                // and is not rethrown. The caller sees a normal return, and controls filled before
                // the failing step keep their new values while later ones keep their old ones.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }

}
