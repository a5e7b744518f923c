/*
 * A DevExpress WPF form that shows a client's passport, voter ID, ration card, driving licence,
 * registration, email, STP, custodian and authorization details. The constructor reads the user
 * mode from the application and first makes every editor read-only. Mode "I" then clears the
 * editors, sets input masks and placeholders, and makes them editable. A blank mode with a known
 * client code instead loads the client through an asynchronous service call whose completion
 * handler fills the editors from the first returned record. Every other mode leaves the form empty
 * and read-only. Each method catches its own exceptions and passes them to the error log.
 */
using TalteTra;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors; using AppControls;
using Model;
using System.Reflection;
using System.Windows;
using System.Globalization;
using FenraTo.LDErrorWriter;

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    public partial class LDBasicDataII : BaseControl, IBaseControl
    {
        /// <summary>
        /// The running application cast to App; the constructor reads the user mode and the client
        /// code from it.
        /// </summary>
        App app = (App)App.Current;
        /// <summary>
        /// The user mode copied from the application in the constructor. "I" leads to the editable,
        /// masked form. A blank value together with a client code leads to a data load.
        /// ReadOnlyFalse and NullTextAdd check it again to pick their branch.
        /// </summary>
        public string lc_Mode = string.Empty;
        /// <summary>
        /// The three start-up paths are exclusive: mode "I" never loads data, and a load only
        /// happens when the mode is blank. For example, mode "I" with client code "C01" gives an
        /// empty editable form, while a blank mode with "C01" gives a read-only form filled from
        /// the service.
        /// </summary>
        public LDBasicDataII()
        {
            try
            {
                this.AllowMultipleInstance = false;

                // This must run before anything else touches the editors, because it creates the
                // named controls that the later calls use.
                InitializeComponent();
                lc_Mode = app.Current_UserMode;
                // Every editor starts read-only, so any mode other than "I" needs no further step
                // to lock the form. ReadOnlyFalse then overrides this for mode "I" only.
                ControlDisable();
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }
                // IsNullOrWhiteSpace treats null, "" and "  " alike, so a mode of spaces also
                // counts as blank and still triggers the load.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);
                }
            }
            catch (Exception ex)
            {
                // Any failure in the steps above is logged and then swallowed. The control is
                // still built, but it stays in whatever state the steps had reached.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Asks the master service for the client's second set of basic details. The method returns
        /// before the data arrives: the completion handler writes the editors later. Nothing is
        /// cleared first, so a missing or empty result leaves the editors as they were.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                // A new service client is created on each call. Repeated calls therefore never add
                // a second handler to the same client, and each completion fills the form once.
                MasterProxy.MasterServiceClient lc_ServiceClient = ServiceFactory.CreateMasterClient();
                // The handler is attached before the asynchronous call starts, so the completion
                // event cannot fire without a listener. Its try block is separate from the outer
                // one, because it runs after FillDetails has returned.
                lc_ServiceClient.getjallaLorIICompleted += (src, e) =>
                {
                    try
                    {
                    // This empty list is only a starting value, because the out parameter below
                    // replaces it.
                    List<Model.BackOfficeDataIISC> lc_clientDetails = new List<Model.BackOfficeDataIISC>();
                    // Both checks must return true. If the first one fails, the && stops
                    // evaluation, the result is not read, and the editors stay unchanged.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lc_clientDetails))
                    {
                        // Together with the Count check below, this keeps FirstOrDefault from
                        // returning null, which would throw on the first property access.
                        if (lc_clientDetails != null)
                        {
                            List<Model.BackOfficeDataIISC> divLst = lc_clientDetails;
                            if (divLst.Count > 0)
                            {
                                // Only the first record is used; any further records in the list
                                // are ignored. Each FirstOrDefault call returns that same first
                                // element.
                                txtPassportNo.Text = lc_clientDetails.FirstOrDefault().cpassportno;
                                txtPlaceOfIssue.Text = lc_clientDetails.FirstOrDefault().cplaceofIssue;
                                // Each date is parsed only when it is not the empty string. An
                                // empty date leaves that editor's previous value in place.
                                // ParseExact needs exactly day/month/year with two-digit day and
                                // month: "05/03/2020" gives 5 March 2020, while "5/3/2020" throws
                                // a FormatException, and a null string throws an
                                // ArgumentNullException. This code runs later on completion,
                                // outside the try block around the async call; the try inside
                                // this handler logs these exceptions and skips the fields after.
                                if (lc_clientDetails.FirstOrDefault().dtofissue != "")
                                {
                                    dtpDateOfIssue.EditValue = DateTime.ParseExact(lc_clientDetails.FirstOrDefault().dtofissue, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                if (lc_clientDetails.FirstOrDefault().dtofexp != "")
                                {
                                    dtpDateOfExp.EditValue = DateTime.ParseExact(lc_clientDetails.FirstOrDefault().dtofexp, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                txtVoterId.Text = lc_clientDetails.FirstOrDefault().cvoterid;
                                txtVPlaceOfIssue.Text = lc_clientDetails.FirstOrDefault().cplaceofvoter;
                                if (lc_clientDetails.FirstOrDefault().dtofvoter != "")
                                {
                                    dtpVDateOfIssue.EditValue = DateTime.ParseExact(lc_clientDetails.FirstOrDefault().dtofvoter, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                txtRationCardNo.Text = lc_clientDetails.FirstOrDefault().crationcardno;
                                txtRPlaceOfIssue.Text = lc_clientDetails.FirstOrDefault().cplaceofrationcard;
                                if (lc_clientDetails.FirstOrDefault().dtofration != "")
                                {
                                    dtpRationDateOfIssue.EditValue = DateTime.ParseExact(lc_clientDetails.FirstOrDefault().dtofration, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                txtDlLienceNo.Text = lc_clientDetails.FirstOrDefault().cdrvlicno;
                                txtDlPlaceOfIssue.Text = lc_clientDetails.FirstOrDefault().cplaceofdriving;
                                if (lc_clientDetails.FirstOrDefault().dtofdriving != "")
                                {
                                    dtpDlDateOfIssue.EditValue = DateTime.ParseExact(lc_clientDetails.FirstOrDefault().dtofdriving, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                if (lc_clientDetails.FirstOrDefault().dtofexpdrv != "")
                                {
                                    dtpDlDateOfExp.EditValue = DateTime.ParseExact(lc_clientDetails.FirstOrDefault().dtofexpdrv, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                txtRegNo.Text = lc_clientDetails.FirstOrDefault().cregno;
                                txtRegPlace.Text = lc_clientDetails.FirstOrDefault().cregplace;
                                if (lc_clientDetails.FirstOrDefault().dtplaceiss != "")
                                {
                                    dtpRDateOfIssue.EditValue = DateTime.ParseExact(lc_clientDetails.FirstOrDefault().dtplaceiss, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                txtRegAuthority.Text = lc_clientDetails.FirstOrDefault().cregauth;
                                // Only 0 leaves the box unchecked; any other value, such as 1 or
                                // -1, checks it.
                                chkPersonVerification.IsChecked = (lc_clientDetails.FirstOrDefault().perverify == 0) ? false : true;
                                // Only the exact string "N" leaves the box unchecked. "Y", "n", an
                                // empty string and null all check it.
                                chkSTPTradeBreakUp.IsChecked = (lc_clientDetails.FirstOrDefault().stptrade == "N") ? false : true;
                                // The combo boxes receive the raw text from the record; no match
                                // against their items is made here.
                                cboUCCClientCategory.Text = lc_clientDetails.FirstOrDefault().uccclientcat;
                                txtEmailCC.Text = lc_clientDetails.FirstOrDefault().cemailcc;
                                txtEmailBCC.Text = lc_clientDetails.FirstOrDefault().cemailbcc;
                                cboSTPProvider.Text = lc_clientDetails.FirstOrDefault().cstpprovider;
                                txtFundsManagerCD.Text = lc_clientDetails.FirstOrDefault().cfundsmangercd;
                                txtSEBI.Text = lc_clientDetails.FirstOrDefault().ccustodiansebi;
                                txtExchCode.Text = lc_clientDetails.FirstOrDefault().cclientexch;
                                cboAuthorizationtype.Text = lc_clientDetails.FirstOrDefault().cauthtype;
                                // The authorization date is the last value parsed. If it fails,
                                // the handler's catch runs and the status combo below keeps its
                                // old text.
                                if (lc_clientDetails.FirstOrDefault().dtauth != "")
                                {
                                    dtAuthDate.EditValue = DateTime.ParseExact(lc_clientDetails.FirstOrDefault().dtauth, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                cboStatus.Text = lc_clientDetails.FirstOrDefault().cauthstatus;
                            }
                        }
                    }
                    }
                    catch (Exception exc)
                    {
                        // Logs failures raised while filling the editors, such as a malformed
                        // date. The editors already written keep their new values.
                        LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
                    }
                };
                // Starts the request and returns at once. The editors fill only when the
                // completion handler above runs.
                lc_ServiceClient.getjallaLorIIAsync(tcClientCode);
            }
            catch (Exception ex)
            {
                // This catch only covers creating the client, attaching the handler and starting
                // the call. It does not cover the completion handler, which runs later.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
     

        /// <summary>
        /// Puts every editor on the form into read-only mode, including the check boxes, the combo
        /// boxes and the authorization date. The constructor calls this before choosing a mode, so
        /// it sets the default locked state. Nothing is cleared here, so any values already shown
        /// stay visible.
        /// </summary>
        public void ControlDisable()
        {
            try
            {
                txtPassportNo.IsReadOnly = true;
                txtPlaceOfIssue.IsReadOnly = true;
                dtpDateOfIssue.IsReadOnly = true;
                dtpDateOfExp.IsReadOnly = true;
                txtVoterId.IsReadOnly = true;
                txtVPlaceOfIssue.IsReadOnly = true;
                dtpVDateOfIssue.IsReadOnly = true;
                txtRationCardNo.IsReadOnly = true;
                txtRPlaceOfIssue.IsReadOnly = true;
                dtpRationDateOfIssue.IsReadOnly = true;
                txtDlLienceNo.IsReadOnly = true;
                txtDlPlaceOfIssue.IsReadOnly = true;
                dtpDlDateOfIssue.IsReadOnly = true;
                dtpDlDateOfExp.IsReadOnly = true;
                txtRegNo.IsReadOnly = true;
                txtRegPlace.IsReadOnly = true;
                dtpRDateOfIssue.IsReadOnly = true;
                txtRegAuthority.IsReadOnly = true;
                chkPersonVerification.IsReadOnly = true;
                chkSTPTradeBreakUp.IsReadOnly = true;
                cboUCCClientCategory.IsReadOnly = true;
                txtEmailCC.IsReadOnly = true;
                txtEmailBCC.IsReadOnly = true;
                cboSTPProvider.IsReadOnly = true;
                txtFundsManagerCD.IsReadOnly = true;
                txtSEBI.IsReadOnly = true;
                txtExchCode.IsReadOnly = true;
                cboAuthorizationtype.IsReadOnly = true;
                dtAuthDate.IsReadOnly = true;
                cboStatus.IsReadOnly = true;

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Prepares the form for entry in mode "I": it clears the editors, applies the masks and
        /// placeholders, then unlocks each editor. The one flag decides the read-only state of
        /// every editor it lists, so the editors are always all locked or all unlocked together.
        /// </summary>
        private void ReadOnlyFalse()
        {
            try
            {
                // Starting at true means a call in any mode other than "I" keeps every editor
                // read-only and skips clearing, even though NullTextAdd still runs its non-"I"
                // branch.
                bool isIndia = true;
                if (lc_Mode == "I")
                {
                    // Clearing comes before NullTextAdd, so the editors are empty when the
                    // placeholders are set and those placeholders show at once.
                    ClearText();
                    isIndia = false;
                }
                NullTextAdd();
                // With isIndia false after mode "I", each assignment here makes the editor
                // writable. Because IsReadOnly takes the flag directly, true keeps the editor
                // locked.
                txtPassportNo.IsReadOnly = isIndia;
                txtPlaceOfIssue.IsReadOnly = isIndia;
                dtpDateOfIssue.IsReadOnly = isIndia;
                dtpDateOfExp.IsReadOnly = isIndia;

                txtDlLienceNo.IsReadOnly = isIndia;
                txtDlPlaceOfIssue.IsReadOnly = isIndia;
                dtpDlDateOfIssue.IsReadOnly = isIndia;
                dtpDlDateOfExp.IsReadOnly = isIndia;

                txtRegNo.IsReadOnly = isIndia;
                txtRegPlace.IsReadOnly = isIndia;
                dtpRDateOfIssue.IsReadOnly = isIndia;
                txtRegAuthority.IsReadOnly = isIndia;

                txtVoterId.IsReadOnly = isIndia;
                txtVPlaceOfIssue.IsReadOnly = isIndia;
                dtpVDateOfIssue.IsReadOnly = isIndia;

                txtRationCardNo.IsReadOnly = isIndia;
                txtRPlaceOfIssue.IsReadOnly = isIndia;
                dtpRationDateOfIssue.IsReadOnly = isIndia;

                cboUCCClientCategory.IsReadOnly = isIndia;
                txtEmailCC.IsReadOnly = isIndia;
                txtEmailBCC.IsReadOnly = isIndia;
                cboSTPProvider.IsReadOnly = isIndia;

                txtFundsManagerCD.IsReadOnly = isIndia;
                txtSEBI.IsReadOnly = isIndia;
                txtExchCode.IsReadOnly = isIndia;

                cboAuthorizationtype.IsReadOnly = isIndia;
                dtAuthDate.IsReadOnly = isIndia;
                cboStatus.IsReadOnly = isIndia;

                chkPersonVerification.IsReadOnly = isIndia;
                chkSTPTradeBreakUp.IsReadOnly = isIndia;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Empties the text editors and combo boxes and unchecks both check boxes. It also sets the
        /// passport, licence, ration, registration and voter date editors to null, so the form
        /// starts blank before mode "I" entry.
        /// </summary>
        private void ClearText()
        {
            try
            {
                
                txtPassportNo.Text = ""; txtPlaceOfIssue.Text = "";
                txtDlLienceNo.Text = ""; txtDlPlaceOfIssue.Text = "";
                txtRegNo.Text = ""; txtRegPlace.Text = ""; txtRegAuthority.Text = "";
                txtVoterId.Text = ""; txtVPlaceOfIssue.Text = "";
                txtRationCardNo.Text = ""; txtRPlaceOfIssue.Text = "";
                cboUCCClientCategory.Text = "";
                txtEmailCC.Text = ""; txtEmailBCC.Text = "";
                cboSTPProvider.Text = "";
                txtFundsManagerCD.Text = ""; txtSEBI.Text = ""; txtExchCode.Text = "";
                cboAuthorizationtype.Text = ""; cboStatus.Text = "";
                chkPersonVerification.IsChecked = false; chkSTPTradeBreakUp.IsChecked = false;
                dtpDateOfIssue.EditValue = null; dtpDateOfExp.EditValue = null;
                dtpDlDateOfIssue.EditValue = null; dtpDlDateOfExp.EditValue = null;
                dtpRationDateOfIssue.EditValue = null; dtpRDateOfIssue.EditValue = null;
                dtpVDateOfIssue.EditValue = null;

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets up the editors' entry rules for the current mode. For "I" it adds placeholder text,
        /// regular-expression or date masks and tooltips. For any other mode it removes the
        /// placeholders and turns masking off, but keeps the tooltips. ReadOnlyFalse calls it after
        /// clearing and before the editors are unlocked.
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    // NullText is shown while the editor has no value, so it works as a prompt for
                    // the empty editors that ClearText leaves behind.
                    txtPassportNo.NullText = "Indian Passport Number";
                    txtPassportNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The mask accepts one to nine uppercase letters or digits. For example,
                    // "A1234567" fits, while "a1234567" does not, because lowercase is outside the
                    // set.
                    txtPassportNo.Mask = "[A-Z0-9]{1,9}";
                    // AllowNullInput lets the user leave the field empty instead of being forced
                    // to satisfy the mask.
                    txtPassportNo.AllowNullInput = true;
                    // MaskUseAsDisplayFormat also applies the mask's formatting when the editor is
                    // not focused, so the shown text and the entered text match.
                    txtPassportNo.MaskUseAsDisplayFormat = true;
                    txtPassportNo.SetToolTip("Indian Passport Number");

                    txtPlaceOfIssue.NullText = "Passport Place of Issue";
                    txtPlaceOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Unlike the number masks, this set includes a space, so a two-word place such
                    // as "NEW TOWN" (eight characters) fits within the 29 allowed.
                    txtPlaceOfIssue.Mask = "[A-Z ]{1,29}";
                    txtPlaceOfIssue.AllowNullInput = true;
                    txtPlaceOfIssue.MaskUseAsDisplayFormat = true;
                    txtPlaceOfIssue.SetToolTip("Passport Place of Issue");

                    // The date masks use the same day/month/year pattern that FillDetails parses.
                    // A loaded value such as 05/03/2020 therefore shows as "05/03/2020".
                    dtpDateOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dtpDateOfIssue.Mask = "dd/MM/yyyy";
                    dtpDateOfIssue.AllowNullInput = true;
                    dtpDateOfIssue.MaskUseAsDisplayFormat = true;
                    dtpDateOfIssue.SetToolTip("Passport Issue Date");

                    dtpDateOfExp.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dtpDateOfExp.Mask = "dd/MM/yyyy";
                    dtpDateOfExp.AllowNullInput = true;
                    dtpDateOfExp.MaskUseAsDisplayFormat = true;
                    dtpDateOfExp.SetToolTip("Passport Expiry Date");

                    txtDlLienceNo.NullText = "Driving Licence Number";
                    txtDlLienceNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Licence numbers may be up to 15 uppercase letters or digits, with no spaces
                    // or hyphens.
                    txtDlLienceNo.Mask = "[A-Z0-9]{1,15}";
                    txtDlLienceNo.AllowNullInput = true;
                    txtDlLienceNo.MaskUseAsDisplayFormat = true;
                    txtDlLienceNo.SetToolTip("Driving Licence Number");

                    txtDlPlaceOfIssue.NullText = "Driving Licence Place of Issue";
                    txtDlPlaceOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtDlPlaceOfIssue.Mask = "[A-Z ]{1,29}";
                    txtDlPlaceOfIssue.AllowNullInput = true;
                    txtDlPlaceOfIssue.MaskUseAsDisplayFormat = true;
                    txtDlPlaceOfIssue.SetToolTip("Driving Licence Place of Issue");

                    dtpDlDateOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dtpDlDateOfIssue.Mask = "dd/MM/yyyy";
                    dtpDlDateOfIssue.AllowNullInput = true;
                    dtpDlDateOfIssue.MaskUseAsDisplayFormat = true;
                    dtpDlDateOfIssue.SetToolTip("Driving Licence Date of Issue");

                    dtpDlDateOfExp.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dtpDlDateOfExp.Mask = "dd/MM/yyyy";
                    dtpDlDateOfExp.AllowNullInput = true;
                    dtpDlDateOfExp.MaskUseAsDisplayFormat = true;
                    dtpDlDateOfExp.SetToolTip("Driving Licence Date of Expiry");

                    txtRegNo.NullText = "Registration Number";
                    txtRegNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtRegNo.Mask = "[A-Z0-9]{1,10}";
                    txtRegNo.AllowNullInput = true;
                    txtRegNo.MaskUseAsDisplayFormat = true;
                    txtRegNo.SetToolTip("Registration Number");

                    txtRegPlace.NullText = "Registered Place";
                    txtRegPlace.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // This place mask has no space in its set, so only a single run of uppercase
                    // letters fits. The voter and ration place masks below use the same set.
                    txtRegPlace.Mask = "[A-Z]{1,29}";
                    txtRegPlace.AllowNullInput = true;
                    txtRegPlace.MaskUseAsDisplayFormat = true;
                    txtRegPlace.SetToolTip("Registered Place");

                    dtpRDateOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dtpRDateOfIssue.Mask = "dd/MM/yyyy";
                    dtpRDateOfIssue.AllowNullInput = true;
                    dtpRDateOfIssue.MaskUseAsDisplayFormat = true;
                    dtpRDateOfIssue.SetToolTip("Registration Date");

                    txtRegAuthority.NullText = "Registered Authority";
                    txtRegAuthority.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The authority mask allows uppercase letters, spaces and digits, up to 20
                    // characters.
                    txtRegAuthority.Mask = "[A-Z 0-9]{1,20}";
                    txtRegAuthority.AllowNullInput = true;
                    txtRegAuthority.MaskUseAsDisplayFormat = true;
                    txtRegAuthority.SetToolTip("Registered Authority");

                    txtVoterId.NullText = "Voter ID Number";
                    txtVoterId.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Voter ID numbers may be up to 14 uppercase letters or digits.
                    txtVoterId.Mask = "[A-Z0-9]{1,14}";
                    txtVoterId.AllowNullInput = true;
                    txtVoterId.MaskUseAsDisplayFormat = true;
                    txtVoterId.SetToolTip("Voter ID Number");

                    txtVPlaceOfIssue.NullText = "Voter ID Place of Issue";
                    txtVPlaceOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtVPlaceOfIssue.Mask = "[A-Z]{1,29}";
                    txtVPlaceOfIssue.AllowNullInput = true;
                    txtVPlaceOfIssue.MaskUseAsDisplayFormat = true;
                    txtVPlaceOfIssue.SetToolTip("Voter ID Place of Issue");

                    dtpVDateOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dtpVDateOfIssue.Mask = "dd/MM/yyyy";
                    dtpVDateOfIssue.AllowNullInput = true;
                    dtpVDateOfIssue.MaskUseAsDisplayFormat = true;
                    dtpVDateOfIssue.SetToolTip("Voter ID Date of Issue");

                    txtRationCardNo.NullText = "Ration Card Number";
                    txtRationCardNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtRationCardNo.Mask = "[A-Z0-9]{1,10}";
                    txtRationCardNo.AllowNullInput = true;
                    txtRationCardNo.MaskUseAsDisplayFormat = true;
                    txtRationCardNo.SetToolTip("Ration Card Number");

                    txtRPlaceOfIssue.NullText = "Ration Card Place of Issue";
                    txtRPlaceOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtRPlaceOfIssue.Mask = "[A-Z]{1,29}";
                    txtRPlaceOfIssue.AllowNullInput = true;
                    txtRPlaceOfIssue.MaskUseAsDisplayFormat = true;
                    txtRPlaceOfIssue.SetToolTip("Ration Card Place of Issue");

                    dtpRationDateOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dtpRationDateOfIssue.Mask = "dd/MM/yyyy";
                    dtpRationDateOfIssue.AllowNullInput = true;
                    dtpRationDateOfIssue.MaskUseAsDisplayFormat = true;
                    dtpRationDateOfIssue.SetToolTip("Ration Card Issue Date");

                    // The category, authorization type and status combos get only a placeholder
                    // and a tooltip, with no mask.
                    cboUCCClientCategory.NullText = "Client Cateogry";
                    cboUCCClientCategory.SetToolTip("Client Cateogry");

                    txtEmailCC.NullText = "E-Mail Details";
                    txtEmailCC.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The mask takes lowercase letters, digits, dots, underscores or hyphens
                    // before the @. After it come a domain of lowercase letters, digits, dots or
                    // hyphens, then a dot and a two-to-four-letter lowercase ending. Uppercase
                    // letters and a second address in the same field do not fit.
                    txtEmailCC.Mask = "[a-z0-9._-]+@[a-z0-9.-]+\\.[a-z]{2,4}";
                    txtEmailCC.AllowNullInput = true;
                    txtEmailCC.MaskUseAsDisplayFormat = true;
                    txtEmailCC.SetToolTip("E-Mail Details");

                    txtEmailBCC.NullText = "E-Mail BCC Details ";
                    txtEmailBCC.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtEmailBCC.Mask = "[a-z0-9._-]+@[a-z0-9.-]+\\.[a-z]{2,4}";
                    txtEmailBCC.AllowNullInput = true;
                    txtEmailBCC.MaskUseAsDisplayFormat = true;
                    txtEmailBCC.SetToolTip("E-Mail BCC Details");

                    cboSTPProvider.NullText = "STP Provider";
                    cboSTPProvider.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The STP provider combo is masked like a text editor: up to 15 uppercase
                    // letters or digits.
                    cboSTPProvider.Mask = "[A-Z0-9]{1,15}";
                    cboSTPProvider.AllowNullInput = true;
                    cboSTPProvider.MaskUseAsDisplayFormat = true;
                    cboSTPProvider.SetToolTip("STP Provider");

                    txtFundsManagerCD.NullText = "Fund Mang Code";
                    txtFundsManagerCD.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtFundsManagerCD.Mask = "[A-Z0-9]{1,15}";
                    txtFundsManagerCD.AllowNullInput = true;
                    txtFundsManagerCD.MaskUseAsDisplayFormat = true;
                    txtFundsManagerCD.SetToolTip("Fund Manager Code");

                    txtSEBI.NullText = "Sebi Custodian Code";
                    txtSEBI.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The SEBI custodian mask allows up to 25 uppercase letters or digits, the
                    // longest of the code masks.
                    txtSEBI.Mask = "[A-Z0-9]{1,25}";
                    txtSEBI.AllowNullInput = true;
                    txtSEBI.MaskUseAsDisplayFormat = true;
                    txtSEBI.SetToolTip("SEBI Custodian Code");

                    txtExchCode.NullText = "Exchange Code";
                    txtExchCode.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The exchange code accepts letters only, one to sixteen, with no digits.
                    txtExchCode.Mask = "[A-Z]{1,16}";
                    txtExchCode.AllowNullInput = true;
                    txtExchCode.MaskUseAsDisplayFormat = true;
                    txtExchCode.SetToolTip("Exchange Code");

                    cboAuthorizationtype.NullText = "Authorization Type";
                    cboAuthorizationtype.SetToolTip("Authorization Type");

                    // The authorization date gets the same date mask as the document dates.
                    dtAuthDate.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dtAuthDate.Mask = "dd/MM/yyyy";
                    dtAuthDate.AllowNullInput = true;
                    dtAuthDate.MaskUseAsDisplayFormat = true;
                    dtAuthDate.SetToolTip("Authorization Date");

                    cboStatus.NullText = "Status";
                    cboStatus.SetToolTip("Client Status");

                }
                else
                {
                    // For modes other than "I" the placeholders are emptied and the mask
                    // placeholders are hidden. The tooltips are still set, so hovering works in
                    // read-only view too.
                    txtPassportNo.NullText = "";
                    txtPassportNo.MaskShowPlaceHolders = false;
                    txtPassportNo.SetToolTip("Indian Passport Number");

                    txtPlaceOfIssue.NullText = "";
                    txtPlaceOfIssue.MaskShowPlaceHolders = false;
                    txtPlaceOfIssue.SetToolTip("Passport Place of Issue");

                    dtpDateOfIssue.MaskShowPlaceHolders = false;
                    dtpDateOfIssue.SetToolTip("Passport Issue Date");

                    dtpDateOfExp.MaskShowPlaceHolders = false;
                    dtpDateOfExp.SetToolTip("Passport Expiry Date");

                    txtDlLienceNo.NullText = "";
                    txtDlLienceNo.MaskShowPlaceHolders = false;
                    txtDlLienceNo.SetToolTip("Driving Licence Number");

                    txtDlPlaceOfIssue.NullText = "";
                    txtDlPlaceOfIssue.MaskShowPlaceHolders = false;
                    txtDlPlaceOfIssue.SetToolTip("Driving Licence Place of Issue");

                    dtpDlDateOfIssue.MaskShowPlaceHolders = false;
                    dtpDlDateOfIssue.SetToolTip("Driving Licence Date of Issue");

                    dtpDlDateOfExp.MaskShowPlaceHolders = false;
                    dtpDlDateOfExp.SetToolTip("Driving Licence Date of Expiry");

                    txtRegNo.NullText = "";
                    txtRegNo.MaskShowPlaceHolders = false;
                    txtRegNo.SetToolTip("Registration Number");

                    txtRegPlace.NullText = "";
                    txtRegPlace.MaskShowPlaceHolders = false;
                    txtRegPlace.SetToolTip("Registered Place");

                    dtpRDateOfIssue.NullText = "";
                    dtpRDateOfIssue.MaskShowPlaceHolders = false;
                    dtpRDateOfIssue.SetToolTip("Registration Date");

                    txtRegAuthority.NullText = "";
                    txtRegAuthority.MaskShowPlaceHolders = false;
                    txtRegAuthority.SetToolTip("Registered Authority");

                    txtVoterId.NullText = "";
                    txtVoterId.MaskShowPlaceHolders = false;
                    txtVoterId.SetToolTip("Voter ID Number");

                    txtVPlaceOfIssue.NullText = "";
                    txtVPlaceOfIssue.MaskShowPlaceHolders = false;
                    txtVPlaceOfIssue.SetToolTip("Voter ID Place of Issue");

                    dtpVDateOfIssue.NullText = "";
                    dtpVDateOfIssue.MaskShowPlaceHolders = false;
                    dtpVDateOfIssue.SetToolTip("Voter ID Date of Issue");

                    txtRationCardNo.NullText = "";
                    txtRationCardNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtRationCardNo.SetToolTip("Ration Card Number");

                    txtRPlaceOfIssue.NullText = "";
                    txtRPlaceOfIssue.MaskShowPlaceHolders = false;
                    txtRPlaceOfIssue.SetToolTip("Ration Card Place of Issue");

                    dtpRationDateOfIssue.MaskShowPlaceHolders = false;
                    dtpRationDateOfIssue.SetToolTip("Ration Card Issue Date");

                    cboUCCClientCategory.NullText = "";
                    cboUCCClientCategory.SetToolTip("Client Cateogry");

                    txtEmailCC.NullText = "";
                    txtEmailCC.MaskShowPlaceHolders = false;
                    txtEmailCC.SetToolTip("E-Mail Details");

                    txtEmailBCC.NullText = "";
                    txtEmailBCC.MaskShowPlaceHolders = false;
                    txtEmailBCC.SetToolTip("E-Mail BCC Details");

                    cboSTPProvider.NullText = "";
                    cboSTPProvider.MaskShowPlaceHolders = false;
                    cboSTPProvider.SetToolTip("STP Provider");

                    txtFundsManagerCD.NullText = "";
                    txtFundsManagerCD.MaskShowPlaceHolders = false;
                    txtFundsManagerCD.SetToolTip("Fund Manager Code");

                    txtSEBI.NullText = "";
                    txtSEBI.MaskShowPlaceHolders = false;
                    txtSEBI.SetToolTip("SEBI Custodian Code");

                    txtExchCode.NullText = "";
                    txtExchCode.MaskShowPlaceHolders = false;
                    txtExchCode.SetToolTip("Exchange Code");

                    cboAuthorizationtype.NullText = "";
                    cboAuthorizationtype.SetToolTip("Authorization Type");

                    dtAuthDate.MaskShowPlaceHolders = false;
                    dtAuthDate.SetToolTip("Authorization Date");

                    cboStatus.NullText = "";
                    cboStatus.SetToolTip("Client Status");


                    // Turning masking off lets loaded values appear exactly as stored, whatever
                    // their form. The three combo boxes that have no mask in the "I" branch are
                    // not listed here.
                    txtPassportNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtPlaceOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpDateOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpDateOfExp.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtDlLienceNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtDlPlaceOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpDlDateOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpDlDateOfExp.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtRegNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtRegPlace.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpRDateOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtRegAuthority.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtVoterId.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtVPlaceOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpVDateOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtRationCardNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtRPlaceOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpRationDateOfIssue.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtEmailCC.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtEmailBCC.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboSTPProvider.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtFundsManagerCD.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSEBI.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtExchCode.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtAuthDate.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns an empty title for this control.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        /// <summary>
        /// No control is offered as the default focus target; the property always returns null.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Holds nothing to release. The service client from FillDetails is a local variable and is
        /// not kept in any field.
        /// </summary>
        public void Dispose()
        {

        }
    }
}
