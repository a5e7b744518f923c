/*
 * Builds the minor-details form and attaches its event handlers, one block of controls at a time,
 * for three nominees and three guardians. The constructor creates the controls first and then
 * wires them. Each block mostly repeats the same pattern. Some handlers are shared by every block,
 * such as the popup, email, duplicate-check and proof-id handlers, while the address check boxes
 * and birth-date boxes each get a handler of their own. The share field and the guardian pin-code
 * field are wired only in the first blocks.
 */
using AppControls;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for MinorDetails.xaml
    /// </summary>
    public partial class MinorDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Builds the XAML controls and then subscribes the form's handlers, so every editor is
        /// live as soon as the control exists.
        /// </summary>
        public MinorDetails()
        {
            // This must run before HookEditorEvents, because the named controls that method
            // subscribes to are created here and would be null before it.
            InitializeComponent();
            HookEditorEvents();
        }

        /// <summary>
        /// Each line adds a subscription with +=, so running this method a second time would attach
        /// every handler again, and each handler would then fire twice per event. It is called
        /// once, from the constructor.
        /// </summary>
        private void HookEditorEvents()
        {
            // First nominee
            chkNomineeOpted.Checked += chkNomineeOpted_Checked;
            // Checked and Unchecked go to one handler, so that handler runs on both transitions
            // and must read the box's current state to tell ticking from clearing.
            chkNomineeOpted.Unchecked += chkNomineeOpted_Checked;
            chkSameNomPermanent.Checked += chkSameNomPermanent_Checked;
            chkSameNomPermanent.Unchecked += chkSameNomPermanent_Checked;
            chkCorrNomAddress.Checked += chkCorrNomAddress_Checked;
            chkCorrNomAddress.Unchecked += chkCorrNomAddress_Checked;
            // PopupOpenedEvent is attached to every prefix, country, state, city and proof-id
            // popup in all six blocks, so a change to it affects all of them.
            cbcnomineeprefix.PopupOpened += PopupOpenedEvent;
            // The PAN box's Validate event is used here, not LostFocus. The same handler also
            // serves the second and third nominees' PAN boxes.
            ctxtpanno.Validate += ctxtpanno_LostFocus;
            dtdob.LostFocus += dtdob_LostFocus;
            chkminor.Checked += chkminor_Checked;
            chkminor.Unchecked += chkminor_Checked;
            cbcnomineecountry.SelectedIndexChanged += cbcnomineecountry_SelectedIndexChanged;
            cbcnomineecountry.PopupOpened += PopupOpenedEvent;
            cbcnomineeState.SelectedIndexChanged += cbcnomineeState_SelectedIndexChanged;
            cbcnomineeState.PopupOpened += PopupOpenedEvent;
            cbcnomineecity.PopupOpened += PopupOpenedEvent;
            txtEmailAddress.Validate += txtEmailAddress_LostFocus;
            // One click handler serves all six email check buttons, across the nominee and
            // guardian blocks.
            btnCheckEmailID.Click += btnCheckDuplicateValues_Click;
            leproofid.PopupOpened += PopupOpenedEvent;
            // Only the proof-id lists also subscribe to PopupClosed, alongside PopupOpened and
            // SelectedIndexChanged. The second and third nominees reuse these same two proof-id
            // handlers.
            leproofid.PopupClosed += leproofid_PopupClosed;
            leproofid.SelectedIndexChanged += leproofid_SelectedIndexChanged;
            // Only the first nominee's share box is wired. The second and third nominee blocks
            // subscribe no share handler.
            ctxtshareper.LostFocus += ctxtshareper_LostFocus;

            // First guardian
            chkSameMinorPermanent.Checked += chkSameMinorPermanent_Checked;
            // The guardian address check boxes follow the nominee pattern: each box's Checked and
            // Unchecked share one handler, and each block has its own handler.
            chkSameMinorPermanent.Unchecked += chkSameMinorPermanent_Checked;
            chkCorrMinorAddress.Checked += chkCorrMinorAddress_Checked;
            chkCorrMinorAddress.Unchecked += chkCorrMinorAddress_Checked;
            ctxtguardianprefix.PopupOpened += PopupOpenedEvent;
            // Each guardian has its own birth-date handler, as each nominee does, while most other
            // handlers are shared between blocks.
            dtguardiandob.LostFocus += Guardiandob_lostfocus;
            // This is the only pin-code subscription in the method, so only the first guardian's
            // pin code has a Validate handler.
            nguardianpincode.Validate += ntxtpincode_LostFocus;
            cbcguardiancountry.SelectedIndexChanged += cbcguardiancountry_SelectedIndexChanged;
            cbcguardiancountry.PopupOpened += PopupOpenedEvent;
            cbcguardianstate.SelectedIndexChanged += cbcguardianstate_SelectedIndexChanged;
            cbcguardianstate.PopupOpened += PopupOpenedEvent;
            cbcguardiancity.PopupOpened += PopupOpenedEvent;
            // This mobile handler is reused for the second and third guardians' mobile boxes.
            ctxtguardianmob2.Validate += ctxtguardianmob2_LostFocus;
            // Guardian emails use the same Validate handler as nominee emails.
            txtEmailAddressgur.Validate += txtEmailAddress_LostFocus;
            btnCheckEmailIDgur.Click += btnCheckDuplicateValues_Click;

            // Second nominee
            chkSameNomPermanent2.Checked += chkSameNomPermanent2_Checked;
            chkSameNomPermanent2.Unchecked += chkSameNomPermanent2_Checked;
            chkCorrNomAddress2.Checked += chkCorrNomAddress2_Checked;
            chkCorrNomAddress2.Unchecked += chkCorrNomAddress2_Checked;
            cbcnomineeprefix2.PopupOpened += PopupOpenedEvent;
            ctxtpanno2.Validate += ctxtpanno_LostFocus;
            // The second and third nominees get their own birth-date and minor check-box handlers,
            // unlike the PAN, email and proof-id handlers they share.
            dtdob2.LostFocus += dtdob2_LostFocus;
            chkminor2.Checked += chkminor2_Checked;
            chkminor2.Unchecked += chkminor2_Checked;
            // The second and third nominees reuse the first nominee's country and state handlers;
            // the country handler fills each block's state list, while only the first nominee's
            // boxes select a first state and fill the city list.
            cbcnomineecountry2.SelectedIndexChanged += cbcnomineecountry_SelectedIndexChanged;
            cbcnomineecountry2.PopupOpened += PopupOpenedEvent;
            cbcnomineeState2.SelectedIndexChanged += cbcnomineeState_SelectedIndexChanged;
            cbcnomineeState2.PopupOpened += PopupOpenedEvent;
            cbcnomineecity2.PopupOpened += PopupOpenedEvent;
            txtEmailAddress2.Validate += txtEmailAddress_LostFocus;
            btnCheckEmailID2.Click += btnCheckDuplicateValues_Click;
            leproofid2.PopupOpened += PopupOpenedEvent;
            leproofid2.PopupClosed += leproofid_PopupClosed;
            leproofid2.SelectedIndexChanged += leproofid_SelectedIndexChanged;

            // Second guardian
            chkSameMinorPermanent2.Checked += chkSameMinorPermanent2_Checked;
            chkSameMinorPermanent2.Unchecked += chkSameMinorPermanent2_Checked;
            chkCorrMinorAddress2.Checked += chkCorrMinorAddress2_Checked;
            chkCorrMinorAddress2.Unchecked += chkCorrMinorAddress2_Checked;
            ctxtguardianprefix2.PopupOpened += PopupOpenedEvent;
            dtguardiandob2.LostFocus += Guardiandob2_lostfocus;
            // All three guardians' country and state boxes share the first guardian's handlers,
            // the same way the nominee blocks share theirs.
            cbcguardiancountry2.SelectedIndexChanged += cbcguardiancountry_SelectedIndexChanged;
            cbcguardiancountry2.PopupOpened += PopupOpenedEvent;
            cbcguardianstate2.SelectedIndexChanged += cbcguardianstate_SelectedIndexChanged;
            cbcguardianstate2.PopupOpened += PopupOpenedEvent;
            cbcguardiancity2.PopupOpened += PopupOpenedEvent;
            // The second guardian's block has no pin-code subscription, which differs from the
            // first guardian's block.
            ctxtguardianmob22.Validate += ctxtguardianmob2_LostFocus;
            txtEmailAddressgur2.Validate += txtEmailAddress_LostFocus;
            btnCheckEmailIDgur2.Click += btnCheckDuplicateValues_Click;

            // Third nominee
            chkSameNomPermanent3.Checked += chkSameNomPermanent3_Checked;
            chkSameNomPermanent3.Unchecked += chkSameNomPermanent3_Checked;
            chkCorrNomAddress3.Checked += chkCorrNomAddress3_Checked;
            chkCorrNomAddress3.Unchecked += chkCorrNomAddress3_Checked;
            cbcnomineeprefix3.PopupOpened += PopupOpenedEvent;
            ctxtpanno3.Validate += ctxtpanno_LostFocus;
            dtdob3.LostFocus += dtdob3_LostFocus;
            chkminor3.Checked += chkminor3_Checked;
            chkminor3.Unchecked += chkminor3_Checked;
            // The third nominee's address boxes carry a "23" suffix in their names, yet they are
            // wired to the same shared country and state handlers.
            cbcnomineecountry23.SelectedIndexChanged += cbcnomineecountry_SelectedIndexChanged;
            cbcnomineecountry23.PopupOpened += PopupOpenedEvent;
            cbcnomineeState23.SelectedIndexChanged += cbcnomineeState_SelectedIndexChanged;
            cbcnomineeState23.PopupOpened += PopupOpenedEvent;
            cbcnomineecity23.PopupOpened += PopupOpenedEvent;
            txtEmailAddress3.Validate += txtEmailAddress_LostFocus;
            btnCheckEmailID3.Click += btnCheckDuplicateValues_Click;
            leproofid3.PopupOpened += PopupOpenedEvent;
            leproofid3.PopupClosed += leproofid_PopupClosed;
            leproofid3.SelectedIndexChanged += leproofid_SelectedIndexChanged;

            // Third guardian
            chkSameMinorPermanent3.Checked += chkSameMinorPermanent3_Checked;
            chkSameMinorPermanent3.Unchecked += chkSameMinorPermanent3_Checked;
            chkCorrMinorAddress3.Checked += chkCorrMinorAddress3_Checked;
            chkCorrMinorAddress3.Unchecked += chkCorrMinorAddress3_Checked;
            ctxtguardianprefix23.PopupOpened += PopupOpenedEvent;
            dtguardiandob23.LostFocus += Guardiandob3_lostfocus;
            // The third guardian's address boxes also use the "23" suffix, and they attach to the
            // shared guardian country and state handlers.
            cbcguardiancountry23.SelectedIndexChanged += cbcguardiancountry_SelectedIndexChanged;
            cbcguardiancountry23.PopupOpened += PopupOpenedEvent;
            cbcguardianstate23.SelectedIndexChanged += cbcguardianstate_SelectedIndexChanged;
            cbcguardianstate23.PopupOpened += PopupOpenedEvent;
            cbcguardiancity23.PopupOpened += PopupOpenedEvent;
            ctxtguardianmob223.Validate += ctxtguardianmob2_LostFocus;
            txtEmailAddressgur3.Validate += txtEmailAddress_LostFocus;
            // The last duplicate-check button makes the sixth control bound to
            // btnCheckDuplicateValues_Click.
            btnCheckEmailIDgur3.Click += btnCheckDuplicateValues_Click;
        }
    }
}
