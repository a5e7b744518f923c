/*
 * Tears down the UCC details control and keeps two free-text fields in step with their codes.
 * Dispose detaches the handlers wired to the search window, validators, combo and lookup editors,
 * tab control and two service proxies, aborts those proxies, and drops references to lists,
 * helpers and the data context. Many fields are nulled along the way, so any code reaching the
 * control after Dispose, including a second Dispose, meets null references. The two LostFocus
 * handlers unlock an "other" field only while the matching combo holds one exact code, and lock
 * and blank it otherwise.
 */
#region NameSpaces
using System;
using System.ComponentModel;
using System.Windows;
using AppControls;
using DevExpress.Mvvm;
using DevExpress.Mvvm.UI;
using DevExpress.Mvvm.DataAnnotations;
using TalteTra;
using Model;
using FenraTo.Master;
using FenraTo.MasterProxy;
using System.Windows.Controls;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Grid;
using System.Windows.Input;
using System.Security.Cryptography;
#endregion
namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class cliUccDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Each `-=` builds a new delegate, and C# delegate equality compares target and method, so
        /// it removes the handler added earlier with the same method on this instance. Removing a
        /// handler that is not subscribed leaves the event unchanged. Dispose is meant to run once:
        /// gcSearch and tabControl are nulled near the end, so a second call would throw
        /// NullReferenceException at the first gcSearch line.
        /// </summary>
        public void Dispose()
        {
            // gcSearch is detached first while it is still non-null, because it is set to null
            // further down after all four of its events are cleared.
            gcSearch.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            txtEntity.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtEntity_Validate);
            gcSearch.Closed -= new EventHandler(gcSearch_Closed);
            gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
            cboClientCat.SelectedIndexChanged -= new RoutedEventHandler(cboClientCat_SelectedIndexChanged);
            // One shared ComboBoxKeyEvent method serves all these combos, so it has to be removed
            // from each combo's KeyDown event separately. Detaching it from one combo leaves the
            // others still subscribed.
            cboamlcategory.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cboClientCat.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbocorflag.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cboCorraddproof.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbomainaddproof.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopCompanyStatus.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopDocumentSubmitted.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopIDProof.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopNationality.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopOccupation.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopOtherNationality.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopPanCopyAttch.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopPanExemptCategory.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopPanExempted.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopResiProof.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbopResiStatus.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbouccrequired.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            lePanRelation.SelectedIndexChanged -= new RoutedEventHandler(lePanRelation_SelectedIndexChanged);
            lePanRelation.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lePanRelation_PopupClosed);
            dtdeclaration.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtdeclaration_Validate);
            dttxtpassport.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dttxtpassport_Validate);
            dttxtxp.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dttxtxp_Validate);
            // Assigning null clears only this field. Any other reference to the same editor, such
            // as its parent in the visual tree, is unaffected.
            txtnameasperpan = null;
            // These two SelectedIndexChanged handlers are removed again further down. The second
            // removal finds nothing left to remove and changes nothing.
            cbcAccountType.SelectedIndexChanged -= new RoutedEventHandler(cbcAccountType_SelectedIndexChanged);
            cbcAccountTypeFlag.SelectedIndexChanged -= new RoutedEventHandler(cbcAccountTypeFlag_SelectedIndexChanged);
            // cbopIDProof, cbopPanExemptCategory, cbopOccupation and cbopCompanyStatus also had
            // KeyDown removed above. Every event on a control is a separate subscription, and each
            // needs its own removal.
            cbopIDProof.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbopIDProof_PopupClosed);
            cbopPanExemptCategory.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbopPanExemptCategory_PopupClosed);
            cbopOccupation.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbopOccupation_PopupClosed);
            cbopCompanyStatus.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbopCompanyStatus_PopupClosed);
            // txtpanno loses its LostFocus handler here. Its text field itself is not nulled in
            // this method.
            txtpanno.LostFocus -= new RoutedEventHandler(txtpanno_LostFocus);
            cboamlcategory.SelectedIndexChanged -= new RoutedEventHandler(cboamlcategory_SelectedIndexChanged);
            leIDProof1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leIDProof1_PopupClosed);
            leIDProof2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leIDProof2_PopupClosed);
            leIDProof3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leIDProof3_PopupClosed);
            leIDProof4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leIDProof4_PopupClosed);
            // The numbered editors 1 to 4 each carry their own handler method, so all four
            // removals are needed. Removing only the first would leave the other three attached.
            cbcTaxResi1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTaxResi1_PopupClosed);
            cbcTaxResi2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTaxResi2_PopupClosed);
            cbcTaxResi3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTaxResi3_PopupClosed);
            cbcTaxResi4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTaxResi4_PopupClosed);
            leSourceWealth.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSourceWealth_PopupClosed);
            leTaxExmptCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTaxExmptCode_PopupClosed);
            cbcListedExch.SelectedIndexChanged -= new RoutedEventHandler(cbcListedExch_SelectedIndexChanged);
            cbcAddressType.SelectedIndexChanged -= new RoutedEventHandler(cbcAddressType_SelectedIndexChanged);
            cbcGIINno.SelectedIndexChanged -= new RoutedEventHandler(cbcGIINno_SelectedIndexChanged);
            cbcCountryBirth.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcCountryBirth_PopupClosed);
            cbcCorpService.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcCorpService_PopupClosed);

            // The SH-prefixed group repeats the shape of the block above: ID proofs 1 to 4, tax
            // residences 1 to 4, source of wealth, exemption code, listed exchange, address type
            // and corporate service. It adds four TaxPayReason lookups and leaves out GIIN and
            // country of birth.
            cbcSHFatcaCategory.SelectedIndexChanged -= new RoutedEventHandler(cbcSHFatcaCategory_SelectedIndexChanged);
            leSHIDProof1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSHIDProof1_PopupClosed);
            leSHIDProof2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSHIDProof2_PopupClosed);
            leSHIDProof3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSHIDProof3_PopupClosed);
            leSHIDProof4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSHIDProof4_PopupClosed);
            cbcSHTaxResi1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcSHTaxResi1_PopupClosed);
            cbcSHTaxResi2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcSHTaxResi2_PopupClosed);
            cbcSHTaxResi3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcSHTaxResi3_PopupClosed);
            cbcSHTaxResi4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcSHTaxResi4_PopupClosed);
            leSHSourceWealth.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSHSourceWealth_PopupClosed);
            leSHTaxExmptCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSHTaxExmptCode_PopupClosed);
            cbcSHListedExch.SelectedIndexChanged -= new RoutedEventHandler(cbcSHListedExch_SelectedIndexChanged);
            cbcSHAddressType.SelectedIndexChanged -= new RoutedEventHandler(cbcSHAddressType_SelectedIndexChanged);
            leSHTaxPayReason1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSHTaxPayReason1_PopupClosed);
            leSHTaxPayReason2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSHTaxPayReason2_PopupClosed);
            leSHTaxPayReason3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSHTaxPayReason3_PopupClosed);
            leSHTaxPayReason4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSHTaxPayReason4_PopupClosed);
            cbcSHCorpService.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcSHCorpService_PopupClosed);

            // The TH-prefixed group mirrors the SH group one-for-one, with the same editors and
            // event kinds. Keep the two blocks in step when either gains or loses a control.
            leTHIDProof1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTHIDProof1_PopupClosed);
            leTHIDProof2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTHIDProof2_PopupClosed);
            leTHIDProof3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTHIDProof3_PopupClosed);
            leTHIDProof4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTHIDProof4_PopupClosed);
            cbcTHTaxResi1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTHTaxResi1_PopupClosed);
            cbcTHTaxResi2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTHTaxResi2_PopupClosed);
            cbcTHTaxResi3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTHTaxResi3_PopupClosed);
            cbcTHTaxResi4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTHTaxResi4_PopupClosed);
            leTHSourceWealth.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTHSourceWealth_PopupClosed);
            leTHTaxExmptCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTHTaxExmptCode_PopupClosed);
            cbcTHListedExch.SelectedIndexChanged -= new RoutedEventHandler(cbcTHListedExch_SelectedIndexChanged);
            cbcTHAddressType.SelectedIndexChanged -= new RoutedEventHandler(cbcTHAddressType_SelectedIndexChanged);
            leTHTaxPayReason1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTHTaxPayReason1_PopupClosed);
            leTHTaxPayReason2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTHTaxPayReason2_PopupClosed);
            leTHTaxPayReason3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTHTaxPayReason3_PopupClosed);
            leTHTaxPayReason4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTHTaxPayReason4_PopupClosed);
            cbcTHCorpService.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTHCorpService_PopupClosed);
            cbcAccountTypeFlag.SelectedIndexChanged -= new RoutedEventHandler(cbcAccountTypeFlag_SelectedIndexChanged);
            cbcAccountType.SelectedIndexChanged -= new RoutedEventHandler(cbcAccountType_SelectedIndexChanged);
            // From here, editors with the FH and SH suffixes follow one pattern per field. Lookups
            // detach both PopupClosed and SelectedIndexChanged, and plain combos detach only
            // SelectedIndexChanged.
            cbcCorAddressType.SelectedIndexChanged -= new RoutedEventHandler(cbcCorAddressType_SelectedIndexChanged);
            cbcPerAddressType.SelectedIndexChanged -= new RoutedEventHandler(cbcPerAddressType_SelectedIndexChanged);
            cbcIdentificationType.SelectedIndexChanged -= new RoutedEventHandler(cbcIdentificationType_SelectedIndexChanged);
            cbcRiskCategory.SelectedIndexChanged -= new RoutedEventHandler(cbcRiskCategory_SelectedIndexChanged);
            leAccountHolderType.SelectedIndexChanged -= new RoutedEventHandler(leAccountHolderType_SelectedIndexChanged);
            leCountryIncorp.SelectedIndexChanged -= new RoutedEventHandler(leCountryIncorp_SelectedIndexChanged);
            leCountryResidence.SelectedIndexChanged -= new RoutedEventHandler(leCountryResidence_SelectedIndexChanged);
            leTinIssuingCountry.SelectedIndexChanged -= new RoutedEventHandler(leTinIssuingCountry_SelectedIndexChanged);
            cbcFatherSpouse.SelectedIndexChanged -= new RoutedEventHandler(cbcFatherSpouse_SelectedIndexChanged);
            cbcPreFix.SelectedIndexChanged -= new RoutedEventHandler(cbcPreFix_SelectedIndexChanged);
            // cbcNonIndFIIFlag and cbcNonIndEntityType subscribe to both PopupClosed and
            // SelectedIndexChanged, so each needs two removals.
            cbcNonIndFIIFlag.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcNonIndFIIFlag_PopupClosed);
            cbcNonIndFIIFlag.SelectedIndexChanged -= new RoutedEventHandler(cbcNonIndFIIFlag_SelectedIndexChanged);
            cbcNonIndEntityType.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcNonIndEntityType_PopupClosed);
            cbcNonIndEntityType.SelectedIndexChanged -= new RoutedEventHandler(cbcNonIndEntityType_SelectedIndexChanged);
            leResiStatusFH.SelectedIndexChanged -= new RoutedEventHandler(leResiStatusFH_SelectedIndexChanged);
            leResiStatusFH.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leResiStatusFH_PopupClosed);
            leOccupationFH.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leOccupationFH_PopupClosed);
            leOccupationFH.SelectedIndexChanged -= new RoutedEventHandler(leOccupationFH_SelectedIndexChanged);
            cbcAccountTypeFH.SelectedIndexChanged -= new RoutedEventHandler(cbcAccountTypeFH_SelectedIndexChanged);
            cbcFatherSpouseFH.SelectedIndexChanged -= new RoutedEventHandler(cbcFatherSpouseFH_SelectedIndexChanged);
            cbcPreFixFH.SelectedIndexChanged -= new RoutedEventHandler(cbcPreFixFH_SelectedIndexChanged);
            cbcPerAddressTypeFH.SelectedIndexChanged -= new RoutedEventHandler(cbcPerAddressTypeFH_SelectedIndexChanged);
            cbcCorAddressTypeFH.SelectedIndexChanged -= new RoutedEventHandler(cbcCorAddressTypeFH_SelectedIndexChanged);
            leDocSubmissionFH.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leDocSubmissionFH_PopupClosed);
            leDocSubmissionFH.SelectedIndexChanged -= new RoutedEventHandler(leDocSubmissionFH_SelectedIndexChanged);
            leCorrAddressProofFH.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leCorrAddressProofFH_PopupClosed);
            leCorrAddressProofFH.SelectedIndexChanged -= new RoutedEventHandler(leCorrAddressProofFH_SelectedIndexChanged);
            leAddressProofFH.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leAddressProofFH_PopupClosed);
            leAddressProofFH.SelectedIndexChanged -= new RoutedEventHandler(leAddressProofFH_SelectedIndexChanged);
            leResiStatusSH.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leResiStatusSH_PopupClosed);
            leResiStatusSH.SelectedIndexChanged -= new RoutedEventHandler(leResiStatusSH_SelectedIndexChanged);
            leOccupationSH.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leOccupationSH_PopupClosed);
            leOccupationSH.SelectedIndexChanged -= new RoutedEventHandler(leOccupationSH_SelectedIndexChanged);
            cbcAccountTypeSH.SelectedIndexChanged -= new RoutedEventHandler(cbcAccountTypeSH_SelectedIndexChanged);
            cbcFatherSpouseSH.SelectedIndexChanged -= new RoutedEventHandler(cbcFatherSpouseSH_SelectedIndexChanged);
            cbcPreFixSH.SelectedIndexChanged -= new RoutedEventHandler(cbcPreFixSH_SelectedIndexChanged);
            cbcPerAddressTypeSH.SelectedIndexChanged -= new RoutedEventHandler(cbcPerAddressTypeSH_SelectedIndexChanged);
            cbcCorAddressTypeSH.SelectedIndexChanged -= new RoutedEventHandler(cbcCorAddressTypeSH_SelectedIndexChanged);
            leDocSubmissionSH.SelectedIndexChanged -= new RoutedEventHandler(leDocSubmissionSH_SelectedIndexChanged);
            leDocSubmissionSH.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leDocSubmissionSH_PopupClosed);
            leCorrAddressProofSH.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leCorrAddressProofSH_PopupClosed);
            leCorrAddressProofSH.SelectedIndexChanged -= new RoutedEventHandler(leCorrAddressProofSH_SelectedIndexChanged);
            leAddressProofSH.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leAddressProofSH_PopupClosed);
            leAddressProofSH.SelectedIndexChanged -= new RoutedEventHandler(leAddressProofSH_SelectedIndexChanged);

            // These handlers sit on controls already partly detached above, such as the KeyDown
            // and PopupClosed events of cbopIDProof and cbopOccupation. Here the remaining
            // SelectedIndexChanged and LostFocus subscriptions are removed, including the two
            // LostFocus methods defined below.
            cbopIDProof.SelectedIndexChanged -= new RoutedEventHandler(cbopIDProof_SelectedIndexChanged);
            cbopOccupation.SelectedIndexChanged -= new RoutedEventHandler(cbopOccupation_SelectedIndexChanged);
            cbopOccupation.LostFocus -= new RoutedEventHandler(cbopOccupation_LostFocus);
            cbopNationality.LostFocus -= new RoutedEventHandler(cbopNationality_LostFocus);
            cbomainaddproof.SelectedIndexChanged -= new RoutedEventHandler(cbomainaddproof_SelectedIndexChanged);
            cboCorraddproof.SelectedIndexChanged -= new RoutedEventHandler(cboCorraddproof_SelectedIndexChanged);

            // Only references are dropped here. Whatever objects these fields pointed to stay
            // alive while anything else still holds them.
            grdColumnGenerate = null;
            _lstOccupation = null;
            // The null check lets Dispose complete when this proxy was never created or was
            // already cleared. On that path none of its handlers are touched.
            if (loWebSrv != null)
            {
                // For this proxy, Abort is called before its completion handlers are detached. For
                // mOptionHistory below, the order is the reverse.
                loWebSrv.Abort();
                loWebSrv.getSearchMasterCompleted -= loWebSrv_getSearchMasterCompleted;
                loWebSrv.GetUccUpdateCompleted -= loWebSrv_GetUccUpdateCompleted;
                // GetUccDetailsCompleted can hold three different handler methods. One `-=`
                // removes a single delegate, so each method is removed on its own line.
                loWebSrv.GetUccDetailsCompleted -= loWebSrv_GetUccDetailsCompleted;
                loWebSrv.GetUccDetailsCompleted -= loWebSrv_GetUccDetailsCompleted1;
                loWebSrv.GetUccDetailsCompleted -= loWebSrv_GetUccDetailsCompleted2;
                // Once the field is null, the guard above skips this block on any later pass.
                loWebSrv = null;
            }
            if (mOptionHistory != null)
            {
                // This handler is detached before Abort, so whatever the proxy raises on
                // OptionHistoryCompleted during or after Abort no longer reaches this control.
                mOptionHistory.OptionHistoryCompleted -= new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            // _lstOccupation was already set to null above, so this assignment has no further
            // effect.
            _lstOccupation = null;

            _cityper = null;
            _citystate = null;
            _fatcaCategory = null;

            // gcSearch is nulled only now, after its four events were cleared at the top. Moving
            // this line earlier would make those removals throw.
            _static = null;
            gcSearch = null;

            // ln_RecNo is set back to 1 rather than left as it was, so this field is not cleared
            // like the others.
            ln_RecNo = 1;
            // The tab control's SelectionChanged handler is removed before the field is nulled.
            // Reversing the two lines would throw NullReferenceException.
            tabControl.SelectionChanged -= new SelectionChangedEventHandler(tabControl_SelectionChanged_1);
            tabControl = null;
            // CurrCRUDState and lo_MsgStr are cleared with the rest of the state.
            this.CurrCRUDState = null;
            lo_MsgStr = null;

            // Clearing DataContext is the last step, after every handler is detached. Child
            // elements that inherit this DataContext lose their binding source, and any editor
            // changes that follow no longer reach the handlers above.
            this.DataContext = null;
        }

        /// <summary>
        /// The handler runs only when cbopOccupation loses focus. Picking a new occupation without
        /// leaving the combo does not update txtpOccuOther until focus moves on.
        /// </summary>
        private void cbopOccupation_LostFocus(object sender, RoutedEventArgs e)
        {
            // This is an exact, case-sensitive match on the displayed Text, not on an edit value.
            // "99" unlocks the field, while text such as " 99", "099" or empty falls to the else
            // branch.
            if (cbopOccupation.Text == "99")
            {
                // Only the read-only flag changes here. Text already in txtpOccuOther is kept, so
                // it stays editable as entered.
                txtpOccuOther.IsReadOnly = false;
            }
            else
            {
                // In the else branch, the field is locked and blanked together. For example, if
                // "99" was chosen with "abc" typed into txtpOccuOther and the combo later changes,
                // "abc" is erased, not left hidden in a read-only box.
                txtpOccuOther.IsReadOnly = true;
                txtpOccuOther.Text = string.Empty;
            }
        }

        /// <summary>
        /// This follows the same focus-driven pattern as the occupation handler. Here "02" in
        /// cbopNationality controls whether cbopOtherNationality can be edited.
        /// </summary>
        private void cbopNationality_LostFocus(object sender, RoutedEventArgs e)
        {
            // Again this is an exact Text comparison. "2" or "02 " does not match, so either one
            // locks and clears cbopOtherNationality.
            if (cbopNationality.Text == "02")
            {
                cbopOtherNationality.IsReadOnly = false;
            }
            else
            {
                // The dependent control here is a combo, and clearing its Text blanks what it
                // shows whenever any nationality other than "02" is left in cbopNationality.
                cbopOtherNationality.IsReadOnly = true;
                cbopOtherNationality.Text = string.Empty;
            }
        }
    }
}
