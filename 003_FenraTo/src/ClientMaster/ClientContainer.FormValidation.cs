/*
 * Adjusts and cross-fills controls on the client master's sibling detail forms, and loads client
 * records from the master service. When the record is being inserted or updated, validation
 * compares the active form's full type-name string against fixed names and changes the forms this
 * container holds as fields, such as read-only flags, enabled states, default ticks and copied
 * values. GetCurrRecord clears the header fields and the client information context, then starts
 * an asynchronous load whose completion handler lives elsewhere in the class.
 * CreateClientInformation builds the client information form and then asks the service for the
 * ignore-PAN-verification flag. That call uses the existing _ClientProxy, so the proxy must be
 * created before CreateClientInformation runs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using Model;
using DevExpress.Xpf;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Editors;
using DevExpress.XtraReports.UI;
using System.Data;
using DevExpress.XtraReports.UserDesigner;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Takes the name of the form the user is on and updates the dependent forms to match. Most
        /// blocks check that the forms they touch are not null, because a tab's form may not have
        /// been created yet.
        /// </summary>
        public void validation(string _ActiveForm)
        {

            // CrudState is compared through its string form, so in any other state (for example
            // plain viewing) the method changes nothing.
            if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
            {
                #region _FatcaCategory
                // Fills the FATCA category combo from the categories whose CompanyFlag equals the
                // first character of the UCC category text. For example, a category of
                // "Individual" keeps only rows flagged "I".
                if (_ActiveForm.ToString() == "FenraTo.ClientMaster.FatcaDetails")
                {
                    var objUccCategory = _ClientInformation.ClientInformationContext.UccCategory;
                    // The whitespace check also guards the Substring(0, 1) below. A string that is
                    // not blank has at least one character, so the substring cannot go out of
                    // range.
                    if (!string.IsNullOrWhiteSpace(objUccCategory))
                    {                      
                        var _list = _ClientInformation._fatcaCategory.Where(u => u.CompanyFlag == this._ClientInformation.ClientInformationContext.UccCategory.Substring(0, 1).ToString()).ToList();             
                        // The filtered rows are copied into a new list, so each visit gives the
                        // combo a fresh ItemsSource instance.
                        var _newList = new List<ClientUccCategoryMasterSC>();
                        _newList.AddRange(_list.ToList());
                        _FatcaDetails.cbcFatcaCategory.ItemsSource = _newList;
                        // Display and value members are the same column, so the combo's value is
                        // the description text itself, and index 0 preselects the first filtered
                        // entry.
                        _FatcaDetails.cbcFatcaCategory.DisplayMember = "TaxStatusDesc";
                        _FatcaDetails.cbcFatcaCategory.ValueMember = "TaxStatusDesc";
                        _FatcaDetails.cbcFatcaCategory.SelectedIndex = 0;
                    }
                }

                // Same filtering as for the first holder, applied to the second holder's FATCA
                // combo.
                if (_ActiveForm.ToString() == "FenraTo.ClientMaster.SecondHolderFatcaDetails")
                {
                    var objUccCategory = _ClientInformation.ClientInformationContext.UccCategory;
                    if (!string.IsNullOrWhiteSpace(objUccCategory))
                    {                   
                        var _list = _ClientInformation._fatcaCategory.Where(u => u.CompanyFlag == this._ClientInformation.ClientInformationContext.UccCategory.Substring(0,1).ToString()).ToList();
                        var _newList = new List<ClientUccCategoryMasterSC>();
                        _newList.AddRange(_list.ToList());
                        _ShFatcaDetails.cbcFatcaCategory.ItemsSource = _newList;
                        _ShFatcaDetails.cbcFatcaCategory.DisplayMember = "TaxStatusDesc";
                        _ShFatcaDetails.cbcFatcaCategory.ValueMember = "TaxStatusDesc";
                        _ShFatcaDetails.cbcFatcaCategory.SelectedIndex = 0;
                    }
                }

                // Same filtering again, for the third holder's FATCA combo.
                if (_ActiveForm.ToString() == "FenraTo.ClientMaster.ThirdHolderFatcaDetails")
                {
                    var objUccCategory = _ClientInformation.ClientInformationContext.UccCategory;
                    if (!string.IsNullOrWhiteSpace(objUccCategory))
                    {
                       
                        var _list = _ClientInformation._fatcaCategory.Where(u => u.CompanyFlag == this._ClientInformation.ClientInformationContext.UccCategory.Substring(0, 1).ToString()).ToList();         
                        var _newList = new List<ClientUccCategoryMasterSC>();
                        _newList.AddRange(_list.ToList());
                        _ThFatcaDetails.cbcFatcaCategory.ItemsSource = _newList;
                        _ThFatcaDetails.cbcFatcaCategory.DisplayMember = "TaxStatusDesc";
                        _ThFatcaDetails.cbcFatcaCategory.ValueMember = "TaxStatusDesc";
                        _ThFatcaDetails.cbcFatcaCategory.SelectedIndex = 0;
                    }
                }
                #endregion _FatcaCategory

                #region Internet Trading
                // Runs when the user is on any of the four forms whose fields depend on each other
                // here, so the states are refreshed from whichever side the user visits.
                if (_ActiveForm.ToString() == "FenraTo.ClientMaster.OtherDetails" 
                    || _ActiveForm.ToString() == "FenraTo.ClientMaster.ExtraDetails"
                    || _ActiveForm.ToString() == "FenraTo.ClientMaster.BrokerageIII"
                    || _ActiveForm.ToString() == "FenraTo.ClientMaster.ProductSegment")
                {
                    if (_ExtraDetails != null && _OtherDetails != null)
                    {
                        // IsChecked is nullable, and an indeterminate internet-trading box matches
                        // neither branch, so the channel boxes keep their current state.
                        if (_OtherDetails.chkInternetTrading.IsChecked == true)
                        {
                            // Ticking internet trading enables all four channels and pre-ticks
                            // only the web portal.
                            _ExtraDetails.chkIBTDietClient.IsEnabled = true;
                            _ExtraDetails.chkIBTMobileClient.IsEnabled = true;
                            _ExtraDetails.chkIBTTabletClient.IsEnabled = true;
                            _ExtraDetails.chkIBTWebPortal.IsEnabled = true;
                            _ExtraDetails.chkIBTWebPortal.IsChecked = true;
                        }
                        else if (_OtherDetails.chkInternetTrading.IsChecked == false)
                        {
                            // Clearing internet trading disables all four channels but unticks
                            // only the web portal, so the other three keep whatever check state
                            // they had.
                            _ExtraDetails.chkIBTDietClient.IsEnabled = false;
                            _ExtraDetails.chkIBTMobileClient.IsEnabled = false;
                            _ExtraDetails.chkIBTTabletClient.IsEnabled = false;
                            _ExtraDetails.chkIBTWebPortal.IsEnabled = false;
                            _ExtraDetails.chkIBTWebPortal.IsChecked = false;
                        }
                    }
                }
                #endregion Internet Trading

                #region STT
                if (_ActiveForm.ToString() == "FenraTo.ClientMaster.OtherDetails"
                    || _ActiveForm.ToString() == "FenraTo.ClientMaster.ExtraDetails"
                    || _ActiveForm.ToString() == "FenraTo.ClientMaster.BrokerageIII"
                    || _ActiveForm.ToString() == "FenraTo.ClientMaster.ProductSegment")
                {
                    if (_OtherDetails != null && _BrokerageIII != null)
                    {
                        #region STT and Shareholder Deduction
                        // Charging STT can be edited only for institution, FII, warehousing or NRI
                        // clients. A null flag counts as not set, because the second condition
                        // uses != true.
                        if (_OtherDetails.OtherDetailContext.Cinstitutionclient == true
                             || _OtherDetails.OtherDetailContext.Cfiiclient == true
                             || _OtherDetails.OtherDetailContext.Cwarehousingclient == true
                             || _OtherDetails.OtherDetailContext.Nriclient == true)
                        {
                            _BrokerageIII.chkChargeSTT.IsReadOnly = false;
                        }
                        else if (_OtherDetails.OtherDetailContext.Cinstitutionclient != true
                             && _OtherDetails.OtherDetailContext.Cfiiclient != true
                             && _OtherDetails.OtherDetailContext.Cwarehousingclient != true
                             && _OtherDetails.OtherDetailContext.Nriclient != true)
                        {
                            _BrokerageIII.chkChargeSTT.IsReadOnly = true;
                            _BrokerageIII.chkChargeSTT.IsChecked = false;
                        }
                        #endregion STT and Shareholder Deduction
                    }
                }
                #endregion STT

                #region Extra Detail
                if (_ActiveForm.ToString() == "FenraTo.ClientMaster.OtherDetails"
                    || _ActiveForm.ToString() == "FenraTo.ClientMaster.ExtraDetails"
                    || _ActiveForm.ToString() == "FenraTo.ClientMaster.BrokerageIII"
                    || _ActiveForm.ToString() == "FenraTo.ClientMaster.ProductSegment")
                {
                    if (_ExtraDetails != null)
                    {

                        // This compares the combo's displayed text, not its value, so the
                        // contact-person and non-individual name fields open for any text other
                        // than exactly "Individual".
                        if (_ClientInformation.cbcUccCategory.Text != "Individual")
                        {
                            _ExtraDetails.ctxtNameofContactPerson.IsReadOnly = false;
                            _ExtraDetails.ctxtNameofNonindclient.IsReadOnly = false;
                        }
                        else
                        {
                            _ExtraDetails.ctxtNameofContactPerson.IsReadOnly = true;
                            _ExtraDetails.ctxtNameofNonindclient.IsReadOnly = true;
                        }
                    }
                }
                #endregion Extra Detail

                #region CashMargin
                // The post-span margin option depends on a cash margin being typed on the billing
                // form. The else-if chain below hangs off this test, so only one of the following
                // form branches runs per call.
                if (_ActiveForm.ToString() == "FenraTo.ClientMaster.OtherDetails" 
                    || _ActiveForm.ToString() == "FenraTo.ClientMaster.BillingDetails")
                {
                    if (_BillDetails != null && _OtherDetails != null)
                    {
                        #region Check whether cash margin is entered or not
                        // Any non-blank text counts as entered, whether or not it is numeric.
                        if (!string.IsNullOrWhiteSpace(_BillDetails.txtCashMargin.Text))
                        {
                            _OtherDetails.chkPostSpanMargin.IsEnabled = true;
                        }
                        else
                        {
                            // Clearing the cash margin also unticks post-span margin, so no ticked
                            // option is left behind while disabled.
                            _OtherDetails.chkPostSpanMargin.IsEnabled = false;
                            _OtherDetails.chkPostSpanMargin.IsChecked = false;
                        }
                        #endregion Check whether cash margin is entered or not
                    }
                }
                #endregion CashMargin

                #region KRA_I
                else if (_ActiveForm.ToString() == "FenraTo.ClientMaster.KRADetailsI")
                {
                    #region Nationality
                    // Nationality is taken from the client information context, so whatever was
                    // chosen there overwrites the KRA form's nationality on each visit.
                    _KRADetails1.leNationality.Text = ClientInformationContext.Cnationalitydesc;
                    KRADetails1Context.Cnationalitydesc = ClientInformationContext.Cnationalitydesc;
                    KRADetails1Context.Cnationalitycode = ClientInformationContext.Cnationalitycode;
                    // The free-text nationality field opens only for the exact description
                    // "OTHERS", and both read-only and enabled are set so that the field's two
                    // states stay consistent.
                    if (KRADetails1Context.Cnationalitydesc == "OTHERS")
                    {
                        _KRADetails1.txtOther.IsReadOnly = false;
                        _KRADetails1.txtOther.IsEnabled = true;
                    }
                    else
                    {
                        _KRADetails1.txtOther.IsReadOnly = true;
                        _KRADetails1.txtOther.IsEnabled = false;
                    }
                    #endregion Nationality

                    #region EntityType
                    // Takes the fourth character of the PAN (index 3). For "ABCP...", lcCheckValue
                    // is "P". The Length > 3 test keeps Substring(3, 1) in range, and a shorter or
                    // blank PAN gives an empty string.
                    string lcCheckValue = !string.IsNullOrWhiteSpace(_ClientInformation.txtPanCard.Text) && _ClientInformation.txtPanCard.Text.Length > 3 ? _ClientInformation.txtPanCard.Text.Substring(3, 1) : string.Empty;
                    // A blank PAN, a "P" fourth character, or the categories "Individual" or
                    // "Alternate Investment Fund" all make the KRA entity individual. Any one of
                    // these is enough.
                    if (string.IsNullOrWhiteSpace(_ClientInformation.txtPanCard.Text) || (lcCheckValue == "P") || ClientInformationContext.Uccclientcategory == "Individual" || ClientInformationContext.Uccclientcategory == "Alternate Investment Fund")
                    {
                        KRADetails1Context.Centitycode = "I"; // Disable
                        _KRADetails1.leCompanyStatus.IsEnabled = false;
                        _KRADetails1.dtbusinessdt.IsEnabled = false;
                        _KRADetails1.cbcCorpCinFlag.IsEnabled = false;
                        _KRADetails1.cbccorpcinno.IsEnabled = false;
                        _KRADetails1.txtincorplace.IsEnabled = false;
                        // This overrides the read-only state set by the extra-detail block, using
                        // the PAN and category rules instead of the combo text. The state from the
                        // form visited most recently is the one that stays.
                        if (_ExtraDetails != null)
                        {
                            _ExtraDetails.ctxtNameofNonindclient.IsReadOnly = true;
                            _ExtraDetails.ctxtNameofContactPerson.IsReadOnly = true;
                        }

                    }
                    else
                    {
                        // Every other case is a non-individual entity, which opens the company
                        // status, business date, CIN and place-of-incorporation fields.
                        KRADetails1Context.Centitycode = "N"; // Enable
                        _KRADetails1.leCompanyStatus.IsEnabled = true;
                        _KRADetails1.dtbusinessdt.IsEnabled = true;
                        _KRADetails1.cbcCorpCinFlag.IsEnabled = true;
                        _KRADetails1.cbccorpcinno.IsEnabled = true;
                        _KRADetails1.txtincorplace.IsEnabled = true;
                        if (_ExtraDetails != null)
                        {
                            _ExtraDetails.ctxtNameofNonindclient.IsReadOnly = false;
                            _ExtraDetails.ctxtNameofContactPerson.IsReadOnly = false;
                        }
                    }
                    #endregion EntityType
                }
                #endregion KRA_I

                #region KRA_II

                else if (_ActiveForm.ToString() == "FenraTo.ClientMaster.KRADetailsII")
                {
                    if (_KRADetailsII != null)
                    {
                        // Each proof code is empty when the first KRA form is missing or its
                        // lookup is blank. Otherwise the selected item is cast to its proof type
                        // and its code is read. An empty code matches no case below, so nothing is
                        // copied.
                        string lcProof = _KRADetails1 != null ? string.IsNullOrWhiteSpace(_KRADetails1.leAddressProof.Text) ? string.Empty : ((Model.getKraAddressProofSC)_KRADetails1.leAddressProof.SelectedItemValue).Caddressproofcode : string.Empty;
                        string lcCorProof = _KRADetails1 != null ? string.IsNullOrWhiteSpace(_KRADetails1.leCorrAddressProof.Text) ? string.Empty : ((Model.getKraCorAddressProofSC)_KRADetails1.leCorrAddressProof.SelectedItemValue).CCoraddressproofcode : string.Empty;
                        // Copies the correspondence proof's reference and date into the KRA II
                        // field that matches its code. Codes without a case, such as "03", leave
                        // every field untouched. The cases read _KRADetails1 directly, but that is
                        // safe here: when it is null, the code is empty and no case runs.
                        switch (lcCorProof)
                        {
                            #region CorAddProof
                            case "01":
                                _KRADetailsII.ctxtPassportNo.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtofpassportissue.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "02":
                                _KRADetailsII.txtlicenseno.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtoflicenseissue.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "06":
                                _KRADetailsII.txtvoterid.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtofvoteridissue.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "07":
                                _KRADetailsII.txtrationcardno.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtofrationcard.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "08":
                                _KRADetailsII.txtleaseno.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtoflease.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "09":
                                _KRADetailsII.txttelprovider.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtoftelbillno.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "10":
                                _KRADetailsII.txtelecbillno.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtofelectbillno.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "11":
                                _KRADetailsII.txtgasbillno.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtofgasbill.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "12":
                                _KRADetailsII.txtregno.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtregidate.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "13":
                                _KRADetailsII.txtbillmaintno.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtofbillmaint.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "14":
                                _KRADetailsII.txtpolicyno.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtofpolicy.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "30":
                                _KRADetailsII.txtagreementno.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtofagreement.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            case "32":
                                _KRADetailsII.txtotherbillno.Text = KRADetails1Context.Cpfraddressproofrefid;
                                _KRADetailsII.dtofbillother.Text = _KRADetails1.dtaddressproofdate.Text;
                                break;
                            default:
                                break;
                                #endregion CorAddProof
                        }
                        // The main address proof is applied after the correspondence proof. When
                        // both use the same code, its reference (Caddressproofrefid) and date
                        // (dtproofdate) overwrite the values just written for the same field.
                        switch (lcProof)
                        {
                            #region KyccAddProof
                            case "01":
                                _KRADetailsII.ctxtPassportNo.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtofpassportissue.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "02":
                                _KRADetailsII.txtlicenseno.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtoflicenseissue.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "06":
                                _KRADetailsII.txtvoterid.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtofvoteridissue.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "07":
                                _KRADetailsII.txtrationcardno.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtofrationcard.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "08":
                                _KRADetailsII.txtleaseno.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtoflease.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "09":
                                _KRADetailsII.txttelprovider.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtoftelbillno.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "10":
                                _KRADetailsII.txtelecbillno.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtofelectbillno.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "11":
                                _KRADetailsII.txtgasbillno.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtofgasbill.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "12":
                                _KRADetailsII.txtregno.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtregidate.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "13":
                                _KRADetailsII.txtbillmaintno.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtofbillmaint.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "14":
                                _KRADetailsII.txtpolicyno.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtofpolicy.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "30":
                                _KRADetailsII.txtagreementno.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtofagreement.Text = _KRADetails1.dtproofdate.Text;
                                break;
                            case "32":
                                _KRADetailsII.txtotherbillno.Text = KRADetails1Context.Caddressproofrefid;
                                _KRADetailsII.dtofbillother.Text = _KRADetails1.dtproofdate.Text;
                                break;
                                #endregion KyccAddProof
                        }
                    }

                }
                #endregion KRA_II

                #region BankDetail
                else if (_ActiveForm.ToString() == "FenraTo.ClientMaster.BankDetails")
                {
                    // Runs for every license value except this one, and fills the bank defaults
                    // from the client's full name.
                    if (app.lcLicVal != "CUB-000001")
                    {
                        // Only the first grid row (index 0) is read. A blank RTGS name there is
                        // replaced with the full name, and an existing one is written back
                        // unchanged.
                        var _fullNameChequePrintingName = Convert.ToString(_BankDetails.gridConBankDetails.GetCellValue(0, "Crtgsname"));
                        _BankDetails.gridConBankDetails.SetCellValue(0, "Crtgsname", string.IsNullOrEmpty(_fullNameChequePrintingName) ? _ClientInformation.txtFullName.Text : _fullNameChequePrintingName);
                        // The cheque printing name falls back to the full name when the cheque
                        // name box is empty. It is set on the context, not on the text box.
                        _BankDetails.BankDpDetailContext.cchequprintname = string.IsNullOrEmpty(_BankDetails.ctxtchequename.Text) ? _ClientInformation.txtFullName.Text : _BankDetails.ctxtchequename.Text;
                    }
                }
                #endregion BankDetail

                #region MyRegion
                else if (_ActiveForm.ToString() == "FenraTo.ClientMaster.GroupingDetails")
                {
                    if (_GroupingDetails != null)
                    {
                        // Same PAN fourth-character test as the KRA entity rule above.
                        var lcCheckValue = !string.IsNullOrWhiteSpace(_ClientInformation.txtPanCard.Text) && _ClientInformation.txtPanCard.Text.Length > 3 ? _ClientInformation.txtPanCard.Text.Substring(3, 1) : string.Empty;
                        if (lcCheckValue == "P")
                        {
                            // For a "P" PAN the reference grid is emptied and locked together with
                            // the directors and partners fields. The else branch only re-enables
                            // them and does not restore the grid's ItemsSource.
                            _GroupingDetails.grdRefMaster.ItemsSource = null;
                            _GroupingDetails.grdRefMaster.IsEnabled = false;
                            _GroupingDetails.ctxtNoDirectors.IsEnabled = false;
                            _GroupingDetails.ctxtPartners.IsEnabled = false;
                        }
                        else
                        {
                            _GroupingDetails.grdRefMaster.IsEnabled = true;
                            _GroupingDetails.ctxtNoDirectors.IsEnabled = true;
                            _GroupingDetails.ctxtPartners.IsEnabled = true;
                        }
                    }
                }
                #endregion MyRegion

                else if (_ActiveForm.ToString() == "FenraTo.ClientMaster.RemissierDetails")
                {
                    // Checks for the remisier form are delegated entirely to
                    // _CheckRemisserDetails.
                    _CheckRemisserDetails();
                }
            }

        }

        #region RecordOperation
        /// <summary>
        /// Loads a client by code. A null or empty code does nothing. The header fields and the
        /// client information context are cleared first, so values from the previously shown client
        /// do not remain while the asynchronous call runs.
        /// </summary>
        public void GetCurrRecord(int? nRecordNo, string cclientcode)
        {
            try
            {
                if (!string.IsNullOrEmpty(cclientcode))
                {
                    ClientContainerContext.Backofficeid1 = string.Empty;
                    ClientContainerContext.Fullname1 = string.Empty;
                    ClientContainerContext.Terminalid1 = string.Empty;
                    ClientContainerContext.Branchcode1 = string.Empty;
                    ClientContainerContext.CIvrCode = string.Empty;
                    _ClientInformation.ClientInformationContext = new ClientInformationSC();
                    // A new proxy is created on each call, and the completion handler is attached
                    // to it before the call starts, so the result of this request reaches
                    // _ClientProxy_ClientMasterInfoCompleted.
                    _ClientProxy = ServiceFactory.CreateMasterClient();
                    // The loading flag is raised only when the tab is not active or the record is
                    // changing.
                    if (!_TabContainer.TabActive || _RecordChange) { IsLoading = true; }
                    _ClientProxy.ClientMasterInfoCompleted += new EventHandler<FenraTo.MasterProxy.ClientMasterInfoCompletedEventArgs>(_ClientProxy_ClientMasterInfoCompleted);
                    _ClientProxy.ClientMasterInfoAsync(0, cclientcode.ToString(), "");
                }
            }
            catch (Exception ex)
            {
                // Exceptions are written to the error log with the method name and are not
                // rethrown, so the caller sees no failure.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion RecordOperation
        #region PanNoVerification
        /// <summary>
        /// Order matters here. _ClientInformation is created first, so the ignore-flag completion
        /// handler has a context to write into. The verification handler is then attached so a
        /// verified name can flow to the KRA form.
        /// </summary>
        private void CreateClientInformation()
        {
            _ClientInformation = new ClientInformation(_HeadingDetails);
            GetIgnorePanVerification();
            _ClientInformation.PanNoVerified += new EventHandler(_ClientInformation_PanNoVerified);
        }
        /// <summary>
        /// After a PAN is verified, copies the name returned by the verification into the KRA
        /// context. If the KRA form or its context does not exist yet, the name is not copied.
        /// </summary>
        void _ClientInformation_PanNoVerified(object sender, EventArgs e)
        {
            if (_KRADetails1 != null && _KRADetails1.KRADetails1Context != null)
                _KRADetails1.KRADetails1Context.CNameasperPan = _ClientInformation.ClientInformationContext.NameAsPerPanNoVerification;

        }
        /// <summary>
        /// Subscribes before starting the call so the completion event cannot be missed. It relies
        /// on _ClientProxy already existing.
        /// </summary>
        private void GetIgnorePanVerification()
        {
            _ClientProxy.IgnorePanVerificationCompleted += new EventHandler<FenraTo.MasterProxy.IgnorePanVerificationCompletedEventArgs>(_ClientProxy_IgnorePanVerificationCompleted);
            _ClientProxy.IgnorePanVerificationAsync();
        }

        void _ClientProxy_IgnorePanVerificationCompleted(object sender, FenraTo.MasterProxy.IgnorePanVerificationCompletedEventArgs e)
        {
            // The handler detaches itself first. Delegate equality compares the target and the
            // method, so the newly built delegate removes the original one, and repeated requests
            // do not pile up handlers.
            _ClientProxy.IgnorePanVerificationCompleted -= new EventHandler<FenraTo.MasterProxy.IgnorePanVerificationCompletedEventArgs>(_ClientProxy_IgnorePanVerificationCompleted);
            // On a service error, or on a blank result, the flag keeps its previous value.
            // Otherwise "Y" sets IgnorePanNoVerification to true and any other text sets it to
            // false.
            if (e.Error == null)
            {
                if (!string.IsNullOrWhiteSpace(e.Result))
                    if (_ClientInformation != null && _ClientInformation.ClientInformationContext != null)
                        _ClientInformation.ClientInformationContext.IgnorePanNoVerification = e.Result == "Y" ? true : false;
            }
        }
        #endregion PanNoVerification
    }
}
