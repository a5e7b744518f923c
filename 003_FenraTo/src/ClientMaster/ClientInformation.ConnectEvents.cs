/*
 * Attaches the client-information form's event handlers to its input controls. Most controls share
 * a few handlers: Text_Validate for validation, PopupOpenedEvent for opening dropdowns, and
 * btnCheckDuplicateValues_Click for two check buttons. The rest get handlers of their own. Each
 * line uses +=, so if the method runs more than once on the same instance, every handler fires
 * that many times per event.
 */
using AppControls;
using Model;
using System.Windows.Controls;

namespace FenraTo.ClientMaster
{
    public partial class ClientInformation : BaseControl
    {
        private void ConnectLayoutEvents()
        {
            txtBackofficid.EditValueChanged += txtBackofficid_EditValueChanged;
            txtBackofficid.Validate += txtBackofficid_Validate;

            txtTerminalid.EditValueChanged += txtTerminalid_EditValueChanged;
            // Despite its name, this handler is attached to Validate, not LostFocus, so it runs
            // when the editor validates its value. The same holds for the other *_LostFocus
            // handlers attached to Validate below.
            txtTerminalid.Validate += txtTerminalid_LostFocus;

            cbcFirm.Validate += Text_Validate;

            leBranchCode.PopupOpened += PopupOpenedEvent;
            leBranchCode.PopupClosed += leBranchCode_PopupClosed;

            // LostFocus fires whenever focus leaves the box, so this handler runs even when the
            // check state has not changed.
            chkBrSett.LostFocus += leBranchSett_Lostfocus;

            cbcPrefix.PopupOpened += PopupOpenedEvent;

            txtFormNumber.LostFocus += txtFormNumber_LostFocus;

            // Each name field has its own EditValueChanged handler, which runs on every edit
            // rather than once on validation.
            txtFirstName.EditValueChanged += txtFirstName_EditValueChanged;
            txtmiddlename.EditValueChanged += txtmiddlename_EditValueChanged;
            txtlastname.EditValueChanged += txtlastname_EditValueChanged;

            cbcStatus.Validate += Text_Validate;
            cbcStatus.PopupOpened += PopupOpenedEvent;

            cbcUccCategory.Validate += Text_Validate;
            cbcUccCategory.PopupOpened += PopupOpenedEvent;

            txtPanCard.Validate += txtPanCard_LostFocus;
            btnPanCheck.Click += btnPanCheck_Click;

            txtUidAadhar.Validate += Text_Validate;

            dtdob.LostFocus += dtdob_LostFocus;
            dtdob.PopupOpened += PopupOpenedEvent;

            cbcGender.PopupOpened += PopupOpenedEvent;
            cbcGender.Validate += Text_Validate;

            cbcMarital.Validate += Text_Validate;
            cbcMarital.PopupOpened += PopupOpenedEvent;

            cbcNationality.Validate += Text_Validate;
            cbcNationality.PopupClosed += cbcNationality_PopupClosed;
            cbcNationality.PopupOpened += PopupOpenedEvent;

            cbcUccService.PopupOpened += PopupOpenedEvent;
            cbcContactType.PopupOpened += PopupOpenedEvent;
            cbcUccSubCat.PopupOpened += PopupOpenedEvent;

            txtEmailAddress.Validate += txtEmailAddress_LostFocus;
            // The mobile check button shares this handler, so a change to it affects both the
            // email and the mobile duplicate checks.
            btnCheckEmailID.Click += btnCheckDuplicateValues_Click;
            txtEmailCC.Validate += txtEmailCC_LostFocus;
            txtEmailBCC.Validate += txtEmailBCC_LostFocus;

            DtClientAccess.PopupOpened += PopupOpenedEvent;
            DtClientAccess.Validate += DtClientAccess_LostFocus;

            // The correspondence country and state use EditValueChanged, so their handlers react
            // as soon as the value changes rather than waiting for validation.
            cbcCorCountry.EditValueChanged += cbcCorCountry_EditValueChanged;
            cbcCorCountry.PopupOpened += PopupOpenedEvent;

            cbcCorrState.EditValueChanged += cbcCorrState_EditValueChanged;
            cbcCorrState.PopupOpened += PopupOpenedEvent;

            txtCorState.Validate += Text_Validate;

            cbcCorrCity.PopupOpened += PopupOpenedEvent;
            txtCorCity.Validate += Text_Validate;

            ntxtpincode.Validate += ntxtpincode_LostFocus;

            leCorrAddressProof.PopupOpened += PopupOpenedEvent;
            leCorrAddressProof.PopupClosed += leCorrAddressProof_PopupClosed;

            // Checked and Unchecked both route to chkPermanent_Checked, so it runs on each toggle
            // and cannot assume the box is checked.
            chkPermanent.Checked += chkPermanent_Checked;
            chkPermanent.Unchecked += chkPermanent_Checked;

            ctxtadd1per.Validate += ctxtadd1per_LostFocus;
            ctxtadd2per.Validate += ctxtadd2per_LostFocus;
            ctxtadd3per.Validate += ctxtadd3per_LostFocus;

            // The permanent country and state get both EditValueChanged and Text_Validate, so a
            // single edit can trigger two handlers.
            cbcCountry.EditValueChanged += cbcCountry_EditValueChanged;
            cbcCountry.Validate += Text_Validate;
            cbcCountry.PopupOpened += PopupOpenedEvent;

            cbcState.EditValueChanged += cbcState_EditValueChanged;
            cbcState.Validate += Text_Validate;
            cbcState.PopupOpened += PopupOpenedEvent;

            // txtState has both a Validate handler and a LostFocus handler, and these fire on
            // separate events. txtCity below is wired the same way.
            txtState.Validate += Text_Validate;
            txtState.LostFocus += txtState_LostFocus;

            cbcPerCity.Validate += Text_Validate;
            cbcPerCity.PopupOpened += PopupOpenedEvent;
            // Unlike the country and state combos, the permanent city reacts to
            // SelectedIndexChanged rather than EditValueChanged.
            cbcPerCity.SelectedIndexChanged += cbcPerCity_SelectedIndexChanged;

            txtCity.Validate += Text_Validate;
            txtCity.LostFocus += txtCity_LostFocus;

            npincodeper.Validate += npincodeper_LostFocus;
            nisdnoper.Validate += nisdnoper_LostFocus;
            ntel1per.Validate += ntel1per_LostFocus;

            nmobileper.Validate += nmobileper_LostFocus;
            btnCheckMobile.Click += btnCheckDuplicateValues_Click;

            ctxtGstNumber.Validate += ctxtGstNumber_LostFocus;

            cbcServiceState.PopupOpened += PopupOpenedEvent;

            leAddressProof.Validate += Text_Validate;
            leAddressProof.PopupOpened += PopupOpenedEvent;
            leAddressProof.PopupClosed += leAddressProof_PopupClosed;
        }
    }
}
