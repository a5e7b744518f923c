/*
 * A WPF user control that shows one client's applicant, nominee, flag and custodian details, and
 * sets up its editors according to the user mode stored on the application object. In insert mode
 * ("I") the constructor calls ReadOnlyFalse, which calls ClearText and NullTextAdd and then
 * unlocks most editors. In any other mode ControlDisable locks every editor. Only when the mode is
 * blank and a client code is set does FillDetails request the client's record from the master
 * service and copy the first row into the editors when the reply arrives. Every method catches its
 * own exceptions and passes them to the error log instead of rethrowing.
 */
using AppControls;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using System;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    public partial class LDBasicDataIV : BaseControl, IBaseControl
    {
        /// <summary>
        /// Cached application object; the constructor reads both the user mode and the client code
        /// from it.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Copied once in the constructor, so a later change to app.Current_UserMode does not reach
        /// this control; ReadOnlyFalse and NullTextAdd read this field again rather than the
        /// application value.
        /// </summary>
        public string lc_Mode = string.Empty;

        /// <summary>
        /// The mode read here decides both the editor state and whether data is loaded. For
        /// example, mode "I" gives a cleared, editable form and no load. A blank mode with
        /// ClientCode "C001" gives a read-only form filled from the service. Any other non-blank
        /// mode, such as "X", gives a read-only form that stays empty.
        /// </summary>
        public LDBasicDataIV()
        {
            try
            {
                AllowMultipleInstance = false;
                InitializeComponent();
                // InitializeComponent must run before this point, because the methods called next
                // use the named editors it creates.
                lc_Mode = app.Current_UserMode;
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }
                // ControlDisable runs only outside insert mode, so insert mode keeps the editable
                // state set by ReadOnlyFalse and every other mode is read-only.
                else
                {
                    ControlDisable();
                }
                
                // The load runs only when the mode is blank or whitespace, so insert mode never
                // shows server data.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);
                }
            }
            catch (Exception ex)
            {
                // A failure is logged and not rethrown, so the control is still created but may be
                // left partly configured.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only starts the request and returns at once; the editors change later, inside the
        /// completion handler, and only if the reply passes both checks and holds at least one row.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                // A new service client is made on each call, so each call attaches its handler to
                // its own client and handlers never pile up on a shared instance.
                MasterServiceClient lc_srvClient = ServiceFactory.CreateMasterClient();

                // The handler is attached before the async call is started, so the completion
                // event cannot fire before anything listens for it.
                lc_srvClient.getBasicDataIVCompleted += (src, e) =>
                {
                    // Both steps must succeed: ErrorHandle judges e.Error, and because &&
                    // short-circuits, Execute only unpacks e.Result into the list when ErrorHandle
                    // has returned true.
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<System.Collections.Generic.List<BackOfficeIVSC>>(e.Result, out System.Collections.Generic.List<BackOfficeIVSC> BasicDataiv))
                    {
                        // A null or empty list leaves every editor exactly as the constructor set
                        // it.
                        if (BasicDataiv != null && BasicDataiv.Count > 0)
                        {
                            // Only the first row is used; the list is known to be non-empty here,
                            // so each FirstOrDefault call returns that row and never null.
                            cboStateofOrigin.Text = BasicDataiv.FirstOrDefault().CSTATEOFORIGIN;
                            cboOthGender.Text = BasicDataiv.FirstOrDefault().CGENDER;
                            cboOthOccupationDet.Text = BasicDataiv.FirstOrDefault().COCCUPATION;
                            txtOthPosition.Text = BasicDataiv.FirstOrDefault().CPOSITIONHELD;
                            txtOthUnqiue.Text = BasicDataiv.FirstOrDefault().CUNIQUEID;
                            cboOthMarital.Text = BasicDataiv.FirstOrDefault().CMARIATALSTATUS;
                            // Any non-zero value ticks the box, for example 1 or 2 both give
                            // checked; only 0 gives unchecked. The same rule applies to the next
                            // three flags and to NMINORFLAG.
                            chkPoliticallyExposedPerson.IsChecked = BasicDataiv.FirstOrDefault().NPOLITICALLYEXPOSED == 0 ? false : true;
                            chkPoliticalRel.IsChecked = BasicDataiv.FirstOrDefault().NPOLITICALREL == 0 ? false : true;
                            chkOrderWiseBrok.IsChecked = BasicDataiv.FirstOrDefault().NORDERBROKERAGE == 0 ? false : true;
                            chkConsDel.IsChecked = BasicDataiv.FirstOrDefault().NCONSOLIDATE == 0 ? false : true;
                            chkPassonLotWiseBrok.IsChecked = BasicDataiv.FirstOrDefault().NPASSONLOTWISE == 0 ? false : true;
                            // Only the exact string "N" leaves the box unchecked; "Y", a lowercase
                            // "n" or null all tick it.
                            chkWetherCorporateWithCIN.IsChecked = BasicDataiv.FirstOrDefault().CCORPORATECINFLAG == "N" ? false : true;
                            txtCIN.Text = BasicDataiv.FirstOrDefault().CCINNUMBER;
                            txtNomName.Text = BasicDataiv.FirstOrDefault().CNAMEOFNOMINEE;
                            cboNomPrefix.Text = BasicDataiv.FirstOrDefault().CPREFIX;
                            cboNRelationship.Text = BasicDataiv.FirstOrDefault().CRELATION;
                            txtNomPan.Text = BasicDataiv.FirstOrDefault().CPANNO;
                            // An empty or null string skips the date, leaving the previous value in
                            // the editor.
                            if (!string.IsNullOrEmpty(BasicDataiv.FirstOrDefault().DDATEOFBIRTH))
                            {
                                // The date must be exactly day/month/four-digit year, as in
                                // "05/09/1990". Any other layout leaves the date editor as it was.
                                DateTime ldtNomDob;
                                if (DateTime.TryParseExact(BasicDataiv.FirstOrDefault().DDATEOFBIRTH, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"), System.Globalization.DateTimeStyles.None, out ldtNomDob))
                                    dtpNomDob.EditValue = ldtNomDob;
                            }
                            chkNomIs.IsChecked = BasicDataiv.FirstOrDefault().NMINORFLAG == 0 ? false : true;
                            txtNomAddress.Text = BasicDataiv.FirstOrDefault().CADD1;
                            txtNomAddress1.Text = BasicDataiv.FirstOrDefault().CADD2;
                            txtNomAddress2.Text = BasicDataiv.FirstOrDefault().CADD3;
                            cboNCountry.Text = BasicDataiv.FirstOrDefault().CCOUNTRY;
                            cboNState.Text = BasicDataiv.FirstOrDefault().CSTATE;
                            cboNCity.Text = BasicDataiv.FirstOrDefault().CCITY;
                            // The pin code is written as text through ToString, so the editor
                            // receives the value's string form.
                            txtNomPincode.Text = BasicDataiv.FirstOrDefault().NPINCODE.ToString();
                            txtNomTel.Text = BasicDataiv.FirstOrDefault().CTELE1;
                            txtNomTel1.Text = BasicDataiv.FirstOrDefault().CTELE2;
                            txtNomTel2.Text = BasicDataiv.FirstOrDefault().CTELE3;
                            txtNomFax.Text = BasicDataiv.FirstOrDefault().CFAXNO;
                            txtNomMobile.Text = BasicDataiv.FirstOrDefault().CMOBILE;
                            txtNomPager.Text = BasicDataiv.FirstOrDefault().CPAGER;
                            txtCaltatraCashCust.Text = BasicDataiv.FirstOrDefault().CMCXCASHPARTICIPANT;
                            txtCaltatraFoCust.Text = BasicDataiv.FirstOrDefault().CMCXFOPARTICIPANT;
                            txtRelshipName.Text = BasicDataiv.FirstOrDefault().CRELATIONSHIPNAME;
                            SpnIntRate.Text = BasicDataiv.FirstOrDefault().NSPANINTEREST;
                            SpnNiftySpanBen.Text = BasicDataiv.FirstOrDefault().CSPANSTKBEN;
                            cboSpanIntOn.Text = BasicDataiv.FirstOrDefault().NNIFTYSPANBENPERCENT;
                        }
                    }
                };
                // This returns before the reply arrives, so code that runs right after FillDetails
                // cannot rely on the editors being filled yet.
                lc_srvClient.getBasicDataIVAsync(tcClientCode);
            }
            catch (Exception ex)
            {
                // This catch covers only creating the client and starting the call; an exception
                // thrown later inside the completion handler is not caught here.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Makes every editor on the screen read-only, including txtRelshipCode. The constructor
        /// calls this in every mode except insert mode.
        /// </summary>
        public void ControlDisable()
        {
            // Unlike ReadOnlyFalse, this neither clears values nor sets placeholders or masks, so
            // any values already in the editors stay visible. Apart from ReadOnlyFalse, nothing
            // here sets IsReadOnly back to false.
            try
            {
                cboStateofOrigin.IsReadOnly = true;
                cboOthGender.IsReadOnly = true;
                cboOthOccupationDet.IsReadOnly = true;
                txtOthPosition.IsReadOnly = true;
                txtOthUnqiue.IsReadOnly = true;
                cboOthMarital.IsReadOnly = true;
                chkPoliticallyExposedPerson.IsReadOnly = true;
                chkPoliticalRel.IsReadOnly = true;
                chkOrderWiseBrok.IsReadOnly = true;
                chkConsDel.IsReadOnly = true;
                chkPassonLotWiseBrok.IsReadOnly = true;
                chkWetherCorporateWithCIN.IsReadOnly = true;
                txtCIN.IsReadOnly = true;
                txtNomName.IsReadOnly = true;
                cboNomPrefix.IsReadOnly = true;
                cboNRelationship.IsReadOnly = true;
                txtNomPan.IsReadOnly = true;
                dtpNomDob.IsReadOnly = true;
                chkNomIs.IsReadOnly = true;
                txtNomAddress.IsReadOnly = true;
                txtNomAddress1.IsReadOnly = true;
                txtNomAddress2.IsReadOnly = true;
                cboNCountry.IsReadOnly = true;
                cboNState.IsReadOnly = true;
                cboNCity.IsReadOnly = true;
                txtNomPincode.IsReadOnly = true;
                txtNomTel.IsReadOnly = true;
                txtNomTel1.IsReadOnly = true;
                txtNomTel2.IsReadOnly = true;
                txtNomFax.IsReadOnly = true;
                txtNomMobile.IsReadOnly = true;
                txtNomPager.IsReadOnly = true;
                txtCaltatraCashCust.IsReadOnly = true;
                txtCaltatraFoCust.IsReadOnly = true;
                txtRelshipCode.IsReadOnly = true;
                txtRelshipName.IsReadOnly = true;
                SpnNiftySpanBen.IsReadOnly = true;
                SpnIntRate.IsReadOnly = true;
                cboSpanIntOn.IsReadOnly = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Prepares the editable insert form. It clears values, applies placeholders and masks
        /// through NullTextAdd, then sets read-only state. The constructor calls it only when
        /// lc_Mode is "I", so on that path ReadOnly ends up false. With any other mode it would
        /// skip clearing, take NullTextAdd's display branch and lock the editors that follow
        /// ReadOnly.
        /// </summary>
        private void ReadOnlyFalse()
        {
            try
            {
                // Starts locked and is unlocked only for insert mode, so any mode other than "I"
                // leaves the editors read-only.
                bool ReadOnly = true;
                if (lc_Mode == "I")
                {
                    // Values are blanked before NullTextAdd sets placeholders and masks, so the
                    // new form starts from empty editors.
                    ClearText();
                    ReadOnly = false;
                }
                // NullTextAdd checks lc_Mode again itself, so it takes its insert branch exactly
                // when ReadOnly has just been set to false.
                NullTextAdd();
                // The minor-nominee box stays read-only in every mode, so the user can never tick
                // it on this screen.
                chkNomIs.IsReadOnly = true;
                cboOthOccupationDet.IsReadOnly = ReadOnly;
                txtOthPosition.IsReadOnly = ReadOnly;
                txtOthUnqiue.IsReadOnly = ReadOnly;
                txtNomName.IsReadOnly = ReadOnly;
                txtNomPan.IsReadOnly = ReadOnly;
                dtpNomDob.IsReadOnly = ReadOnly;
                txtNomAddress.IsReadOnly = ReadOnly;
                txtNomAddress1.IsReadOnly = ReadOnly;
                txtNomAddress2.IsReadOnly = ReadOnly;
                txtNomPincode.IsReadOnly = ReadOnly;
                txtNomTel.IsReadOnly = ReadOnly;
                txtNomTel1.IsReadOnly = ReadOnly;
                txtNomTel2.IsReadOnly = ReadOnly;
                txtNomFax.IsReadOnly = ReadOnly;
                txtNomMobile.IsReadOnly = ReadOnly;
                txtNomPager.IsReadOnly = ReadOnly;
                chkPoliticalRel.IsReadOnly = ReadOnly;
                chkPoliticallyExposedPerson.IsReadOnly = ReadOnly;
                cboStateofOrigin.IsReadOnly = ReadOnly;
                cboOthGender.IsReadOnly = ReadOnly;
                cboOthMarital.IsReadOnly = ReadOnly;
                cboNomPrefix.IsReadOnly = ReadOnly;
                cboNRelationship.IsReadOnly = ReadOnly;
                cboNCountry.IsReadOnly = ReadOnly;
                cboNState.IsReadOnly = ReadOnly;
                cboNCity.IsReadOnly = ReadOnly;
                chkOrderWiseBrok.IsReadOnly = ReadOnly;
                chkConsDel.IsReadOnly = ReadOnly;
                chkPassonLotWiseBrok.IsReadOnly = ReadOnly;
                // The corporate-with-CIN flag and the CIN editor stay locked even in insert mode,
                // so on this screen they show only what was loaded or reset.
                chkWetherCorporateWithCIN.IsReadOnly = true;
                txtCIN.IsReadOnly = true;
                txtCaltatraFoCust.IsReadOnly = ReadOnly;
                txtCaltatraCashCust.IsReadOnly = ReadOnly;
                // In insert mode the relationship code is editable, while the relationship name on
                // the next line stays locked in every mode.
                txtRelshipCode.IsReadOnly = ReadOnly;
                txtRelshipName.IsReadOnly = true;
                SpnIntRate.IsReadOnly = ReadOnly;
                SpnNiftySpanBen.IsReadOnly = ReadOnly;
                cboSpanIntOn.IsReadOnly = ReadOnly;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Blanks the text and combo editors and unticks only the two political checkboxes. In
        /// insert mode the other checkboxes are reset to false afterwards by NullTextAdd, and
        /// chkNomIs is touched by neither method.
        /// </summary>
        private void ClearText()
        {
            try
            {
                cboStateofOrigin.Text = "";
                cboOthGender.Text = "";
                cboOthOccupationDet.Text = "";
                txtOthPosition.Text = "";
                txtOthUnqiue.Text = "";
                cboOthMarital.Text = "";
                txtNomName.Text = "";
                cboNomPrefix.Text = "";
                cboNRelationship.Text = "";
                txtNomPan.Text = "";
                // The date editor is cleared through its Text rather than its EditValue.
                dtpNomDob.Text = "";
                txtNomAddress.Text = "";
                txtNomAddress1.Text = "";
                txtNomAddress2.Text = "";
                cboNCountry.Text = "";
                cboNState.Text = "";
                cboNCity.Text = "";
                txtNomPincode.Text = "";
                txtNomTel.Text = "";
                txtNomTel1.Text = "";
                txtNomTel2.Text = "";
                txtNomFax.Text = "";
                txtNomMobile.Text = "";
                txtNomPager.Text = "";
                chkPoliticalRel.IsChecked = false;
                chkPoliticallyExposedPerson.IsChecked = false;
                txtCIN.Text = "";
                txtCaltatraFoCust.Text = "";
                txtCaltatraCashCust.Text = "";
                txtRelshipCode.Text = "";
                txtRelshipName.Text = "";
                SpnIntRate.Text = "";
                SpnNiftySpanBen.Text = "";
                cboSpanIntOn.Text = "";
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Insert mode gets placeholder texts, regular-expression input masks and tooltips. Any
        /// other mode replaces placeholders with blanks, hides mask placeholders and removes masks,
        /// so loaded values show exactly as stored.
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                // AllowNullInput, set on each masked editor in this branch, lets the user leave a
                // field empty even though its mask calls for at least one character.
                if (lc_Mode == "I")
                {
                    cboStateofOrigin.NullText = "State of Origin";
                    cboStateofOrigin.SetToolTip("State of Origin");
                    cboOthGender.NullText = "Applicant Gender";
                    cboOthGender.SetToolTip("Applicant Gender");
                    cboOthOccupationDet.NullText = " ";
                    cboOthOccupationDet.SetToolTip("Applicant Occupation Details");
                    txtOthPosition.NullText = "Applicant Position";
                    txtOthPosition.MaskType = MaskType.RegEx;
                    // Uppercase letters and spaces only, from 1 to 14 characters, so "SALES
                    // MANAGER" (13 characters) fits and lowercase input is refused.
                    txtOthPosition.Mask = @"[A-Z ]{1,14}";
                    txtOthPosition.AllowNullInput = true;
                    txtOthPosition.MaskUseAsDisplayFormat = true;
                    txtOthPosition.SetToolTip("Applicant Position Details");
                    txtOthUnqiue.NullText = "Applicant Unique ID";
                    txtOthUnqiue.MaskType = MaskType.RegEx;
                    // Uppercase letters and digits only, from 1 to 12 characters, with no spaces.
                    txtOthUnqiue.Mask = @"[A-Z0-9]{1,12}";
                    txtOthUnqiue.AllowNullInput = true;
                    txtOthUnqiue.MaskUseAsDisplayFormat = true;
                    txtOthUnqiue.SetToolTip("Aaddhar Number/Unique Identity Number");
                    cboOthMarital.NullText = "Applicant Marital Status";
                    cboOthMarital.SetToolTip("Applicant Marital Status");
                    txtNomName.NullText = "Nominee Full Name";
                    txtNomName.MaskType = MaskType.RegEx;
                    // Like the position mask but digits are also allowed, still limited to 14
                    // characters.
                    txtNomName.Mask = @"[A-Z 0-9]{1,14}";
                    txtNomName.AllowNullInput = true;
                    txtNomName.MaskUseAsDisplayFormat = true;
                    txtNomName.SetToolTip("Nominee Full Name ");
                    cboNomPrefix.NullText = "PreFix";
                    cboNomPrefix.SetToolTip("Nominee PreFix");
                    cboNRelationship.NullText = "Relation";
                    cboNRelationship.SetToolTip("Nominee Relation");
                    txtNomPan.NullText = "PAN Details";
                    txtNomPan.MaskType = MaskType.RegEx;
                    // After the optional leading group, the value must be exactly five uppercase
                    // letters, four digits and one uppercase letter, ten characters in all, for
                    // example "ABCDE1234F".
                    txtNomPan.Mask = @"((\+\10)?[A-Z]{5,5})(\d{4})([A-Z]{1,1})";
                    txtNomPan.AllowNullInput = true;
                    txtNomPan.MaskUseAsDisplayFormat = true;
                    txtNomPan.SetToolTip("Nominee Pan Details First 5 Letters  has to be in Alpha Next 4 Letters in Numeric and Last in Alpha");
                    // The date of birth gets a date mask instead of a regular expression; the
                    // caret moves on to the next date part as each part is filled.
                    dtpNomDob.MaskType = MaskType.DateTimeAdvancingCaret;
                    dtpNomDob.MaskUseAsDisplayFormat = true;
                    dtpNomDob.AllowNullInput = true;
                    dtpNomDob.SetToolTip("Nominee Date of Birth");
                    txtNomAddress.NullText = "Nominee Address Details";
                    txtNomAddress.MaskType = MaskType.RegEx;
                    // The first character must be an uppercase letter or digit, then up to 29 more
                    // of uppercase letters, digits, spaces, commas, slashes or dots, so at most 30
                    // characters. For example, "12 MAIN ROAD, BLOCK A" fits. The same mask is used
                    // for all three address lines.
                    txtNomAddress.Mask = @"[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtNomAddress.AllowNullInput = true;
                    txtNomAddress.MaskUseAsDisplayFormat = true;
                    txtNomAddress.SetToolTip("Nominee Address Details");
                    txtNomAddress1.NullText = "Nominee Address Details";
                    txtNomAddress1.MaskType = MaskType.RegEx;
                    txtNomAddress1.Mask = @"[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtNomAddress1.AllowNullInput = true;
                    txtNomAddress1.MaskUseAsDisplayFormat = true;
                    txtNomAddress1.SetToolTip("Nominee Address Details");
                    txtNomAddress2.NullText = "Nominee Address Details";
                    txtNomAddress2.MaskType = MaskType.RegEx;
                    txtNomAddress2.Mask = @"[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtNomAddress2.AllowNullInput = true;
                    txtNomAddress2.MaskUseAsDisplayFormat = true;
                    txtNomAddress2.SetToolTip("Nominee Address Details");
                    cboNCountry.NullText = "Country";
                    cboNCountry.SetToolTip("Nominee Country Details");
                    cboNState.NullText = "State";
                    cboNState.SetToolTip("Nominee State Details");
                    cboNCity.NullText = "City";
                    cboNCity.SetToolTip("Nominee City Details");
                    txtNomPincode.NullText = "PinCode";
                    txtNomPincode.MaskType = MaskType.RegEx;
                    // Exactly six digits, such as "123456"; shorter or longer input does not
                    // satisfy the mask.
                    txtNomPincode.Mask = @"\d{6}";
                    txtNomPincode.AllowNullInput = true;
                    txtNomPincode.MaskUseAsDisplayFormat = true;
                    txtNomPincode.SetToolTip("Nominee Pin Code Details");
                    txtNomTel.NullText = "TelePhone";
                    txtNomTel.MaskType = MaskType.RegEx;
                    // After the optional leading group, eight digits in total (4 + 2 + 2), for
                    // example "12345678". The same mask is used for the other two telephone fields
                    // and for fax.
                    txtNomTel.Mask = @"(\+\8)?\d{4}\d{2}\d{2}";
                    txtNomTel.AllowNullInput = true;
                    txtNomTel.MaskUseAsDisplayFormat = true;
                    txtNomTel.SetToolTip("Nominee TelePhone Details");
                    txtNomTel1.NullText = "TelePhone";
                    txtNomTel1.MaskType = MaskType.RegEx;
                    txtNomTel1.Mask = @"(\+\8)?\d{4}\d{2}\d{2}";
                    txtNomTel1.AllowNullInput = true;
                    txtNomTel1.MaskUseAsDisplayFormat = true;
                    txtNomTel1.SetToolTip("Nominee TelePhone Details");
                    txtNomTel2.NullText = "TelePhone";
                    txtNomTel2.MaskType = MaskType.RegEx;
                    txtNomTel2.Mask = @"(\+\8)?\d{4}\d{2}\d{2}";
                    txtNomTel2.AllowNullInput = true;
                    txtNomTel2.MaskUseAsDisplayFormat = true;
                    txtNomTel2.SetToolTip("Nominee TelePhone Details");
                    txtNomFax.NullText = "Fax";
                    txtNomFax.MaskType = MaskType.RegEx;
                    txtNomFax.Mask = @"(\+\8)?\d{4}\d{2}\d{2}";
                    txtNomFax.AllowNullInput = true;
                    txtNomFax.MaskUseAsDisplayFormat = true;
                    txtNomFax.SetToolTip("Nominee Fax Details");
                    txtNomMobile.NullText = "Mobile No.";
                    txtNomMobile.MaskType = MaskType.RegEx;
                    // After the optional leading group, ten digits in total (4 + 3 + 3), for
                    // example "1234567890"; the pager uses the same mask.
                    txtNomMobile.Mask = @"(\+\10)?\d{4}\d{3}\d{3}";
                    txtNomMobile.AllowNullInput = true;
                    txtNomMobile.MaskUseAsDisplayFormat = true;
                    txtNomMobile.SetToolTip("Nominee Mobile Details");
                    txtNomPager.NullText = "Pager";
                    txtNomPager.MaskType = MaskType.RegEx;
                    txtNomPager.Mask = @"(\+\10)?\d{4}\d{3}\d{3}";
                    txtNomPager.AllowNullInput = true;
                    txtNomPager.MaskUseAsDisplayFormat = true;
                    txtNomPager.SetToolTip("Nominee Pager Details");
                    chkNomIs.NullText = "PAN Details";
                    chkNomIs.SetToolTip("Nominee Minor");
                    // The checkboxes have no mask; insert mode only unticks them and sets
                    // tooltips, which completes the reset started in ClearText.
                    chkPoliticalRel.IsChecked = false;
                    chkPoliticalRel.SetToolTip("Poilitically Relation");
                    chkPoliticallyExposedPerson.IsChecked = false;
                    chkPoliticallyExposedPerson.SetToolTip("Politically Exposed Person");
                    chkOrderWiseBrok.IsChecked = false;
                    chkOrderWiseBrok.SetToolTip("Order Wise Brokerage");
                    chkConsDel.IsChecked = false;
                    chkConsDel.SetToolTip("Consolidated Delivery");
                    chkPassonLotWiseBrok.IsChecked = false;
                    chkPassonLotWiseBrok.SetToolTip("Pass on Lot Wise Brokerage");
                    chkWetherCorporateWithCIN.IsChecked = false;
                    chkWetherCorporateWithCIN.SetToolTip("Whether Corporate With CIN ");
                    txtCIN.NullText = "CIN";
                    txtCIN.MaskType = MaskType.RegEx;
                    // Exactly 21 characters of uppercase letters, digits or spaces; anything
                    // shorter does not satisfy the mask.
                    txtCIN.Mask = @"[A-Z 0-9]{21}";
                    txtCIN.AllowNullInput = true;
                    txtCIN.MaskUseAsDisplayFormat = true;
                    txtCIN.SetToolTip("CIN Number");
                    txtCaltatraCashCust.NullText = "CALTATRA Cash Custodian";
                    txtCaltatraCashCust.MaskType = MaskType.RegEx;
                    txtCaltatraCashCust.Mask = @"[A-Z0-9]{1,12}";
                    txtCaltatraCashCust.AllowNullInput = true;
                    txtCaltatraCashCust.MaskUseAsDisplayFormat = true;
                    txtCaltatraCashCust.SetToolTip("CALTATRA Cash Custodian Code");
                    txtCaltatraFoCust.NullText = "CALTATRA Fo Custodian";
                    txtCaltatraFoCust.MaskType = MaskType.RegEx;
                    txtCaltatraFoCust.Mask = @"[A-Z0-9]{1,12}";
                    txtCaltatraFoCust.AllowNullInput = true;
                    txtCaltatraFoCust.MaskUseAsDisplayFormat = true;
                    txtCaltatraFoCust.SetToolTip("CALTATRA Futures Custodian Code");
                    txtRelshipCode.NullText = "Relationship Code";
                    txtRelshipCode.MaskType = MaskType.RegEx;
                    // The relationship code allows 1 to 25 uppercase letters or digits; the name
                    // below allows 1 to 55 and also permits spaces.
                    txtRelshipCode.Mask = @"[A-Z0-9]{1,25}";
                    txtRelshipCode.AllowNullInput = true;
                    txtRelshipCode.MaskUseAsDisplayFormat = true;
                    txtRelshipCode.SetToolTip("Relationship Code");
                    txtRelshipName.NullText = "Relationship Name";
                    txtRelshipName.MaskType = MaskType.RegEx;
                    txtRelshipName.Mask = @"[A-Z 0-9]{1,55}";
                    txtRelshipName.AllowNullInput = true;
                    txtRelshipName.MaskUseAsDisplayFormat = true;
                    txtRelshipName.SetToolTip("Relationship Name");
                    // The three span editors get tooltips only, with no placeholder or mask in
                    // this branch.
                    SpnIntRate.SetToolTip("Span Interest Rate");
                    SpnNiftySpanBen.SetToolTip("Nifty Span Benefit");
                    cboSpanIntOn.SetToolTip("Span Interest On");
                }
                else
                {
                    // The constructor calls ReadOnlyFalse only in insert mode, so on that path
                    // this branch is not taken; it runs only if lc_Mode is not "I" when
                    // ReadOnlyFalse runs.
                    cboOthOccupationDet.NullText = " ";
                    txtOthPosition.NullText = " ";
                    txtOthUnqiue.NullText = " ";
                    txtNomName.NullText = " ";
                    txtNomPan.NullText = " ";
                    dtpNomDob.NullText = " ";
                    txtNomAddress.NullText = " ";
                    txtNomAddress1.NullText = " ";
                    txtNomAddress2.NullText = " ";
                    txtNomPincode.NullText = "";
                    txtNomTel.NullText = " ";
                    txtNomTel1.NullText = " ";
                    txtNomTel2.NullText = " ";
                    txtNomFax.NullText = " ";
                    txtNomMobile.NullText = " ";
                    txtNomPager.NullText = " ";
                    chkPoliticalRel.NullText = " ";
                    chkPoliticallyExposedPerson.NullText = " ";
                    cboStateofOrigin.NullText = " ";
                    cboOthGender.NullText = " ";
                    cboOthMarital.NullText = " ";
                    cboNomPrefix.NullText = " ";
                    cboNRelationship.NullText = " ";
                    cboNCountry.NullText = " ";
                    cboNState.NullText = " ";
                    cboNCity.NullText = " ";
                    txtCIN.NullText = " ";
                    txtCaltatraFoCust.NullText = " ";
                    txtCaltatraCashCust.NullText = " ";
                    txtRelshipCode.NullText = " ";
                    txtRelshipName.NullText = " ";
                    // Hiding mask placeholders and then removing the masks stops the editors from
                    // showing mask prompts or rejecting stored values that do not match an
                    // insert-mode pattern.
                    cboOthOccupationDet.MaskShowPlaceHolders = false;
                    txtOthPosition.MaskShowPlaceHolders = false;
                    txtOthUnqiue.MaskShowPlaceHolders = false;
                    txtNomName.MaskShowPlaceHolders = false;
                    txtNomPan.MaskShowPlaceHolders = false;
                    dtpNomDob.MaskShowPlaceHolders = false;
                    txtNomAddress.MaskShowPlaceHolders = false;
                    txtNomAddress1.MaskShowPlaceHolders = false;
                    txtNomAddress2.MaskShowPlaceHolders = false;
                    txtNomPincode.MaskShowPlaceHolders = false;
                    txtNomTel.MaskShowPlaceHolders = false;
                    txtNomTel1.MaskShowPlaceHolders = false;
                    txtNomTel2.MaskShowPlaceHolders = false;
                    txtNomFax.MaskShowPlaceHolders = false;
                    txtNomMobile.MaskShowPlaceHolders = false;
                    txtNomPager.MaskShowPlaceHolders = false;
                    cboStateofOrigin.MaskShowPlaceHolders = false;
                    cboOthGender.MaskShowPlaceHolders = false;
                    cboOthMarital.MaskShowPlaceHolders = false;
                    cboNomPrefix.MaskShowPlaceHolders = false;
                    cboNRelationship.MaskShowPlaceHolders = false;
                    cboNCountry.MaskShowPlaceHolders = false;
                    cboNState.MaskShowPlaceHolders = false;
                    cboNCity.MaskShowPlaceHolders = false;
                    txtCIN.MaskShowPlaceHolders = false;
                    txtCaltatraFoCust.MaskShowPlaceHolders = false;
                    txtCaltatraCashCust.MaskShowPlaceHolders = false;
                    txtRelshipCode.MaskShowPlaceHolders = false;
                    txtRelshipName.MaskShowPlaceHolders = false;
                    // The span editors and checkboxes keep whatever mask and placeholder settings
                    // they already had, since this branch does not touch them.
                    txtCaltatraFoCust.MaskType = MaskType.None;
                    txtCaltatraCashCust.MaskType = MaskType.None;
                    txtRelshipCode.MaskType = MaskType.None;
                    txtRelshipName.MaskType = MaskType.None;
                    cboOthOccupationDet.MaskType = MaskType.None;
                    txtOthPosition.MaskType = MaskType.None;
                    txtOthUnqiue.MaskType = MaskType.None;
                    txtNomName.MaskType = MaskType.None;
                    txtNomPan.MaskType = MaskType.None;
                    dtpNomDob.MaskType = MaskType.None;
                    txtNomAddress.MaskType = MaskType.None;
                    txtNomAddress1.MaskType = MaskType.None;
                    txtNomAddress2.MaskType = MaskType.None;
                    txtNomPincode.MaskType = MaskType.None;
                    txtNomTel.MaskType = MaskType.None;
                    txtNomTel1.MaskType = MaskType.None;
                    txtNomTel2.MaskType = MaskType.None;
                    txtNomFax.MaskType = MaskType.None;
                    txtNomMobile.MaskType = MaskType.None;
                    txtNomPager.MaskType = MaskType.None;
                    cboStateofOrigin.MaskType = MaskType.None;
                    cboOthGender.MaskType = MaskType.None;
                    cboOthMarital.MaskType = MaskType.None;
                    cboNomPrefix.MaskType = MaskType.None;
                    cboNRelationship.MaskType = MaskType.None;
                    cboNCountry.MaskType = MaskType.None;
                    cboNState.MaskType = MaskType.None;
                    cboNCity.MaskType = MaskType.None;
                    txtCIN.MaskType = MaskType.None;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The title is a fixed empty string and does not change with the mode or the client.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }
        /// <summary>
        /// Returns null, so this control names no editor to receive focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        /// <summary>
        /// Nothing is released here; the service client made in FillDetails is a local variable and
        /// is not kept by this class.
        /// </summary>
        public void Dispose()
        {
        }
    }
}
