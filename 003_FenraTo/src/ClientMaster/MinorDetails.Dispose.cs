/*
 * Tears down the minor, nominee and guardian details form and checks guardian data when the user
 * changes minor tabs. Dispose aborts the service proxy and detaches its completion handlers. It
 * then removes control event handlers, clears combo bindings, tooltips, masks and text, and
 * finally drops references to controls, layout groups, city caches and data contexts. Each step
 * touches a control before that control's field is set to null. The tab handler runs only while
 * the record is being inserted or updated. For each ticked minor checkbox, it sends the user back
 * to that tab if the guardian name, date of birth or prefix is blank.
 */
namespace FenraTo.ClientMaster
{
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Ink;
    using System.Windows.Media.Animation;
    using System.Xml.Serialization;
    using System.Data.SqlClient;
    using AppControls;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.LayoutControl;
    using FenraTo.MasterProxy;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.Validation;
    using DevExpress.Xpf.Printing;
    using System.Windows.Forms;
    using DevExpress.XtraPrinting;

    public partial class MinorDetails : BaseControl, IBaseControl
    {

        /// <summary>
        /// Dispose is meant to run once: only the proxy is null-checked, so a second call would
        /// dereference fields that the first call already set to null, starting with dtdob.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // The proxy is aborted rather than closed. Both completion handlers are then
                // removed, so the proxy stops holding delegates that point back into this control.
                _MasterProxy.Abort();                
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getMinorCompleted -= new EventHandler<getMinorCompletedEventArgs>(_MasterProxy_getMinorCompleted);
                // Clearing the field inside the guard makes the null check above skip the proxy
                // block on any later pass.
                _MasterProxy = null;
            }

            dtdob.Validate -= new ValidateEventHandler(dtdob_LostFocus);
            dtguardiandob.LostFocus -= new RoutedEventHandler(Guardiandob_lostfocus);
            cbcguardiancountry.SelectedIndexChanged -= new RoutedEventHandler(cbcguardiancountry_SelectedIndexChanged);
            cbcguardianstate.SelectedIndexChanged -= new RoutedEventHandler(cbcguardianstate_SelectedIndexChanged);
            cbcnomineecountry.SelectedIndexChanged -= new RoutedEventHandler(cbcnomineecountry_SelectedIndexChanged);
            cbcnomineeState.SelectedIndexChanged -= new RoutedEventHandler(cbcnomineeState_SelectedIndexChanged);

            chkSameNomPermanent.Checked -= new RoutedEventHandler(chkSameNomPermanent_Checked);
            // The same handler serves both the Checked and Unchecked events, so both subscriptions
            // have to be removed.
            chkSameNomPermanent.Unchecked -= new RoutedEventHandler(chkSameNomPermanent_Checked);
            chkCorrNomAddress.Checked -= new RoutedEventHandler(chkCorrNomAddress_Checked);
            chkCorrNomAddress.Unchecked -= new RoutedEventHandler(chkCorrNomAddress_Checked);
            
            dtdob.Validate -= new ValidateEventHandler(dtdob_LostFocus);
            chkminor.Checked -= new RoutedEventHandler(chkminor_Checked);
            chkminor.Unchecked -= new RoutedEventHandler(chkminor_Checked);
            cbcnomineecountry.SelectedIndexChanged -= new RoutedEventHandler(cbcnomineecountry_SelectedIndexChanged);
            cbcnomineeState.SelectedIndexChanged -= new RoutedEventHandler(cbcnomineeState_SelectedIndexChanged);
            chkSameMinorPermanent.Checked -= new RoutedEventHandler(chkSameMinorPermanent_Checked);
            chkSameMinorPermanent.Unchecked -= new RoutedEventHandler(chkSameMinorPermanent_Checked);
            chkCorrMinorAddress.Checked -= new RoutedEventHandler(chkCorrMinorAddress_Checked);
            chkCorrMinorAddress.Unchecked -= new RoutedEventHandler(chkCorrMinorAddress_Checked);
            cbcguardianstate.SelectedIndexChanged -= new RoutedEventHandler(cbcguardianstate_SelectedIndexChanged);

            // All eight prefix, country, state and city combos share PopupOpenedEvent, so each one
            // is detached separately.
            cbcnomineeprefix.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcnomineecountry.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcnomineeState.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcnomineecity.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);

            ctxtguardianprefix.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcguardiancountry.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcguardianstate.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcguardiancity.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);

            Mobile2.Validate -= new ValidateEventHandler(Mobile2_LostFocus);

            // These checkbox fields are cleared only after their handlers are removed above. A -=
            // on a null field would throw a NullReferenceException.
            chkCorrMinorAddress = null;
            chkSameMinorPermanent = null;
            chkCorrNomAddress = null;
            chkSameNomPermanent = null;

            // A chained assignment evaluates from right to left and assigns null to every listed
            // combo, for nominee and guardian alike.
            cbcnomineeprefix.DataContext = cbcnomineecountry.DataContext = cbcnomineeState.DataContext = cbcnomineecity.DataContext = ctxtguardianprefix.DataContext = cbcguardiancountry.DataContext = cbcguardianstate.DataContext = cbcguardiancity.DataContext = null;

            cbcnomineeprefix.DisplayMember = cbcnomineecountry.DisplayMember = cbcnomineeState.DisplayMember = cbcnomineecity.DisplayMember = ctxtguardianprefix.DisplayMember = cbcguardiancountry.DisplayMember = cbcguardianstate.DisplayMember = cbcguardiancity.DisplayMember = null;
            cbcnomineeprefix.ValueMember = cbcnomineecountry.ValueMember = cbcnomineeState.ValueMember = cbcnomineecity.ValueMember = ctxtguardianprefix.ValueMember = cbcguardiancountry.ValueMember = cbcguardianstate.ValueMember = cbcguardiancity.ValueMember = null;
            // DisplayMember, ValueMember and ItemsSource are cleared while the combo fields still
            // exist. The combo fields are nulled just below.
            cbcnomineeprefix.ItemsSource = cbcnomineecountry.ItemsSource = cbcnomineeState.ItemsSource = cbcnomineecity.ItemsSource = ctxtguardianprefix.ItemsSource = cbcguardiancountry.ItemsSource = cbcguardianstate.ItemsSource = cbcguardiancity.ItemsSource = null;

            // Tooltips are cleared on every nominee and guardian editor, plus three nominee
            // combos, before those editor fields are released.
            ctxtnominee.ToolTip = ctxtrelationship.ToolTip = ctxtpanno.ToolTip = ctxtadd1.ToolTip = ctxtadd2.ToolTip = ctxtadd3.ToolTip = npincode.ToolTip = cnomineepager.ToolTip = Mobile2.ToolTip = Tel1.ToolTip = Tel2.ToolTip = Tel3.ToolTip = ctxtfax.ToolTip = ctxtguardianname.ToolTip = ctxtguardianpan.ToolTip = ctxtguardianadd1.ToolTip =
                ctxtguardianadd2.ToolTip = ctxtguardianadd3.ToolTip = nguardianpincode.ToolTip = ctxtguardianpager.ToolTip = ctxtguardianmob2.ToolTip = ctxtguardiantel1.ToolTip = ctxtguardiantel2.ToolTip = ctxtguardiantel3.ToolTip = ctxtguardianfax.ToolTip =
                cbcnomineecountry.ToolTip = cbcnomineecity.ToolTip = cbcnomineeState.ToolTip = null;

            // Combo references are dropped only after their DataContext, members, ItemsSource and
            // ToolTip were cleared through them.
            cbcguardiancity = null;
            cbcguardianstate = null;
            cbcguardiancountry = null;
            ctxtguardianprefix = null;
            cbcnomineecity = null;
            cbcnomineeState = null;
            cbcnomineecountry = null;
            cbcnomineeprefix = null;

            // Masks and then Text are cleared on the same 25 editors while they are still
            // reachable. The editor fields are nulled afterwards.
            ctxtnominee.Mask = ctxtrelationship.Mask = ctxtpanno.Mask = ctxtadd1.Mask = ctxtadd2.Mask = ctxtadd3.Mask = npincode.Mask = cnomineepager.Mask = Mobile2.Mask = Tel1.Mask = Tel2.Mask = Tel3.Mask = ctxtfax.Mask = ctxtguardianname.Mask = ctxtguardianpan.Mask = ctxtguardianadd1.Mask =
                ctxtguardianadd2.Mask = ctxtguardianadd3.Mask = nguardianpincode.Mask = ctxtguardianpager.Mask = ctxtguardianmob2.Mask = ctxtguardiantel1.Mask = ctxtguardiantel2.Mask = ctxtguardiantel3.Mask = ctxtguardianfax.Mask = null;
            ctxtnominee.Text = ctxtrelationship.Text = ctxtpanno.Text = ctxtadd1.Text = ctxtadd2.Text = ctxtadd3.Text = npincode.Text = cnomineepager.Text = Mobile2.Text = Tel1.Text = Tel2.Text = Tel3.Text = ctxtfax.Text = ctxtguardianname.Text = ctxtguardianpan.Text = ctxtguardianadd1.Text = ctxtguardianadd2.Text =
                ctxtguardianadd3.Text = nguardianpincode.Text = ctxtguardianpager.Text = ctxtguardianmob2.Text = ctxtguardiantel1.Text = ctxtguardiantel2.Text = ctxtguardiantel3.Text = ctxtguardianfax.Text = null;

            ctxtfax = Tel3 = Tel2 = Tel1 = Mobile2 = cnomineepager = npincode = ctxtadd3 = ctxtadd2 = ctxtadd1 = ctxtpanno = ctxtrelationship = ctxtnominee = null;
            nguardianpincode = ctxtguardianadd3 = ctxtguardianadd2 = ctxtguardianadd1 = ctxtguardianpan = ctxtguardianname = ctxtguardianfax = ctxtguardiantel3 = ctxtguardiantel2 = ctxtguardiantel1 = ctxtguardianmob2 = ctxtguardianpager = null;
            laygrp22 = laygrp21 = laygrp20 = laygrp19 = laygrp18 = laygrp17 = laygrp16 = laygrp15 = laygrp14 = laygrp12 = laygrp11 = laygrp10 = laygrp9 = laygrp8 = laygrp7 = laygrp6 = laygrp5 = laygrp4 = laygrp3 = laygrp2 = laygrp1 = null;
            dtguardiandob = null;
            // The date of birth value is cleared through dtdob before the field itself is released
            // on the next line.
            dtdob.EditValue = null;
            dtguardiandob = dtdob = null;
            _static = null;
            _chkSelectedindex = false;
            // The city collections are emptied before their fields are set to null. This throws if
            // either collection is already null.
            _cityper.Clear();
            _cityper = null;
            _citystate.Clear();
            _citystate = null;
            // The load flag is reset along with the other private state, so the control no longer
            // reports its content as loaded.
            _contentLoaded = false;
            _CurrActionControl = null;
            _CurrCRUDControl = null;
            // Both data contexts are cleared last. LayoutRoot itself stays referenced; only its
            // binding source is removed.
            ClientDataContext = null;
            LayoutRoot.DataContext = null;
        }


        public void IntializeCRUD()
        {

        }

        #region Events

        /// <summary>
        /// Validation applies only when CrudState is exactly "Inserted" or "Updated" (the
        /// comparison is case-sensitive). In any other state, switching tabs never shows a message.
        /// </summary>
        private void tabminor_SelectionChanged(object sender, TabControlSelectionChangingEventArgs e)
        {
            if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
            {
                // Each ticked minor checkbox requires three guardian fields. IsNullOrWhiteSpace
                // treats empty, null and spaces-only text as missing, including the text of the
                // date editor.
                if (chkminor.IsChecked == true)
                {
                    if (string.IsNullOrWhiteSpace(ctxtguardianname.Text) || string.IsNullOrWhiteSpace(dtguardiandob.Text) || string.IsNullOrWhiteSpace(ctxtguardianprefix.Text))
                    {
                        MessageHelper.Show("Please Fill Up Minor Guardian Name and Date of birth of details", "Message");
                        // BeginInvoke queues the index change to run after this handler returns,
                        // so the tab does not change while this selection change is still being
                        // handled.
                        Dispatcher.BeginInvoke(new Action(() => { tabminor.SelectedIndex = 0; }));

                    }


                }
                // The three checks are independent, so several can fail at once. For example, if
                // tabs 0 and 2 are both incomplete, two messages appear in turn. Two switches are
                // queued, and they run in order, so the tab finally selected is 2.
                if (chkminor2.IsChecked == true)
                {
                    if (string.IsNullOrWhiteSpace(ctxtguardianname2.Text) || string.IsNullOrWhiteSpace(dtguardiandob2.Text) || string.IsNullOrWhiteSpace(ctxtguardianprefix2.Text))
                    {
                        MessageHelper.Show("Please Fill Up Minor Guardian Name and Date of birth of details", "Message");
                        Dispatcher.BeginInvoke(new Action(() => { tabminor.SelectedIndex = 1; }));

                    }
                }
                // The third tab reads editors with the suffix 23 rather than 3. The tab index it
                // restores is 2.
                if (chkminor3.IsChecked == true)
                {
                    if (string.IsNullOrWhiteSpace(ctxtguardianname23.Text) || string.IsNullOrWhiteSpace(dtguardiandob23.Text) || string.IsNullOrWhiteSpace(ctxtguardianprefix23.Text))
                    {
                        MessageHelper.Show("Please Fill Up Minor Guardian Name and Date of birth of details", "Message");
                        Dispatcher.BeginInvoke(new Action(() => { tabminor.SelectedIndex = 2; }));

                    }
                }
            }

        }
     
        #endregion
    }
}
