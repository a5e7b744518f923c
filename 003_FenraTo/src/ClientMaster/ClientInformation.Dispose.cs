/*
 * Tears down a ClientInformation form instance. It detaches event handlers from the service proxy
 * and the editors, and aborts the proxy. It then resets the form's state fields and strips masks,
 * tooltips, text and list bindings from the editors. Next it drops the references to editors,
 * layout items and groups, and finally removes the visual content. The order is load-bearing:
 * every step that reads a control field runs before the block that sets that field to null.
 * Because later blocks null fields that earlier lines dereference, such as btnCheckMobile, the
 * method can run only once per instance.
 */
#region Using..
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.LayoutControl;
using FenraTo.MasterProxy;
using System.Windows;
using System.Windows.Controls;
#endregion
namespace FenraTo.ClientMaster
{
    public partial class ClientInformation : BaseControl, IBaseControl
    {
        #region Dispose()
        /// <summary>
        /// Takes no arguments and works entirely on this instance's fields and child controls. It
        /// returns nothing. Each block below handles one kind of cleanup for a fixed list of
        /// controls, so a control added to the form must be added to every block that applies to
        /// it.
        /// </summary>
        public void Dispose()
        {
            // Handlers are detached before the Text = null block further down. This means clearing
            // txtFirstName, txtmiddlename and txtlastname there cannot reach their
            // EditValueChanged handlers, because those are removed at the lines below.
            dtdob.EditValueChanged -= dtdob_EditValueChanged;
            // The proxy block runs only when a proxy exists. If mClient is already null, the Abort
            // call and every unsubscription are skipped together.
            if (mClient != null)
            {
                // Abort is called before the Completed handlers are removed and before the field
                // is cleared. Any reply to an outstanding asynchronous call then finds no handler
                // on this form.
                mClient.Abort();
                mClient.VerifyPANNoCompleted -= mClient_VerifyPANNoCompleted;
                mClient.getMasterDetailsCompleted -= mClient_getMasterDetailsCompleted;
                mClient.getDuplicateClientCompleted -= mClient_getDuplicateClientCompleted;
                mClient.getDuplicatePanCardCompleted -= mClient_getDuplicatePanCardCompleted;
                mClient.getDuplicateTerminalCompleted -= mClient_getDuplicateTerminalCompleted;
                mClient.CheckDuplicateValueCompleted -= mClient_CheckDuplicateValueCompleted;
                mClient.VerifyPANNoCompleted -= mClient_VerifyPANNoCompleted;
                // Setting the field to null inside the guard means a later code path that checks
                // mClient for null sees the proxy as gone.
                mClient = null;
            }
            PanNoVerified = null;
            // Both buttons share btnCheckDuplicateValues_Click. A -= on one event leaves the other
            // subscription in place, so each button needs its own removal.
            btnCheckMobile.Click -= btnCheckDuplicateValues_Click;
            btnCheckEmailID.Click -= btnCheckDuplicateValues_Click;

            // Each -= must name the same event the handler was added to. Removing a handler from a
            // different event, for example LostFocus instead of Validate, leaves the original
            // subscription alive.
            cbcNationality.PopupClosed -= cbcNationality_PopupClosed;
            leAddressProof.PopupClosed -= leAddressProof_PopupClosed;
            txtBackofficid.Validate -= txtBackofficid_Validate;
            txtTerminalid.EditValueChanged -= txtTerminalid_EditValueChanged;
            // Text_Validate is shared by many editors on this form. Every editor's Validate
            // subscription has to be removed separately, which is why the same handler appears
            // many times below.
            cbcContactType.Validate -= Text_Validate;
            leBranchCode.Validate -= Text_Validate;

            leBranchCode.PopupClosed -= leBranchCode_PopupClosed;
            // PopupOpenedEvent is the common PopupOpened handler for the lookup and date editors.
            // Like Text_Validate, it is detached once per editor.
            leBranchCode.PopupOpened -= PopupOpenedEvent;
            cbcPrefix.PopupOpened -= PopupOpenedEvent;
            txtFormNumber.LostFocus -= txtFormNumber_LostFocus;
            // Handlers named ..._LostFocus are removed here from the Validate event, not from
            // LostFocus. The removal matches the event these handlers are wired to, whatever their
            // names suggest.
            txtEmailAddress.Validate -= txtEmailAddress_LostFocus;
            txtEmailCC.Validate -= txtEmailCC_LostFocus;
            txtEmailBCC.Validate -= txtEmailBCC_LostFocus;
            nmobileper.Validate -= nmobileper_LostFocus;
            txtFirstName.EditValueChanged -= txtFirstName_EditValueChanged;
            txtmiddlename.EditValueChanged -= txtmiddlename_EditValueChanged;
            txtlastname.EditValueChanged -= txtlastname_EditValueChanged;
            cbcStatus.Validate -= Text_Validate;
            cbcStatus.PopupOpened -= PopupOpenedEvent;
            cbcUccCategory.Validate -= Text_Validate;
            cbcUccCategory.PopupOpened -= PopupOpenedEvent;
            txtPanCard.Validate -= txtPanCard_LostFocus;
            btnPanCheck.Click -= btnPanCheck_Click;
            dtdob.PopupOpened -= PopupOpenedEvent;
            cbcGender.PopupOpened -= PopupOpenedEvent;
            cbcGender.Validate -= Text_Validate;
            cbcMarital.PopupOpened -= PopupOpenedEvent;
            cbcMarital.Validate -= Text_Validate;
            cbcNationality.PopupClosed -= cbcNationality_PopupClosed;
            cbcNationality.PopupOpened -= PopupOpenedEvent;
            cbcNationality.Validate -= Text_Validate;
            cbcUccService.PopupOpened -= PopupOpenedEvent;
            cbcContactType.PopupOpened -= PopupOpenedEvent;
            // txtEmailAddress carries two Validate handlers, txtEmailAddress_LostFocus and
            // Text_Validate. Each one needs its own removal.
            txtEmailAddress.Validate -= Text_Validate;
            DtClientAccess.Validate -= DtClientAccess_LostFocus;
            DtClientAccess.PopupOpened -= PopupOpenedEvent;
            cbcCorCountry.PopupOpened -= PopupOpenedEvent;
            cbcCorCountry.EditValueChanged -= cbcCorCountry_EditValueChanged;
            cbcCorrState.PopupOpened -= PopupOpenedEvent;
            cbcCorrState.EditValueChanged -= cbcCorrState_EditValueChanged;
            txtCorState.Validate -= Text_Validate;
            cbcCorrCity.PopupOpened -= PopupOpenedEvent;
            txtCorCity.Validate -= Text_Validate;
            ntxtpincode.Validate -= ntxtpincode_LostFocus;
            leCorrAddressProof.PopupClosed -= leCorrAddressProof_PopupClosed;
            leCorrAddressProof.PopupOpened -= PopupOpenedEvent;
            // chkPermanent_Checked serves both the Checked and Unchecked events, so it is removed
            // from both.
            chkPermanent.Checked -= chkPermanent_Checked;
            chkPermanent.Unchecked -= chkPermanent_Checked;
            ctxtadd1per.Validate -= ctxtadd1per_LostFocus;
            ctxtadd2per.Validate -= ctxtadd2per_LostFocus;
            ctxtadd3per.Validate -= ctxtadd3per_LostFocus;
            cbcCountry.PopupOpened -= PopupOpenedEvent;
            cbcCountry.EditValueChanged -= cbcCountry_EditValueChanged;
            cbcCountry.Validate -= Text_Validate;
            cbcState.Validate -= Text_Validate;
            cbcState.PopupOpened -= PopupOpenedEvent;
            cbcState.EditValueChanged -= cbcState_EditValueChanged;
            // txtState and txtCity have handlers on both LostFocus and Validate. Both
            // subscriptions are removed.
            txtState.LostFocus -= txtState_LostFocus;
            txtState.Validate -= Text_Validate;
            cbcPerCity.Validate -= Text_Validate;
            cbcPerCity.PopupOpened -= PopupOpenedEvent;
            cbcPerCity.SelectedIndexChanged -= cbcPerCity_SelectedIndexChanged;
            txtCity.LostFocus -= txtCity_LostFocus;
            txtCity.Validate -= Text_Validate;
            npincodeper.Validate -= npincodeper_LostFocus;
            nisdnoper.Validate -= nisdnoper_LostFocus;
            ntel1per.Validate -= ntel1per_LostFocus;
            nmobileper.Validate -= nmobileper_LostFocus;
            ctxtGstNumber.Validate -= ctxtGstNumber_LostFocus;
            cbcServiceState.PopupOpened -= PopupOpenedEvent;
            leAddressProof.Validate -= Text_Validate;
            leAddressProof.PopupClosed -= leAddressProof_PopupClosed;
            leAddressProof.PopupOpened -= PopupOpenedEvent;
            txtUidAadhar.Validate -= Text_Validate;

            // Resets the form's state fields. Validstring, _UsrAction and PerAddresChk are given
            // concrete values instead of null, so code reading them afterwards sees true, an empty
            // string and false.
            _static = null;
            Validstring = true;
            _UsrAction = string.Empty;
            _cityper = null;
            _citystate = null;
            _fatcaCategory = null;
            _loclientcontainer = null;
            PerAddresChk = false;
            app = null;

            // Clears the required flag on the back-office and first-name editors. This has to
            // happen while the fields still refer to the editors, which stops being true in the
            // block that nulls them.
            MyControlManager.SetIsRequired(txtBackofficid, false);
            MyControlManager.SetIsRequired(txtFirstName, false);

            // Removes the input masks from the text and numeric editors. txtFullName and
            // txtFirstName appear in this block even though they are not nulled with the other
            // editors further down.
            txtBackofficid.Mask = null;
            txtTerminalid.Mask = null;
            txtFormNumber.Mask = null;
            txtFullName.Mask = null;
            txtFirstName.Mask = null;
            txtmiddlename.Mask = null;
            txtlastname.Mask = null;
            txtPanCard.Mask = null;
            txtUidAadhar.Mask = null;
            txtEnrollidAadhar.Mask = null;
            txtEmailAddress.Mask = null;
            txtEmailCC.Mask = null;
            txtEmailBCC.Mask = null;
            txtshortname.Mask = null;
            txtcoradd1.Mask = null;
            txtcoradd2.Mask = null;
            txtcoradd3.Mask = null;
            txtCorState.Mask = null;
            txtCorCity.Mask = null;
            ntxtpincode.Mask = null;
            nisdnocor.Mask = null;
            cstdnocor.Mask = null;
            ntel1.Mask = null;
            ntel2.Mask = null;
            nmobile.Mask = null;
            ctxtadd1per.Mask = null;
            ctxtadd2per.Mask = null;
            ctxtadd3per.Mask = null;
            txtState.Mask = null;
            txtCity.Mask = null;
            npincodeper.Mask = null;
            nisdnoper.Mask = null;
            ntel1per.Mask = null;
            ntel2per.Mask = null;
            ntel3per.Mask = null;
            nPagerNo.Mask = null;
            nfaxnoper.Mask = null;
            nmobileper.Mask = null;
            ctxtGstNumber.Mask = null;

            // Clears the tooltip on each editor and on btnPanCheck. The list also covers the
            // lookup editors such as cbcFirm and cbcServiceState, whose fields are still set at
            // this point.
            txtBackofficid.ToolTip = null;
            txtTerminalid.ToolTip = null;
            cbcPrefix.ToolTip = null;
            leBranchCode.ToolTip = null;
            cbcFirm.ToolTip = null;
            txtFormNumber.ToolTip = null;
            txtFullName.ToolTip = null;
            txtFirstName.ToolTip = null;
            txtmiddlename.ToolTip = null;
            txtlastname.ToolTip = null;
            cbcUccCategory.ToolTip = null;
            cbcStatus.ToolTip = null;
            txtPanCard.ToolTip = null;
            btnPanCheck.ToolTip = null;
            txtUidAadhar.ToolTip = null;
            dtdob.ToolTip = null;
            cbcGender.ToolTip = null;
            cbcMarital.ToolTip = null;
            cbcNationality.ToolTip = null;
            cbcUccService.ToolTip = null;
            cbcContactType.ToolTip = null;
            txtEnrollidAadhar.ToolTip = null;
            txtEmailAddress.ToolTip = null;
            txtEmailCC.ToolTip = null;
            txtEmailBCC.ToolTip = null;
            DtClientAccess.ToolTip = null;
            txtshortname.ToolTip = null;
            txtcoradd1.ToolTip = null;
            txtcoradd2.ToolTip = null;
            txtcoradd3.ToolTip = null;
            cbcCorCountry.ToolTip = null;
            cbcCorrState.ToolTip = null;
            txtCorState.ToolTip = null;
            cbcCorrCity.ToolTip = null;
            txtCorCity.ToolTip = null;
            ntxtpincode.ToolTip = null;
            nisdnocor.ToolTip = null;
            cstdnocor.ToolTip = null;
            ntel1.ToolTip = null;
            ntel2.ToolTip = null;
            nmobile.ToolTip = null;
            leCorrAddressProof.ToolTip = null;
            ctxtadd1per.ToolTip = null;
            ctxtadd2per.ToolTip = null;
            ctxtadd3per.ToolTip = null;
            cbcCountry.ToolTip = null;
            cbcState.ToolTip = null;
            txtState.ToolTip = null;
            txtCity.ToolTip = null;
            npincodeper.ToolTip = null;
            nisdnoper.ToolTip = null;
            ntel1per.ToolTip = null;
            ntel2per.ToolTip = null;
            ntel3per.ToolTip = null;
            nPagerNo.ToolTip = null;
            nfaxnoper.ToolTip = null;
            nmobileper.ToolTip = null;
            ctxtGstNumber.ToolTip = null;
            cbcServiceState.ToolTip = null;

            // txtBackofficid gets a single space, while every other editor in this block gets
            // null.
            txtBackofficid.Text = " ";
            txtFormNumber.Text = null;
            txtFullName.Text = null;
            txtFirstName.Text = null;
            txtmiddlename.Text = null;
            txtlastname.Text = null;
            txtPanCard.Text = null;
            txtUidAadhar.Text = null;
            txtEnrollidAadhar.Text = null;
            txtEmailAddress.Text = null;
            txtEmailCC.Text = null;
            txtEmailBCC.Text = null;
            txtshortname.Text = null;
            txtcoradd1.Text = null;
            txtcoradd2.Text = null;
            txtcoradd3.Text = null;
            txtCorState.Text = null;
            txtCorCity.Text = null;
            ntxtpincode.Text = null;
            nisdnocor.Text = null;
            cstdnocor.Text = null;
            ntel1.Text = null;
            ntel2.Text = null;
            nmobile.Text = null;
            ctxtadd1per.Text = null;
            ctxtadd2per.Text = null;
            ctxtadd3per.Text = null;
            txtState.Text = null;
            txtCity.Text = null;
            npincodeper.Text = null;
            nisdnoper.Text = null;
            ntel1per.Text = null;
            ntel2per.Text = null;
            ntel3per.Text = null;
            nPagerNo.Text = null;
            nfaxnoper.Text = null;
            nmobileper.Text = null;
            ctxtGstNumber.Text = null;

            // From here on these fields are null. Any step that reads one of these editors, such
            // as a handler removal, mask or text reset, must stay above this block.
            txtBackofficid = null;
            txtTerminalid = null;
            txtFormNumber = null;
            txtmiddlename = null;
            txtlastname = null;
            txtPanCard = null;
            txtUidAadhar = null;
            txtEnrollidAadhar = null;
            txtEmailAddress = null;
            txtEmailCC = null;
            txtEmailBCC = null;
            txtshortname = null;
            txtcoradd1 = null;
            txtcoradd2 = null;
            txtcoradd3 = null;
            txtCorState = null;
            txtCorCity = null;
            ntxtpincode = null;
            nisdnocor = null;
            cstdnocor = null;
            ntel1 = null;
            ntel2 = null;
            nmobile = null;
            ctxtadd1per = null;
            ctxtadd2per = null;
            ctxtadd3per = null;
            txtState = null;
            txtCity = null;
            npincodeper = null;
            nisdnoper = null;
            ntel1per = null;
            ntel2per = null;
            ntel3per = null;
            nPagerNo = null;
            nfaxnoper = null;
            nmobileper = null;
            ctxtGstNumber = null;

            // The same nineteen lookup editors pass through four property blocks: DataContext,
            // ItemsSource, DisplayMember and ValueMember. After that they go through a final block
            // that nulls their fields. A new lookup editor needs a line in each block.
            cbcFirm.DataContext = null;
            leBranchCode.DataContext = null;
            cbcPrefix.DataContext = null;
            cbcStatus.DataContext = null;
            cbcUccCategory.DataContext = null;
            cbcGender.DataContext = null;
            cbcMarital.DataContext = null;
            cbcNationality.DataContext = null;
            cbcUccService.DataContext = null;
            cbcContactType.DataContext = null;
            cbcCorCountry.DataContext = null;
            cbcCorrState.DataContext = null;
            cbcCorrCity.DataContext = null;
            leCorrAddressProof.DataContext = null;
            cbcCountry.DataContext = null;
            cbcState.DataContext = null;
            cbcPerCity.DataContext = null;
            cbcServiceState.DataContext = null;
            leAddressProof.DataContext = null;

            // Setting ItemsSource to null empties each list, so the editors stop holding
            // references to the collections they displayed.
            cbcFirm.ItemsSource = null;
            leBranchCode.ItemsSource = null;
            cbcPrefix.ItemsSource = null;
            cbcStatus.ItemsSource = null;
            cbcUccCategory.ItemsSource = null;
            cbcGender.ItemsSource = null;
            cbcMarital.ItemsSource = null;
            cbcNationality.ItemsSource = null;
            cbcUccService.ItemsSource = null;
            cbcContactType.ItemsSource = null;
            cbcCorCountry.ItemsSource = null;
            cbcCorrState.ItemsSource = null;
            cbcCorrCity.ItemsSource = null;
            leCorrAddressProof.ItemsSource = null;
            cbcCountry.ItemsSource = null;
            cbcState.ItemsSource = null;
            cbcPerCity.ItemsSource = null;
            cbcServiceState.ItemsSource = null;
            leAddressProof.ItemsSource = null;

            // DisplayMember and ValueMember are cleared after ItemsSource. With no items source
            // left, the member names have nothing to resolve against.
            cbcFirm.DisplayMember = null;
            leBranchCode.DisplayMember = null;
            cbcPrefix.DisplayMember = null;
            cbcStatus.DisplayMember = null;
            cbcUccCategory.DisplayMember = null;
            cbcGender.DisplayMember = null;
            cbcMarital.DisplayMember = null;
            cbcNationality.DisplayMember = null;
            cbcUccService.DisplayMember = null;
            cbcContactType.DisplayMember = null;
            cbcCorCountry.DisplayMember = null;
            cbcCorrState.DisplayMember = null;
            cbcCorrCity.DisplayMember = null;
            leCorrAddressProof.DisplayMember = null;
            cbcCountry.DisplayMember = null;
            cbcState.DisplayMember = null;
            cbcPerCity.DisplayMember = null;
            cbcServiceState.DisplayMember = null;
            leAddressProof.DisplayMember = null;

            cbcFirm.ValueMember = null;
            leBranchCode.ValueMember = null;
            cbcPrefix.ValueMember = null;
            cbcStatus.ValueMember = null;
            cbcUccCategory.ValueMember = null;
            cbcGender.ValueMember = null;
            cbcMarital.ValueMember = null;
            cbcNationality.ValueMember = null;
            cbcUccService.ValueMember = null;
            cbcContactType.ValueMember = null;
            cbcCorCountry.ValueMember = null;
            cbcCorrState.ValueMember = null;
            cbcCorrCity.ValueMember = null;
            leCorrAddressProof.ValueMember = null;
            cbcCountry.ValueMember = null;
            cbcState.ValueMember = null;
            cbcPerCity.ValueMember = null;
            cbcServiceState.ValueMember = null;
            leAddressProof.ValueMember = null;

            // The lookup fields are nulled only after all four property blocks, because each of
            // those blocks dereferences the same nineteen fields.
            cbcFirm = null;
            leBranchCode = null;
            cbcPrefix = null;
            cbcStatus = null;
            cbcUccCategory = null;
            cbcGender = null;
            cbcMarital = null;
            cbcNationality = null;
            cbcUccService = null;
            cbcContactType = null;
            cbcCorCountry = null;
            cbcCorrState = null;
            cbcCorrCity = null;
            leCorrAddressProof = null;
            cbcCountry = null;
            cbcState = null;
            cbcPerCity = null;
            cbcServiceState = null;
            leAddressProof = null;

            // Empties the editor's Buttons collection before the reference is dropped. The null
            // check skips only the Clear call; the field is set to null either way.
            if (btnCheckEmailID != null)
                btnCheckEmailID.Buttons.Clear();
            btnCheckEmailID = null;

            if (btnCheckMobile != null)
                btnCheckMobile.Buttons.Clear();
            btnCheckMobile = null;
            // chkPermanent's Checked and Unchecked handlers were removed above, so the field can
            // be released here.
            chkPermanent = null;

            // Drops references to the layout items. These fields are not read anywhere earlier in
            // this method, so their position in the sequence does not matter.
            laymidname = null;
            laymarital = null;
            laylastname = null;
            layipv = null;
            layGender = null;
            layfullname = null;
            layFirstname = null;
            layFirmcode = null;
            layenroll = null;
            layemailcc = null;
            layEmailbcc = null;
            layEmail = null;
            laydob = null;
            laycorstd = null;
            laycorpin = null;
            laycorisd = null;
            laycorCountry = null;
            laycoraddr3 = null;
            laycoradd2 = null;
            laycoradd1 = null;
            layConttype = null;
            layclstatus = null;
            layclcode = null;
            laybsewebex = null;
            laybrcode = null;
            layBackoffice = null;
            layacessdate = null;
            llTel3 = null;
            lltel2 = null;
            lltel1 = null;
            llservstate = null;
            llpin = null;
            llperadd = null;
            llpager = null;
            llmobile = null;
            llMob = null;
            llisd = null;
            llgstno = null;
            llfax = null;
            llcountry = null;
            lladdrprf = null;
            lladdrflag = null;
            llAddreproof = null;
            lladdr3 = null;
            lladdr2 = null;
            lladd1 = null;

            // Releases the thirty group fields, grp30 down to grp1. Each assignment is
            // independent, so the descending order has no effect on the result.
            grp30 = null;
            grp29 = null;
            grp28 = null;
            grp27 = null;
            grp26 = null;
            grp25 = null;
            grp24 = null;
            grp23 = null;
            grp22 = null;
            grp21 = null;
            grp20 = null;
            grp19 = null;
            grp18 = null;
            grp17 = null;
            grp16 = null;
            grp15 = null;
            grp14 = null;
            grp13 = null;
            grp12 = null;
            grp11 = null;
            grp10 = null;
            grp9 = null;
            grp8 = null;
            grp7 = null;
            grp6 = null;
            grp5 = null;
            grp4 = null;
            grp3 = null;
            grp2 = null;
            grp1 = null;

            layNationality = null;

            // LayoutRoot's DataContext is cleared while the field still refers to the root.
            // Content is set to null before the field is dropped, which detaches the whole visual
            // tree from this control. LayoutRoot is nulled last because the two steps above
            // dereference it.
            LayoutRoot.DataContext = null;
            Content = null;
            LayoutRoot = null;
        }
        #endregion
    }
}
