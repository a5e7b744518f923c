/*
 * Shows and edits the second and third joint-holder details of one client on a DevExpress form.
 * The constructor reads the user mode from the running App. Mode "I" clears every editor, adds
 * prompts and input masks, and makes the editors writable. A blank mode with a client code set
 * asks the master service for that client's joint-holder record instead. FillDetails sends that
 * request asynchronously, and its completion handler copies the first returned record into the
 * editors, turning dd/MM/yyyy text into dates. Errors in the constructor, the loader, its reply
 * handler and the three setup methods are written to the error log and not rethrown.
 */
using AppControls;
using DevExpress.Xpf.Core;
using FenraTo;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    /// <summary>
    /// Interaction logic for LDJointHolderDetail.xaml
    /// </summary>
    public partial class LDJointHolderDetail : BaseControl, IBaseControl
    {
        /// <summary>
        /// Field initializers run before the constructor body, so if Application.Current is not an
        /// App this cast throws outside the constructor's try block and the control is not created
        /// at all.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// The mode is copied once from the App in the constructor and then read by ReadOnlyFalse
        /// and NullTextAdd. "I" means blank, masked, writable entry. A blank value with a client
        /// code means a load from the service. Any other value leaves the editors as the markup
        /// built them.
        /// </summary>
        public string lc_Mode = string.Empty;
        /// <summary>
        /// The order of the steps matters: the markup must be loaded before the mode is read and
        /// acted on, because both branches below touch the named editors that InitializeComponent
        /// creates.
        /// </summary>
        public LDJointHolderDetail()
        {
            try
            {
                AllowMultipleInstance = false;
                // Every editor referenced by the other methods is created here, so nothing that
                // reads or writes a control may be moved above this call.
                InitializeComponent();
               
                lc_Mode = app.Current_UserMode;

                // In entry mode the form is prepared for new data. ReadOnlyFalse clears it,
                // applies masks and unlocks every editor.
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }

                // Both conditions are needed. For example, mode "I" with client code "C001" only
                // prepares an empty form and does no load. A blank mode with "C001" starts the
                // load. Mode "V" with "C001" does neither, because the mode is not blank.
                if ((!string.IsNullOrWhiteSpace(app.ClientCode)) && (string.IsNullOrWhiteSpace(lc_Mode)))
                {
                    // The load returns at once, so the constructor finishes before any data
                    // reaches the editors; the fields fill in later when the reply arrives.
                    FillDetails(app.ClientCode);
                }
            }

            catch (Exception ex)
            {
                // A failure here is logged with message, stack trace and method name, and the
                // partly set up control is still returned to the caller.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }


        /// <summary>
        /// Public, so the host can call it again with another client code. Each call creates its
        /// own service client and handler, so two calls send two requests and each reply overwrites
        /// the editors; the reply that arrives last decides what is shown.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
              // A new proxy is made for every call, so the handler below is attached to this
              // request only and no earlier subscription can fire for it.
              MasterServiceClient lsrvMastCli = ServiceFactory.CreateMasterClient();
              // The handler runs when the reply arrives, after the surrounding try block has
              // already ended, so it has a try/catch of its own.
              lsrvMastCli.getJointHolderCompleted += (src, e) =>
                    {
                        // The handler sets control properties directly, so it has to run on the
                        // thread that owns the controls.
                        try
                        {
                        // The form is filled only when ErrorHandle accepts the reply's error
                        // state; when it returns false the editors keep whatever they showed
                        // before.
                        if (DeCompressor.ErrorHandle(e.Error))
                        {
                             System.Collections.Generic.List<JointHolderSC> lObjJointHoldSC;
                             // Execute unpacks the raw result into the typed list through the out
                             // parameter, and nothing is assigned to any editor unless it reports
                             // success.
                             if (DeCompressor.Execute(e.Result, out lObjJointHoldSC))
                            {
                                // A null or empty list changes nothing: the editors are not
                                // cleared, so values from an earlier load or from the markup stay
                                // on screen.
                                if (lObjJointHoldSC != null && lObjJointHoldSC.Count > 0)
                                {
                                    // Only the first record is used and any further records are
                                    // ignored. Because the count is at least one here, every
                                    // FirstOrDefault call in this block returns that same first
                                    // element.
                                    cboSecHoldPreFix.Text = lObjJointHoldSC.FirstOrDefault().CPREFIX;
                                    txtSecHoldName.Text = lObjJointHoldSC.FirstOrDefault().CNAMEOFSH;
                                    cboSecHoldRelation.Text = lObjJointHoldSC.FirstOrDefault().CRELATIONSHIP;
                                    // A date column holds either an empty string or a
                                    // day/month/year text. When it is empty, the date editor is
                                    // not touched and keeps any earlier value. A null string is
                                    // not empty, so it reaches ParseExact, which throws; the
                                    // handler's catch logs it and the later fields stay as
                                    // they were.
                                    if (lObjJointHoldSC.FirstOrDefault().DDATEOFBIRTH != "")
                                    {
                                        // The text must match day, month and year exactly, with
                                        // two-digit day and month. For example, "05/03/1990"
                                        // becomes 5 March 1990, while "5/3/1990" or "1990-03-05"
                                        // throws a FormatException.
                                        dtpSecHoldDOB.EditValue = DateTime.ParseExact(lObjJointHoldSC.FirstOrDefault().DDATEOFBIRTH, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                    }
                                    // Plain text columns are copied as they are, so a null value
                                    // from the record simply leaves the editor with no text rather
                                    // than raising an error.
                                    txtSecHoldPanCard.Text = lObjJointHoldSC.FirstOrDefault().CPANNUMBER;
                                    // The numeric flag becomes a tick only when it is non-zero: 0
                                    // clears the box, while 1, 2 or -1 all tick it.
                                    chkSecHoldMinor.IsChecked = (lObjJointHoldSC.FirstOrDefault().NMINORFLAG == 0 ? false : true);
                                    txtSecHoldAdd1.Text = lObjJointHoldSC.FirstOrDefault().CADDRESS1;
                                    txtSecHoldAdd2.Text = lObjJointHoldSC.FirstOrDefault().CADDRESS2;
                                    txtSecHoldAdd3.Text = lObjJointHoldSC.FirstOrDefault().CADDRESS3;
                                    txtSecHoldEMailId.Text = lObjJointHoldSC.FirstOrDefault().CEMAIL;
                                    cboSecHoldCountry.Text = lObjJointHoldSC.FirstOrDefault().CCOUNTRY;
                                    cboSecHoldState.Text = lObjJointHoldSC.FirstOrDefault().CSTATE;
                                    cboSecHoldCity.Text = lObjJointHoldSC.FirstOrDefault().CCITY;
                                    // The number is turned into text before it is shown, so the
                                    // editor receives the digits of the stored value; for example
                                    // 400001 is shown as the text "400001".
                                    txtSecHoldPinCode.Text = lObjJointHoldSC.FirstOrDefault().NPINCODE.ToString();
                                    txtSecHoldTele1.Text = lObjJointHoldSC.FirstOrDefault().CTELEPHONE1;
                                    txtSecHoldTele2.Text = lObjJointHoldSC.FirstOrDefault().CTELEPHONE2;
                                    txtSecHoldTele3.Text = lObjJointHoldSC.FirstOrDefault().CTELEPHONE3;
                                    txtSecHoldMobile.Text = lObjJointHoldSC.FirstOrDefault().CMOBILE;
                                    txtSecHoldFax.Text = lObjJointHoldSC.FirstOrDefault().CFAXNO;
                                    txtSecHoldPager.Text = lObjJointHoldSC.FirstOrDefault().CPAGER;
                                    cboSecHoldSex.Text = lObjJointHoldSC.FirstOrDefault().CGENDER;
                                    txtSecHoldNationality.Text = lObjJointHoldSC.FirstOrDefault().CNATIONALITY;
                                    cboSecHoldMaritalStatus.Text = lObjJointHoldSC.FirstOrDefault().CMARITALSTATUS;
                                    txtSecHoldPassportNo.Text = lObjJointHoldSC.FirstOrDefault().CPASSPORTNO;
                                    txtSecHoldPassIssPlac.Text = lObjJointHoldSC.FirstOrDefault().CPASSPORTISSUEPLACE;
                                    // Passport issue and expiry dates follow the same rule as the
                                    // birth date: empty text leaves the editor alone, anything
                                    // else must be dd/MM/yyyy.
                                    if (lObjJointHoldSC.FirstOrDefault().DPASSPORTISSUEDATE != "")
                                    {
                                        dtpSecHoldIssedOn.EditValue = DateTime.ParseExact(lObjJointHoldSC.FirstOrDefault().DPASSPORTISSUEDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                    }
                                    if (lObjJointHoldSC.FirstOrDefault().DPASSPORTEXPIRYDATE != "")
                                    {
                                        dtpSecHoldExpiredOn.EditValue = DateTime.ParseExact(lObjJointHoldSC.FirstOrDefault().DPASSPORTEXPIRYDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                    }
                                    // The third holder's values come from the same record, in the
                                    // columns with the extra T or the alternate names. They are
                                    // set after the second holder's three date parses, so a bad
                                    // date there leaves every third-holder editor unchanged.
                                    cboThirdHoldPreFix.Text = lObjJointHoldSC.FirstOrDefault().CTPREFIX;
                                    txtThirdHoldName.Text = lObjJointHoldSC.FirstOrDefault().CNAMEOFTH;
                                    cboThirdHoldRelation.Text = lObjJointHoldSC.FirstOrDefault().CTRELATIONSHIP;
                                    // Same date rule as for the second holder; a parse failure
                                    // here stops the remaining third-holder fields, including the
                                    // passport dates below.
                                    if (lObjJointHoldSC.FirstOrDefault().DTDATEOFBIRTH != "")
                                    {
                                        dtpThirdHoldDOB.EditValue = DateTime.ParseExact(lObjJointHoldSC.FirstOrDefault().DTDATEOFBIRTH, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                    }
                                    txtThirdHoldPanCard.Text = lObjJointHoldSC.FirstOrDefault().CTPANNUMBER;
                                    // Same flag rule as the second holder: zero unticks, any other
                                    // number ticks.
                                    chkThirdHoldMinor.IsChecked = (lObjJointHoldSC.FirstOrDefault().NTMINORFLAG == 0 ? false : true);
                                    txtThirdHoldAdd1.Text = lObjJointHoldSC.FirstOrDefault().CADD1;
                                    txtThirdHoldAdd2.Text = lObjJointHoldSC.FirstOrDefault().CADD2;
                                    txtThirdHoldAdd3.Text = lObjJointHoldSC.FirstOrDefault().CADDR3;
                                    txtThirdHoldEMailId.Text = lObjJointHoldSC.FirstOrDefault().CTEMAIL;
                                    cboThirdHoldCountry.Text = lObjJointHoldSC.FirstOrDefault().CTCOUNTRY;
                                    cboThirdHoldState.Text = lObjJointHoldSC.FirstOrDefault().CTSTATE;
                                    cboThirdHoldCity.Text = lObjJointHoldSC.FirstOrDefault().CTCITY;
                                    // As with the second holder, the pin code number is turned
                                    // into text before it is shown.
                                    txtThirdHoldPinCode.Text = lObjJointHoldSC.FirstOrDefault().NTPINCODE.ToString();
                                    txtThirdHoldTele1.Text = lObjJointHoldSC.FirstOrDefault().CTELE1; 
                                    txtThirdHoldTele2.Text = lObjJointHoldSC.FirstOrDefault().CTELE2;
                                    txtThirdHoldTele3.Text = lObjJointHoldSC.FirstOrDefault().CTELE3;
                                    txtThirdHoldMobile.Text = lObjJointHoldSC.FirstOrDefault().CTMOBILE;
                                    txtThirdHoldFax.Text = lObjJointHoldSC.FirstOrDefault().CFAXNO;
                                    txtThirdHoldPager.Text = lObjJointHoldSC.FirstOrDefault().CTPAGER;
                                    cboThirdHoldSex.Text = lObjJointHoldSC.FirstOrDefault().CTGENDER;
                                    txtThirdHoldNationality.Text = lObjJointHoldSC.FirstOrDefault().CTNATIONALITY;
                                    cboThirdHoldMaritalStatus.Text = lObjJointHoldSC.FirstOrDefault().CTMARITALSTATUS;
                                    txtThirdHoldPassportNo.Text = lObjJointHoldSC.FirstOrDefault().CTPASSPORTNO;
                                    txtThirdHoldPassIssPlac.Text = lObjJointHoldSC.FirstOrDefault().CTPASSPORTISSUEPLACE;
                                    // These last two parses are the final steps of the handler, so
                                    // a failure in either one affects only the dates after it.
                                    if (lObjJointHoldSC.FirstOrDefault().DTPASSPORTISSUEDATE != "")
                                    {
                                        dtpThirdHoldIssedOn.EditValue = DateTime.ParseExact(lObjJointHoldSC.FirstOrDefault().DTPASSPORTISSUEDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                    }
                                    if (lObjJointHoldSC.FirstOrDefault().DTPASSPORTEXPIRYDATE != "")
                                    {
                                        dtpThirdHoldExpiredOn.EditValue = DateTime.ParseExact(lObjJointHoldSC.FirstOrDefault().DTPASSPORTEXPIRYDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                    }
                                }
                            }
                        }
                        }
                        catch (Exception exc)
                        {
                            // Errors raised while filling the form, including date parse failures,
                            // end up here and are logged; the fields set before the failure keep
                            // their new values.
                            LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
                        }
                    };
              // The handler is attached before this call so the reply cannot be missed. The call
              // returns at once, and the results arrive later through the handler.
              lsrvMastCli.getJointHolderAsync(tcClientCode);
            }
            catch (Exception ex)
            {
                // This catch covers only making the proxy and starting the request; anything that
                // goes wrong while handling the reply is caught inside the handler itself.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

          
        }

        /// <summary>
        /// Sets every editor's read-only state from lc_Mode. In mode "I" it first empties the form,
        /// and in every mode it then applies prompts and masks through NullTextAdd, so a mode
        /// change must be made before calling it.
        /// </summary>
        private void ReadOnlyFalse()
        {
            try
            {
                // Starts as locked, so any mode other than "I" ends with all listed editors
                // read-only and their contents left as they were.
                bool lbReadOnly = true;
                string lstrMsg = "";
                if (lc_Mode == "I")
                {
                    // Clearing comes before the prompts and masks are applied, so the editors are
                    // already empty when NullTextAdd sets them up for entry.
                    ClearText();
                    lbReadOnly = false;
                }

                // Runs in every mode: with "I" it adds prompts and masks, and with any other mode
                // it removes them.
                NullTextAdd();

                // All editors of both holders get the same flag. The two minor check boxes are not
                // in this list and keep their existing read-only state.
                txtSecHoldName.IsReadOnly = lbReadOnly;
                cboSecHoldRelation.IsReadOnly = lbReadOnly;
                dtpSecHoldDOB.IsReadOnly = lbReadOnly;
                txtSecHoldPanCard.IsReadOnly = lbReadOnly;
                cboSecHoldPreFix.IsReadOnly = lbReadOnly;
                txtSecHoldAdd1.IsReadOnly = lbReadOnly;
                txtSecHoldAdd2.IsReadOnly = lbReadOnly;
                txtSecHoldAdd3.IsReadOnly = lbReadOnly;
                txtSecHoldEMailId.IsReadOnly = lbReadOnly;
                cboSecHoldCountry.IsReadOnly = lbReadOnly;
                cboSecHoldState.IsReadOnly = lbReadOnly;
                cboSecHoldCity.IsReadOnly = lbReadOnly;
                txtSecHoldPinCode.IsReadOnly = lbReadOnly;
                txtSecHoldTele1.IsReadOnly = lbReadOnly;
                txtSecHoldTele2.IsReadOnly = lbReadOnly;
                txtSecHoldTele3.IsReadOnly = lbReadOnly;
                txtSecHoldMobile.IsReadOnly = lbReadOnly;
                txtSecHoldFax.IsReadOnly = lbReadOnly;
                txtSecHoldPager.IsReadOnly = lbReadOnly;
                cboSecHoldSex.IsReadOnly = lbReadOnly;
                txtSecHoldNationality.IsReadOnly = lbReadOnly;
                cboSecHoldMaritalStatus.IsReadOnly = lbReadOnly;
                txtSecHoldPassportNo.IsReadOnly = lbReadOnly;
                txtSecHoldPassIssPlac.IsReadOnly = lbReadOnly;
                dtpSecHoldIssedOn.IsReadOnly = lbReadOnly;
                dtpSecHoldExpiredOn.IsReadOnly = lbReadOnly;
                txtThirdHoldName.IsReadOnly = lbReadOnly;
                cboThirdHoldRelation.IsReadOnly = lbReadOnly;
                dtpThirdHoldDOB.IsReadOnly = lbReadOnly;
                txtThirdHoldPanCard.IsReadOnly = lbReadOnly;
                cboThirdHoldPreFix.IsReadOnly = lbReadOnly;
                txtThirdHoldAdd1.IsReadOnly = lbReadOnly;
                txtThirdHoldAdd2.IsReadOnly = lbReadOnly;
                txtThirdHoldAdd3.IsReadOnly = lbReadOnly;
                txtThirdHoldEMailId.IsReadOnly = lbReadOnly;
                cboThirdHoldCountry.IsReadOnly = lbReadOnly;
                cboThirdHoldState.IsReadOnly = lbReadOnly;
                cboThirdHoldCity.IsReadOnly = lbReadOnly;
                txtThirdHoldPinCode.IsReadOnly = lbReadOnly;
                txtThirdHoldTele1.IsReadOnly = lbReadOnly;
                txtThirdHoldTele2.IsReadOnly = lbReadOnly;
                txtThirdHoldTele3.IsReadOnly = lbReadOnly;
                txtThirdHoldMobile.IsReadOnly = lbReadOnly;
                txtThirdHoldFax.IsReadOnly = lbReadOnly;
                txtThirdHoldPager.IsReadOnly = lbReadOnly;
                cboThirdHoldSex.IsReadOnly = lbReadOnly;
                txtThirdHoldNationality.IsReadOnly = lbReadOnly;
                cboThirdHoldMaritalStatus.IsReadOnly = lbReadOnly;
                txtThirdHoldPassportNo.IsReadOnly = lbReadOnly;
                txtThirdHoldPassIssPlac.IsReadOnly = lbReadOnly;
                dtpThirdHoldIssedOn.IsReadOnly = lbReadOnly;
                dtpThirdHoldExpiredOn.IsReadOnly = lbReadOnly;
                // The correspondence-address check boxes are locked and unlocked together with the
                // text editors.
                chkSecHoldCorrespondAdd.IsReadOnly = lbReadOnly;
                chkThirdHoldCorrespondAdd.IsReadOnly = lbReadOnly;

                // Both correspondence boxes are unticked in every mode. In mode "I", ClearText has
                // already unticked them; for any other mode this is the only place it happens.
                chkSecHoldCorrespondAdd.IsChecked = false;
                chkThirdHoldCorrespondAdd.IsChecked = false;
                
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Empties every editor of both holders and unticks all four check boxes. Unlike the
        /// read-only step, the minor boxes are included. Only ReadOnlyFalse calls this, and only in
        /// mode "I".
        /// </summary>
        private void ClearText()
        {
            try
            {
                txtSecHoldName.Text = "";
                cboSecHoldRelation.Text = "";
                // Date editors are emptied through their Text property, the same way as the plain
                // text editors.
                dtpSecHoldDOB.Text = "";
                txtSecHoldPanCard.Text = "";
                cboSecHoldPreFix.Text = "";
                txtSecHoldAdd1.Text = "";
                txtSecHoldAdd2.Text = "";
                txtSecHoldAdd3.Text = "";
                txtSecHoldEMailId.Text = "";
                cboSecHoldCountry.Text = "";
                cboSecHoldState.Text = "";
                cboSecHoldCity.Text = "";
                txtSecHoldPinCode.Text = "";
                txtSecHoldTele1.Text = "";
                txtSecHoldTele2.Text = "";
                txtSecHoldTele3.Text = "";
                txtSecHoldMobile.Text = "";
                txtSecHoldFax.Text = "";
                txtSecHoldPager.Text = "";
                cboSecHoldSex.Text = "";
                txtSecHoldNationality.Text = "";
                cboSecHoldMaritalStatus.Text = "";
                txtSecHoldPassportNo.Text = "";
                txtSecHoldPassIssPlac.Text = "";
                dtpSecHoldIssedOn.Text = "";
                dtpSecHoldExpiredOn.Text = "";
                txtThirdHoldName.Text = "";
                cboThirdHoldRelation.Text = "";
                dtpThirdHoldDOB.Text = "";
                txtThirdHoldPanCard.Text = "";
                cboThirdHoldPreFix.Text = "";
                txtThirdHoldAdd1.Text = "";
                txtThirdHoldAdd2.Text = "";
                txtThirdHoldAdd3.Text = "";
                txtThirdHoldEMailId.Text = "";
                cboThirdHoldCountry.Text = "";
                cboThirdHoldState.Text = "";
                cboThirdHoldCity.Text = "";
                txtThirdHoldPinCode.Text = "";
                txtThirdHoldTele1.Text = "";
                txtThirdHoldTele2.Text = "";
                txtThirdHoldTele3.Text = "";
                txtThirdHoldMobile.Text = "";
                txtThirdHoldFax.Text = "";
                txtThirdHoldPager.Text = "";
                cboThirdHoldSex.Text = "";
                txtThirdHoldNationality.Text = "";
                cboThirdHoldMaritalStatus.Text = "";
                txtThirdHoldPassportNo.Text = "";
                txtThirdHoldPassIssPlac.Text = "";
                dtpThirdHoldIssedOn.Text = "";
                dtpThirdHoldExpiredOn.Text = "";

                // The two minor boxes are reset here as well as the correspondence ones, so a
                // fresh entry starts with no holder marked as a minor.
                chkSecHoldCorrespondAdd.IsChecked = false;
                chkThirdHoldCorrespondAdd.IsChecked = false;
                chkSecHoldMinor.IsChecked = false;
                chkThirdHoldMinor.IsChecked = false;

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Mode "I" gives each editor a grey prompt, an input mask and a tooltip. Any other mode
        /// removes prompts, placeholders and masks so that loaded values show as plain text.
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    // Combo boxes get only a prompt and a tooltip; no mask is set on any combo box
                    // in this branch.
                    cboSecHoldPreFix.NullText = "Pre Fix";
                    FrameworkElementExtensions.SetToolTip(cboSecHoldPreFix, "PreFix");

                    txtSecHoldName.NullText = "Second Holder Name";
                    // Each masked text editor below follows the same pattern: a regular-expression
                    // mask, AllowNullInput so the editor may still be left empty, and the mask
                    // also used as the display format. Here the name allows 1 to 20 capital
                    // letters, digits or spaces, for example "AB 12"; lowercase letters are
                    // refused.
                    txtSecHoldName.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtSecHoldName.Mask = "[A-Z 0-9]{1,20}";
                    txtSecHoldName.AllowNullInput = true;
                    txtSecHoldName.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldName, "Second Holder Name");

                    cboSecHoldRelation.NullText = "Relationship";
                    FrameworkElementExtensions.SetToolTip(cboSecHoldRelation, "Relationship");

                    txtSecHoldPanCard.NullText = "Pan Card";
                    txtSecHoldPanCard.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // After an optional leading group, the mask needs five capital letters, four
                    // digits and one capital letter, for example "ABCDE1234F", which matches the
                    // tooltip's description.
                    txtSecHoldPanCard.Mask = "((\\+\\10)?[A-Z]{5,5})(\\d{4})([A-Z]{1,1})";
                    txtSecHoldPanCard.AllowNullInput = true;
                    txtSecHoldPanCard.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldPanCard, "Second Holder Pan Details First 5 Letters  has to be in Alpha Next 4 Letters in Numeric and Last in Alpha");

                    txtSecHoldAdd1.NullText = "Second Holder Address Details";
                    txtSecHoldAdd1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The first character must be a capital letter or digit, followed by up to 29
                    // more capitals, digits, spaces, commas, slashes or dots, so at most 30
                    // characters; for example "12 MAIN ROAD, B/4".
                    txtSecHoldAdd1.Mask = "[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtSecHoldAdd1.AllowNullInput = true;
                    txtSecHoldAdd1.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldAdd1, "Second Holder Address Details");

                    txtSecHoldAdd2.NullText = "Second Holder Address Details";
                    txtSecHoldAdd2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtSecHoldAdd2.Mask = "[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtSecHoldAdd2.AllowNullInput = true;
                    txtSecHoldAdd2.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldAdd2, "Second Holder Address Details");

                    txtSecHoldAdd3.NullText = "Second Holder Address Details";
                    txtSecHoldAdd3.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtSecHoldAdd3.Mask = "[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtSecHoldAdd3.AllowNullInput = true;
                    txtSecHoldAdd3.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldAdd3, "Second Holder Address Details");

                    txtSecHoldEMailId.NullText = "Second Holder E Mail";
                    txtSecHoldEMailId.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtSecHoldEMailId.Mask = "[a-z0-9._-]+@[a-z0-9.-]+\\.[a-z]{2,4}";
                    txtSecHoldEMailId.AllowNullInput = true;
                    txtSecHoldEMailId.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldEMailId, "Second Holder E Mail");

                    cboSecHoldCountry.NullText = "Country Details";
                    FrameworkElementExtensions.SetToolTip(cboSecHoldCountry, "Country Details");

                    cboSecHoldState.NullText = "State Details";
                    FrameworkElementExtensions.SetToolTip(cboSecHoldState, "State Details");

                    cboSecHoldCity.NullText = "City Details";
                    FrameworkElementExtensions.SetToolTip(cboSecHoldCity, "City Details");

                    txtSecHoldPinCode.NullText = "Pin Code";
                    txtSecHoldPinCode.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // One to six digits, for example "400001"; letters and longer numbers are
                    // refused.
                    txtSecHoldPinCode.Mask = "\\d{1,6}";
                    txtSecHoldPinCode.AllowNullInput = true;
                    txtSecHoldPinCode.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldPinCode, "Second Holder Pin Code");

                    txtSecHoldTele1.NullText = "Telephone 1";
                    txtSecHoldTele1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // After an optional leading group, exactly eight digits are needed in total (4
                    // + 2 + 2), for example "22334455". The other two telephone editors and the
                    // fax editor use the same mask.
                    txtSecHoldTele1.Mask = "(\\+\\8)?\\d{4}\\d{2}\\d{2}";
                    txtSecHoldTele1.AllowNullInput = true;
                    txtSecHoldTele1.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldTele1, "Second Holder Telephone Details");

                    txtSecHoldTele2.NullText = "Telephone 2";
                    txtSecHoldTele2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtSecHoldTele2.Mask = "(\\+\\8)?\\d{4}\\d{2}\\d{2}";
                    txtSecHoldTele2.AllowNullInput = true;
                    txtSecHoldTele2.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldTele2, "Second Holder Telephone Details");

                    txtSecHoldTele3.NullText = "Telephone 3";
                    txtSecHoldTele3.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtSecHoldTele3.Mask = "(\\+\\8)?\\d{4}\\d{2}\\d{2}";
                    txtSecHoldTele3.AllowNullInput = true;
                    txtSecHoldTele3.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldTele3, "Second Holder Telephone Details");

                    txtSecHoldMobile.NullText = "Mobile Details";
                    txtSecHoldMobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // After an optional leading group, exactly ten digits are needed (4 + 3 + 3),
                    // for example "9876543210". The pager editor below uses the same mask.
                    txtSecHoldMobile.Mask = "(\\+\\10)?\\d{4}\\d{3}\\d{3}";
                    txtSecHoldMobile.AllowNullInput = true;
                    txtSecHoldMobile.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldMobile, "Second Holder Mobile Details");

                    txtSecHoldFax.NullText = "Fax Details";
                    txtSecHoldFax.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtSecHoldFax.Mask = "(\\+\\8)?\\d{4}\\d{2}\\d{2}";
                    txtSecHoldFax.AllowNullInput = true;
                    txtSecHoldFax.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldFax, "Second Holder Fax Details ");

                    txtSecHoldPager.NullText = "Pager Details";
                    txtSecHoldPager.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtSecHoldPager.Mask = "(\\+\\10)?\\d{4}\\d{3}\\d{3}";
                    txtSecHoldPager.AllowNullInput = true;
                    txtSecHoldPager.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldPager, "Second Holder Pager Details ");


                    cboSecHoldSex.NullText = "Gender Details";
                    FrameworkElementExtensions.SetToolTip(cboSecHoldSex, "Gender Details");

                    txtSecHoldNationality.NullText = "Nationality Details";
                    txtSecHoldNationality.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // One to twenty capital letters with no spaces or digits, so a two-word value
                    // cannot be entered here.
                    txtSecHoldNationality.Mask = "[A-Z]{1,20}";
                    txtSecHoldNationality.AllowNullInput = true;
                    txtSecHoldNationality.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldNationality, "Second Holder Nationality Details ");

                    cboSecHoldMaritalStatus.NullText = "Marital Status";
                    FrameworkElementExtensions.SetToolTip(cboSecHoldMaritalStatus, "Second Holder Marital Details ");

                    txtSecHoldPassportNo.NullText = "Passport Number";
                    // After an optional leading group, one capital letter followed by exactly
                    // eight digits, for example "A12345678".
                    txtSecHoldPassportNo.Mask = "((\\+\\9)?[A-Z]{1,1})(\\d{8})";
                    txtSecHoldPassportNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtSecHoldPassportNo.AllowNullInput = true;
                    txtSecHoldPassportNo.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldPassportNo, "Indian Passport Number");

                    txtSecHoldPassIssPlac.NullText = "Passport Issued Place";
                    txtSecHoldPassIssPlac.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // One to twenty capital letters or spaces; digits and punctuation are refused.
                    txtSecHoldPassIssPlac.Mask = "[A-Z ]{1,20}";
                    txtSecHoldPassIssPlac.AllowNullInput = true;
                    txtSecHoldPassIssPlac.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtSecHoldPassIssPlac, "Passport Place of Issue");

                    dtpSecHoldIssedOn.NullText = "Issue Date";
                    // The date editors use the same dd/MM/yyyy pattern that FillDetails parses, so
                    // entered and loaded dates share one text form.
                    dtpSecHoldIssedOn.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                    dtpSecHoldIssedOn.Mask = "dd/MM/yyyy";
                    dtpSecHoldIssedOn.AllowNullInput = true;
                    dtpSecHoldIssedOn.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(dtpSecHoldIssedOn, "Passport Issue Date");

                    dtpSecHoldExpiredOn.NullText = "Expiry Date";
                    dtpSecHoldExpiredOn.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                    dtpSecHoldExpiredOn.Mask = "dd/MM/yyyy";
                    dtpSecHoldExpiredOn.AllowNullInput = true;
                    dtpSecHoldExpiredOn.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(dtpSecHoldExpiredOn, "Passport Expiry Date");

                    // The birth-date editor gets a mask and tooltip but no prompt, so when empty
                    // it shows no grey text.
                    dtpSecHoldDOB.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                    dtpSecHoldDOB.Mask = "dd/MM/yyyy";
                    dtpSecHoldDOB.AllowNullInput = true;
                    dtpSecHoldDOB.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(dtpSecHoldDOB, "Date of Birth");

                    // From here the third holder's editors get the same prompts, masks and
                    // tooltips as the second holder's, so any mask change should be made in both
                    // halves.
                    cboThirdHoldPreFix.NullText = "Pre Fix";
                    FrameworkElementExtensions.SetToolTip(cboThirdHoldPreFix, "PreFix");

                    txtThirdHoldName.NullText = "Third Holder Name";
                    txtThirdHoldName.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldName.Mask = "[A-Z 0-9]{1,20}";
                    txtThirdHoldName.AllowNullInput = true;
                    txtThirdHoldName.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldName, "Third Holder Name");

                    cboThirdHoldRelation.NullText = "Relationship";
                    FrameworkElementExtensions.SetToolTip(cboThirdHoldRelation, "Relationship");

                    txtThirdHoldPanCard.NullText = "Pan Card";
                    txtThirdHoldPanCard.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Same five-letters, four-digits, one-letter rule as the second holder's card
                    // editor.
                    txtThirdHoldPanCard.Mask = "((\\+\\10)?[A-Z]{5,5})(\\d{4})([A-Z]{1,1})";
                    txtThirdHoldPanCard.AllowNullInput = true;
                    txtThirdHoldPanCard.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldPanCard, "Third Holder Pan Details First 5 Letters  has to be in Alpha Next 4 Letters in Numeric and Last in Alpha");

                    txtThirdHoldAdd1.NullText = "Third Holder Address Details";
                    txtThirdHoldAdd1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Same 30-character address rule as the second holder: one leading capital or
                    // digit, then up to 29 allowed characters.
                    txtThirdHoldAdd1.Mask = "[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtThirdHoldAdd1.AllowNullInput = true;
                    txtThirdHoldAdd1.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldAdd1, "Third Holder Address Details");

                    txtThirdHoldAdd2.NullText = "Third Holder Address Details";
                    txtThirdHoldAdd2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldAdd2.Mask = "[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtThirdHoldAdd2.AllowNullInput = true;
                    txtThirdHoldAdd2.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldAdd2, "Third Holder Address Details");

                    txtThirdHoldAdd3.NullText = "Third Holder Address Details";
                    txtThirdHoldAdd3.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldAdd3.Mask = "[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtThirdHoldAdd3.AllowNullInput = true;
                    txtThirdHoldAdd3.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldAdd3, "Third Holder Address Details");

                    txtThirdHoldEMailId.NullText = "Third Holder E Mail";
                    txtThirdHoldEMailId.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Same lowercase-only address rule as the second holder's mail editor.
                    txtThirdHoldEMailId.Mask = "[a-z0-9._-]+@[a-z0-9.-]+\\.[a-z]{2,4}";
                    txtThirdHoldEMailId.AllowNullInput = true;
                    txtThirdHoldEMailId.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldEMailId, "Third Holder E Mail");

                    cboThirdHoldCountry.NullText = "Country Details";
                    FrameworkElementExtensions.SetToolTip(cboThirdHoldCountry, "Country Details");

                    cboThirdHoldState.NullText = "State Details";
                    FrameworkElementExtensions.SetToolTip(cboThirdHoldState, "State Details");

                    cboThirdHoldCity.NullText = "City Details";
                    FrameworkElementExtensions.SetToolTip(cboThirdHoldCity, "City Details");

                    txtThirdHoldPinCode.NullText = "Pin Code";
                    txtThirdHoldPinCode.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldPinCode.Mask = "\\d{1,6}";
                    txtThirdHoldPinCode.AllowNullInput = true;
                    txtThirdHoldPinCode.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldPinCode, "Third Holder Pin Code");

                    txtThirdHoldTele1.NullText = "Telephone 1";
                    txtThirdHoldTele1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Same eight-digit rule as the second holder's telephone editors; the other
                    // two telephone editors and the fax editor below match it.
                    txtThirdHoldTele1.Mask = "(\\+\\8)?\\d{4}\\d{2}\\d{2}";
                    txtThirdHoldTele1.AllowNullInput = true;
                    txtThirdHoldTele1.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldTele1, "Third Holder Telephone Details");

                    txtThirdHoldTele2.NullText = "Telephone 2";
                    txtThirdHoldTele2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldTele2.Mask = "(\\+\\8)?\\d{4}\\d{2}\\d{2}";
                    txtThirdHoldTele2.AllowNullInput = true;
                    txtThirdHoldTele2.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldTele2, "Third Holder Telephone Details");

                    txtThirdHoldTele3.NullText = "Telephone 3";
                    txtThirdHoldTele3.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldTele3.Mask = "(\\+\\8)?\\d{4}\\d{2}\\d{2}";
                    txtThirdHoldTele3.AllowNullInput = true;
                    txtThirdHoldTele3.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldTele3, "Third Holder Telephone Details");

                    txtThirdHoldMobile.NullText = "Mobile Details";
                    txtThirdHoldMobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Same ten-digit rule as the second holder's mobile editor; the pager editor
                    // below uses it too.
                    txtThirdHoldMobile.Mask = "(\\+\\10)?\\d{4}\\d{3}\\d{3}";
                    txtThirdHoldMobile.AllowNullInput = true;
                    txtThirdHoldMobile.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldMobile, "Third Holder Mobile Details");

                    txtThirdHoldFax.NullText = "Fax Details";
                    txtThirdHoldFax.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldFax.Mask = "(\\+\\8)?\\d{4}\\d{2}\\d{2}";
                    txtThirdHoldFax.AllowNullInput = true;
                    txtThirdHoldFax.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldFax, "Third Holder Fax Details ");

                    txtThirdHoldPager.NullText = "Pager Details";
                    txtThirdHoldPager.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldPager.Mask = "(\\+\\10)?\\d{4}\\d{3}\\d{3}";
                    txtThirdHoldPager.AllowNullInput = true;
                    txtThirdHoldPager.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldPager, "Third Holder Pager Details ");

                    cboThirdHoldSex.NullText = "Gender Details";
                    FrameworkElementExtensions.SetToolTip(cboThirdHoldSex, "Gender Details");

                    txtThirdHoldNationality.NullText = "Nationality Details";
                    txtThirdHoldNationality.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldNationality.Mask = "[A-Z]{1,20}";
                    txtThirdHoldNationality.AllowNullInput = true;
                    txtThirdHoldNationality.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldNationality, "Third Holder Nationality Details ");

                    cboThirdHoldMaritalStatus.NullText = "Marital Status";
                    FrameworkElementExtensions.SetToolTip(cboThirdHoldMaritalStatus, "Third Holder Marital Details ");

                    txtThirdHoldPassportNo.NullText = "Passport Number";
                    // Same one-letter, eight-digit rule as the second holder's passport editor.
                    txtThirdHoldPassportNo.Mask = "((\\+\\9)?[A-Z]{1,1})(\\d{8})";
                    txtThirdHoldPassportNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldPassportNo.AllowNullInput = true;
                    txtThirdHoldPassportNo.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldPassportNo, "Indian Passport Number");

                    txtThirdHoldPassIssPlac.NullText = "Passport Issued Place";
                    txtThirdHoldPassIssPlac.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtThirdHoldPassIssPlac.Mask = "[A-Z ]{1,20}";
                    txtThirdHoldPassIssPlac.AllowNullInput = true;
                    txtThirdHoldPassIssPlac.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(txtThirdHoldPassIssPlac, "Passport Place of Issue");

                    dtpThirdHoldIssedOn.NullText = "Issue Date";
                    // Both third-holder passport dates and the birth date use dd/MM/yyyy, matching
                    // what FillDetails parses for these fields.
                    dtpThirdHoldIssedOn.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                    dtpThirdHoldIssedOn.Mask = "dd/MM/yyyy";
                    dtpThirdHoldIssedOn.AllowNullInput = true;
                    dtpThirdHoldIssedOn.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(dtpThirdHoldIssedOn, "Passport Issue Date");

                    dtpThirdHoldExpiredOn.NullText = "Expiry Date";
                    dtpThirdHoldExpiredOn.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                    dtpThirdHoldExpiredOn.Mask = "dd/MM/yyyy";
                    dtpThirdHoldExpiredOn.AllowNullInput = true;
                    dtpThirdHoldExpiredOn.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(dtpThirdHoldExpiredOn, "Passport Expiry Date");

                    // As for the second holder, the birth date gets no prompt text.
                    dtpThirdHoldDOB.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                    dtpThirdHoldDOB.Mask = "dd/MM/yyyy";
                    dtpThirdHoldDOB.AllowNullInput = true;
                    dtpThirdHoldDOB.MaskUseAsDisplayFormat = true;
                    FrameworkElementExtensions.SetToolTip(dtpThirdHoldDOB, "Date of Birth");


                }

                else
                {
                    // Outside entry mode every prompt is set to empty, so blank editors show
                    // nothing instead of the entry hints.
                    txtSecHoldName.NullText = "";
                    cboSecHoldRelation.NullText = "";
                    dtpSecHoldDOB.NullText = "";
                    txtSecHoldPanCard.NullText = "";
                    cboSecHoldPreFix.NullText = "";
                    txtSecHoldAdd1.NullText = "";
                    txtSecHoldAdd2.NullText = "";
                    txtSecHoldAdd3.NullText = "";
                    txtSecHoldEMailId.NullText = "";
                    cboSecHoldCountry.NullText = "";
                    cboSecHoldState.NullText = "";
                    cboSecHoldCity.NullText = "";
                    txtSecHoldPinCode.NullText = "";
                    txtSecHoldTele1.NullText = "";
                    txtSecHoldTele2.NullText = "";
                    txtSecHoldTele3.NullText = "";
                    txtSecHoldMobile.NullText = "";
                    txtSecHoldFax.NullText = "";
                    txtSecHoldPager.NullText = "";
                    cboSecHoldSex.NullText = "";
                    txtSecHoldNationality.NullText = "";
                    cboSecHoldMaritalStatus.NullText = "";
                    txtSecHoldPassportNo.NullText = "";
                    txtSecHoldPassIssPlac.NullText = "";
                    dtpSecHoldIssedOn.NullText = "";
                    dtpSecHoldExpiredOn.NullText = "";
                    txtThirdHoldName.NullText = "";
                    cboThirdHoldRelation.NullText = "";
                    dtpThirdHoldDOB.NullText = "";
                    txtThirdHoldPanCard.NullText = "";
                    cboThirdHoldPreFix.NullText = "";
                    txtThirdHoldAdd1.NullText = "";
                    txtThirdHoldAdd2.NullText = "";
                    txtThirdHoldAdd3.NullText = "";
                    txtThirdHoldEMailId.NullText = "";
                    cboThirdHoldCountry.NullText = "";
                    cboThirdHoldState.NullText = "";
                    cboThirdHoldCity.NullText = "";
                    txtThirdHoldPinCode.NullText = "";
                    txtThirdHoldTele1.NullText = "";
                    txtThirdHoldTele2.NullText = "";
                    txtThirdHoldTele3.NullText = "";
                    txtThirdHoldMobile.NullText = "";
                    txtThirdHoldFax.NullText = "";
                    txtThirdHoldPager.NullText = "";
                    cboThirdHoldSex.NullText = "";
                    txtThirdHoldNationality.NullText = "";
                    cboThirdHoldMaritalStatus.NullText = "";
                    txtThirdHoldPassportNo.NullText = "";
                    txtThirdHoldPassIssPlac.NullText = "";
                    dtpThirdHoldIssedOn.NullText = "";
                    dtpThirdHoldExpiredOn.NullText = "";
                    // Hides placeholder characters for unfilled mask positions, so a partly
                    // matching loaded value is not padded on screen.
                    txtSecHoldName.MaskShowPlaceHolders = false;
                    cboSecHoldRelation.MaskShowPlaceHolders = false;
                    dtpSecHoldDOB.MaskShowPlaceHolders = false;
                    txtSecHoldPanCard.MaskShowPlaceHolders = false;
                    cboSecHoldPreFix.MaskShowPlaceHolders = false;
                    txtSecHoldAdd1.MaskShowPlaceHolders = false;
                    txtSecHoldAdd2.MaskShowPlaceHolders = false;
                    txtSecHoldAdd3.MaskShowPlaceHolders = false;
                    txtSecHoldEMailId.MaskShowPlaceHolders = false;
                    cboSecHoldCountry.MaskShowPlaceHolders = false;
                    cboSecHoldState.MaskShowPlaceHolders = false;
                    cboSecHoldCity.MaskShowPlaceHolders = false;
                    txtSecHoldPinCode.MaskShowPlaceHolders = false;
                    txtSecHoldTele1.MaskShowPlaceHolders = false;
                    txtSecHoldTele2.MaskShowPlaceHolders = false;
                    txtSecHoldTele3.MaskShowPlaceHolders = false;
                    txtSecHoldMobile.MaskShowPlaceHolders = false;
                    txtSecHoldFax.MaskShowPlaceHolders = false;
                    txtSecHoldPager.MaskShowPlaceHolders = false;
                    cboSecHoldSex.MaskShowPlaceHolders = false;
                    txtSecHoldNationality.MaskShowPlaceHolders = false;
                    cboSecHoldMaritalStatus.MaskShowPlaceHolders = false;
                    txtSecHoldPassportNo.MaskShowPlaceHolders = false;
                    txtSecHoldPassIssPlac.MaskShowPlaceHolders = false;
                    dtpSecHoldIssedOn.MaskShowPlaceHolders = false;
                    dtpSecHoldExpiredOn.MaskShowPlaceHolders = false;
                    txtThirdHoldName.MaskShowPlaceHolders = false;
                    cboThirdHoldRelation.MaskShowPlaceHolders = false;
                    dtpThirdHoldDOB.MaskShowPlaceHolders = false;
                    txtThirdHoldPanCard.MaskShowPlaceHolders = false;
                    cboThirdHoldPreFix.MaskShowPlaceHolders = false;
                    txtThirdHoldAdd1.MaskShowPlaceHolders = false;
                    txtThirdHoldAdd2.MaskShowPlaceHolders = false;
                    txtThirdHoldAdd3.MaskShowPlaceHolders = false;
                    txtThirdHoldEMailId.MaskShowPlaceHolders = false;
                    cboThirdHoldCountry.MaskShowPlaceHolders = false;
                    cboThirdHoldState.MaskShowPlaceHolders = false;
                    cboThirdHoldCity.MaskShowPlaceHolders = false;
                    txtThirdHoldPinCode.MaskShowPlaceHolders = false;
                    txtThirdHoldTele1.MaskShowPlaceHolders = false;
                    txtThirdHoldTele2.MaskShowPlaceHolders = false;
                    txtThirdHoldTele3.MaskShowPlaceHolders = false;
                    txtThirdHoldMobile.MaskShowPlaceHolders = false;
                    txtThirdHoldFax.MaskShowPlaceHolders = false;
                    txtThirdHoldPager.MaskShowPlaceHolders = false;
                    cboThirdHoldSex.MaskShowPlaceHolders = false;
                    txtThirdHoldNationality.MaskShowPlaceHolders = false;
                    cboThirdHoldMaritalStatus.MaskShowPlaceHolders = false;
                    txtThirdHoldPassportNo.MaskShowPlaceHolders = false;
                    txtThirdHoldPassIssPlac.MaskShowPlaceHolders = false;
                    dtpThirdHoldIssedOn.MaskShowPlaceHolders = false;
                    dtpThirdHoldExpiredOn.MaskShowPlaceHolders = false;

                    // Removing every mask lets any stored text, including values that would not
                    // fit the entry masks, be shown as it is. Combo boxes are reset here too,
                    // although the entry branch never gave them a mask.
                    txtSecHoldName.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboSecHoldRelation.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpSecHoldDOB.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldPanCard.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboSecHoldPreFix.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldAdd1.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldAdd2.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldAdd3.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldEMailId.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboSecHoldCountry.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboSecHoldState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboSecHoldCity.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldPinCode.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldTele1.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldTele2.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldTele3.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldMobile.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldFax.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldPager.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboSecHoldSex.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldNationality.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboSecHoldMaritalStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldPassportNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtSecHoldPassIssPlac.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpSecHoldIssedOn.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpSecHoldExpiredOn.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldName.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboThirdHoldRelation.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpThirdHoldDOB.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldPanCard.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboThirdHoldPreFix.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldAdd1.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldAdd2.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldAdd3.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldEMailId.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboThirdHoldCountry.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboThirdHoldState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboThirdHoldCity.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldPinCode.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldTele1.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldTele2.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldTele3.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldMobile.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldFax.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldPager.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboThirdHoldSex.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldNationality.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cboThirdHoldMaritalStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldPassportNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtThirdHoldPassIssPlac.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpThirdHoldIssedOn.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpThirdHoldExpiredOn.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    
                }


            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Required by IBaseControl. It returns an empty string on every call.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        /// <summary>
        /// Required by IBaseControl. Always null, so this control names no editor to receive focus
        /// first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Required by IBaseControl. The body is empty, so calling it leaves the control, its
        /// editors and its field values as they were.
        /// </summary>
        public void Dispose()
        {
        }
    }
}
