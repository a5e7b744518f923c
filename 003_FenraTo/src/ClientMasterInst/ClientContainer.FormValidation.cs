/*
 * Keeps the client-master forms consistent with each other while a record is being inserted or
 * updated, and fetches the current record from the master service otherwise. validation receives
 * the full type name of the active form and, only in the Inserted or Updated state, copies values
 * between forms and enables, disables or locks their controls through shared fields such as
 * _ClientInformation, _OtherDetails and _ExtraDetails. GetCurrRecord works only outside those two
 * states: it starts an asynchronous ClientMasterInfo request whose result is handled by
 * _ClientProxy_ClientMasterInfoCompleted. Several form fields are null-checked before use, and a
 * block is skipped when its forms are null.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using Model;
using DevExpress.Xpf.Printing;

namespace FenraTo.ClientMasterInst
{
    public partial class ClientContainer
    {
        /// <summary>
        /// Runs after the user moves to a form, keyed by that form's full type name. Each branch
        /// pushes values or control states from other forms into the forms it names.
        /// </summary>
        public void validation(string _ActiveForm)
        {
            // The check uses the string form of the CRUD state, with a non-short-circuit OR. In
            // any state other than Inserted or Updated, the whole method does nothing.
            if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
            {
                IEnumerable<ClientUccCategoryMasterSC> uccCatFill;
                List<ClientUccCategoryMasterSC> lstFiltered;

                // The names are compared exactly, so a form name that differs only in case or
                // namespace matches no branch.
                if (_ActiveForm.ToString() == "FenraTo.ClientMasterInst.FatcaDetails")
                {
                    string _objUccCategory = _ClientInformation.ClientInformationContext.Uccclientcategory;
                    // This is true for any non-null category, blank text included, and false only
                    // for null. A blank category then falls into the non-Individual branch of the
                    // filter.
                    if (_objUccCategory != null || !string.IsNullOrWhiteSpace(_objUccCategory))
                    {
                        // "Individual" keeps only tax status codes 44 and 45. Any other category
                        // drops those two codes, except "IND", whose last clause lets every entry
                        // through. Example: category "Corporate" with codes 01, 44 and 45 leaves
                        // only 01.
                        uccCatFill = _ClientInformation._fatcaCategory.Where(s => (_objUccCategory == "Individual" && (s.TaxStatusCode == "44" || s.TaxStatusCode == "45")) || (_objUccCategory != "Individual" && s.TaxStatusCode != "44" && s.TaxStatusCode != "45") || (_objUccCategory == "IND"));
                        lstFiltered = new List<ClientUccCategoryMasterSC>();
                        lstFiltered.AddRange(uccCatFill.ToList());
                        _FatcaDetails.cbcFatcaCategory.ItemsSource = lstFiltered;
                        _FatcaDetails.cbcFatcaCategory.DisplayMember = "TaxStatusDesc";
                        _FatcaDetails.cbcFatcaCategory.ValueMember = "TaxStatusDesc";
                        // Shows and stores the description text rather than the code, and
                        // preselects the first filtered entry.
                        _FatcaDetails.cbcFatcaCategory.SelectedIndex = 0;
                    }
                }

                if (_ActiveForm.ToString() == "FenraTo.ClientMasterInst.SecondHolderFatcaDetails")
                {
                    string _objUccCategory = _ClientInformation.ClientInformationContext.Uccclientcategory;
                    if (_objUccCategory != null || !string.IsNullOrWhiteSpace(_objUccCategory))
                    {
                        // Same filter as the first-holder branch, applied to the second holder's
                        // FATCA combo.
                        uccCatFill = _ClientInformation._fatcaCategory.Where(s => (_objUccCategory == "Individual" && (s.TaxStatusCode == "44" || s.TaxStatusCode == "45")) || (_objUccCategory != "Individual" && s.TaxStatusCode != "44" && s.TaxStatusCode != "45") || (_objUccCategory == "IND"));
                        lstFiltered = new List<ClientUccCategoryMasterSC>();
                        lstFiltered.AddRange(uccCatFill.ToList());
                        _ShFatcaDetails.cbcFatcaCategory.ItemsSource = lstFiltered;
                        _ShFatcaDetails.cbcFatcaCategory.DisplayMember = "TaxStatusDesc";
                        _ShFatcaDetails.cbcFatcaCategory.ValueMember = "TaxStatusDesc";
                        _ShFatcaDetails.cbcFatcaCategory.SelectedIndex = 0;
                    }
                }
                if (_ActiveForm.ToString() == "FenraTo.ClientMasterInst.ThirdHolderFatcaDetails")
                {
                    string _objUccCategory = _ClientInformation.ClientInformationContext.Uccclientcategory;
                    if (_objUccCategory != null || !string.IsNullOrWhiteSpace(_objUccCategory))
                    {
                        // Same filter again, applied to the third holder's FATCA combo.
                        uccCatFill = _ClientInformation._fatcaCategory.Where(s => (_objUccCategory == "Individual" && (s.TaxStatusCode == "44" || s.TaxStatusCode == "45")) || (_objUccCategory != "Individual" && s.TaxStatusCode != "44" && s.TaxStatusCode != "45") || (_objUccCategory == "IND"));
                        lstFiltered = new List<ClientUccCategoryMasterSC>();
                        lstFiltered.AddRange(uccCatFill.ToList());
                        _ThFatcaDetails.cbcFatcaCategory.ItemsSource = lstFiltered;
                        _ThFatcaDetails.cbcFatcaCategory.DisplayMember = "TaxStatusDesc";
                        _ThFatcaDetails.cbcFatcaCategory.ValueMember = "TaxStatusDesc";
                        _ThFatcaDetails.cbcFatcaCategory.SelectedIndex = 0;
                    }
                }
                // These four forms share one block, so leaving any of them re-applies every rule
                // below that has its forms loaded.
                if (_ActiveForm.ToString() == "FenraTo.ClientMasterInst.OtherDetails" | _ActiveForm.ToString() == "FenraTo.ClientMasterInst.ExtraDetails" | _ActiveForm.ToString() == "FenraTo.ClientMasterInst.BrokerageIII" | _ActiveForm.ToString() == "FenraTo.ClientMasterInst.ProductSegment")
                {
                    if (_ExtraDetails != null && _OtherDetails != null)
                    {
                        // IsChecked is a nullable bool. When it is null, neither branch runs and
                        // the IBT checkboxes keep their current state.
                        if (_OtherDetails.chkInternetTrading.IsChecked == true)
                        {
                            _ExtraDetails.chkIBTDietClient.IsEnabled = true;
                            _ExtraDetails.chkIBTMobileClient.IsEnabled = true;
                            _ExtraDetails.chkIBTTabletClient.IsEnabled = true;
                            _ExtraDetails.chkIBTWebPortal.IsEnabled = true;
                            // Enabling internet trading also ticks the web portal option.
                            // Disabling it clears that option.
                            _ExtraDetails.chkIBTWebPortal.IsChecked = true;
                        }
                        else if (_OtherDetails.chkInternetTrading.IsChecked == false)
                        {
                            _ExtraDetails.chkIBTDietClient.IsEnabled = false;
                            _ExtraDetails.chkIBTMobileClient.IsEnabled = false;
                            _ExtraDetails.chkIBTTabletClient.IsEnabled = false;
                            _ExtraDetails.chkIBTWebPortal.IsEnabled = false;
                            _ExtraDetails.chkIBTWebPortal.IsChecked = false;
                        }
                    }
                    if (_OtherDetails != null && _BrokerageIII != null)
                    {
                        // If any one of the institution, FII, warehousing or NRI flags is set, the
                        // STT charge checkbox stays editable.
                        if (_OtherDetails.OtherDetailContext.Cinstitutionclient | _OtherDetails.OtherDetailContext.Cfiiclient | _OtherDetails.OtherDetailContext.Cwarehousingclient | _OtherDetails.OtherDetailContext.Nriclient)
                        {
                            _BrokerageIII.chkChargeSTT.IsReadOnly = false;
                        }
                        else if (!_OtherDetails.OtherDetailContext.Cinstitutionclient | !_OtherDetails.OtherDetailContext.Cfiiclient | !_OtherDetails.OtherDetailContext.Cwarehousingclient | _OtherDetails.OtherDetailContext.Nriclient)
                        {
                            // Control reaches here only when all four flags are false, so this
                            // condition always holds once reached. The checkbox is then locked and
                            // unticked.
                            _BrokerageIII.chkChargeSTT.IsReadOnly = true;
                            _BrokerageIII.chkChargeSTT.IsChecked = false;
                        }

                    }
                    if (_ExtraDetails != null)
                    {
                        // The decision uses the combo's displayed text. The KRADetailsI branch
                        // below sets the same two fields from the PAN and category, so whichever
                        // branch ran last decides their state.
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
                    if (_ProductDetails != null)
                    {
                        // A blank agreement date leaves the segment grid unchanged.
                        if (!string.IsNullOrWhiteSpace(_ExtraDetails.dtAgreementDate.DisplayText))
                        {
                            // The text must match dd/MM/yyyy exactly. Otherwise ParseExact throws
                            // a FormatException, which nothing in this method catches.
                            DateTime txtValueDate = DateTime.ParseExact(_ExtraDetails.dtAgreementDate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                            // Writes the same date into every visible row. A grid with zero
                            // visible rows gets no writes.
                            for (int i = 0; i <= _ProductDetails.grdSegment.VisibleRowCount - 1; i++)
                            {
                                _ProductDetails.grdSegment.SetCellValue(i, "Dtagreementdate", txtValueDate);
                            }
                        }
                    }

                }

                // This chain is separate from the block above. Its else-if branches are tested
                // only when the form is neither OtherDetails nor BillingDetails.
                if (_ActiveForm.ToString() == "FenraTo.ClientMasterInst.OtherDetails" | _ActiveForm.ToString() == "FenraTo.ClientMasterInst.BillingDetails")
                {
                    if (_BillDetails != null)
                    {
                        if (_OtherDetails != null)
                        {
                            if (!string.IsNullOrWhiteSpace(_BillDetails.BillDetailsContext.Ccashmarginac))
                            {
                                // Post-span margin can be chosen only when a cash margin account
                                // is entered. Clearing the account also unticks the option.
                                _OtherDetails.chkPostSpanMargin.IsEnabled = true;
                            }
                            else
                            {
                                _OtherDetails.chkPostSpanMargin.IsEnabled = false;
                                _OtherDetails.chkPostSpanMargin.IsChecked = false;
                            }
                        }
                    }
                }
                else if (_ActiveForm.ToString() == "FenraTo.ClientMasterInst.KRADetailsI")
                {
                    // Copies the nationality description to the lookup's text and both the
                    // description and code into the KRA context, so the two match
                    // ClientInformation.
                    _KRADetails1.leNationality.Text = ClientInformationContext.Cnationalitydesc;
                    KRADetails1Context.Cnationalitydesc = ClientInformationContext.Cnationalitydesc;
                    KRADetails1Context.Cnationalitycode = ClientInformationContext.Cnationalitycode;
                    // Only the exact description "OTHERS" opens the free-text field. Any other
                    // value locks and disables it.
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
                    // Takes the fourth character of the PAN text. Blank text or text shorter than
                    // four characters yields an empty string, which never matches "P".
                    var _panCardValue = !string.IsNullOrWhiteSpace(_ClientInformation.txtPanCard.Text) && _ClientInformation.txtPanCard.Text.Length > 3 ? _ClientInformation.txtPanCard.Text.Substring(3, 1) : string.Empty;
                    // A PAN whose fourth character is "P", or the "Individual" category, marks the
                    // entity as individual ("I"). Either condition alone is enough. Everything
                    // else becomes "N" and unlocks the company fields.
                    if (_panCardValue == "P" | ClientInformationContext.Uccclientcategory == "Individual")
                    {
                        KRADetails1Context.Centitycode = "I";
                        _KRADetails1.leCompanyStatus.IsEnabled = false;
                        _KRADetails1.dtbusinessdt.IsEnabled = false;
                        _KRADetails1.cbcCorpCinFlag.IsEnabled = false;
                        _KRADetails1.cbccorpcinno.IsEnabled = false;
                        _KRADetails1.txtincorplace.IsEnabled = false;

                        if (_ExtraDetails != null)
                        {
                            _ExtraDetails.ctxtNameofNonindclient.IsReadOnly = true;
                            _ExtraDetails.ctxtNameofContactPerson.IsReadOnly = true;
                        }
                    }
                    else
                    {
                        KRADetails1Context.Centitycode = "N";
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
                }
                else if (_ActiveForm.ToString() == "FenraTo.ClientMasterInst.BankDetails")
                {
                    // Only the first bank row receives the full name as the RTGS name. The cheque
                    // name is overwritten with the same text.
                    _BankDetails.gridConBankDetails.SetCellValue(0, "Crtgsname", _ClientInformation.txtFullName.Text);
                    _BankDetails.ctxtchequename.Text = _ClientInformation.txtFullName.Text;
                }
                else if (_ActiveForm.ToString() == "FenraTo.ClientMasterInst.GroupingDetails")
                {
                    if (_GroupingDetails != null)
                    {
                        // Same fourth-character extraction as in the KRA branch. Short or blank
                        // PAN text gives an empty value, which enables the grouping controls.
                        var _panCardValue = !string.IsNullOrWhiteSpace(_ClientInformation.txtPanCard.Text) && _ClientInformation.txtPanCard.Text.Length > 3 ? _ClientInformation.txtPanCard.Text.Substring(3, 1) : string.Empty;
                        if (_panCardValue == "P")
                        {
                            // The reference grid's rows are unbound before it is disabled. The
                            // else branch re-enables the controls but does not reassign
                            // ItemsSource.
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
                else if (_ActiveForm.ToString() == "FenraTo.ClientMasterInst.RemissierDetails")
                {
                    // Remissier checks are delegated entirely to _CheckRemisserDetails.
                    _CheckRemisserDetails();
                }
            }
        }

        #region CURRENT RECORD

        /// <summary>
        /// Loads a client master record by record number and client code, with the category fixed
        /// as "INST". The result arrives asynchronously through the completion handler, not through
        /// a return value.
        /// </summary>
        public void GetCurrRecord(int? nRecordNo, string cclientcode)
        {
            try
            {
                // Uses CurrCRUDState rather than UserAction.CrudState. While a record is in the
                // Inserted or Updated state, no fetch is started.
                if (CurrCRUDState != "Inserted" && CurrCRUDState != "Updated")
                {
                    // A new proxy is created on every call and stored in the shared field,
                    // replacing the previous one.
                    _ClientProxy = ServiceFactory.CreateMasterClient();
                    // The loading indicator is raised only when the tab is inactive or the record
                    // has changed.
                    if (!_TabContainer.TabActive || _RecordChange) IsLoading = true;
                    // The handler is attached before the asynchronous call starts, so it is in
                    // place when completion fires.
                    _ClientProxy.ClientMasterInfoCompleted += _ClientProxy_ClientMasterInfoCompleted;
                    _ClientProxy.ClientMasterInfoAsync(nRecordNo, cclientcode, "INST");
                }

            }
            catch (Exception ex)
            {

                // Failures are logged with message, stack trace and method name and are not
                // rethrown, so the caller sees no error and IsLoading may remain set.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name); 

            }
        }
        #endregion
    }
}
