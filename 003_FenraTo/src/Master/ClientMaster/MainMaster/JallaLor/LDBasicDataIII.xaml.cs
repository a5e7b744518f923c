/*
 * Shows one client's basic data in a form of text boxes, combo boxes, date editors and check
 * boxes, and sets the form up by the user mode the application holds when the control is built.
 * The constructor first makes every field read-only. In mode "I" it then clears the fields, gives
 * them input masks and hints, and unlocks most of them for typing. When the mode is blank and the
 * application holds a client code, FillDetails asks the master service for that client's record
 * and copies the first returned row into the fields once the asynchronous reply arrives. Each
 * method catches its own exceptions and writes them to the error log, so a failure leaves the form
 * partly set up instead of ending the window.
 */
#region USING_DIRECTIVES

using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using AppControls;
using System.Reflection;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using FenraTo.LDErrorWriter;
using System.Windows;
using System.Windows.Controls;
using FenraTo.MasterProxy;
using Model;


#endregion

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    /// <summary>
    /// Interaction logic for LDBasicDataIII.xaml
    /// </summary>
    public partial class LDBasicDataIII : BaseControl, IBaseControl
    {
        #region Global Variable


        /// <summary>
        /// The current application is cast to App as a field initializer, which runs before the
        /// constructor body. A failed cast therefore throws outside the constructor's try block and
        /// is not logged by it.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Holds the user mode copied from the application in the constructor. "I" selects the
        /// insert setup. A blank or whitespace mode, together with a client code, starts a data
        /// fetch. ReadOnlyFalse and NullTextAdd test this field again, so it must be set before
        /// they run.
        /// </summary>
        public string lc_Mode = string.Empty;

        #endregion

        #region Initializing

        public LDBasicDataIII()
        {
            try
            {
                base.AllowMultipleInstance = false;
                // Must come before any control is touched. The named controls used by every other
                // method here are only created by this call, so moving a control access above it
                // would fail.
                InitializeComponent();
                // The mode is read once. A later change to app.Current_UserMode does not affect an
                // instance that is already built.
                lc_Mode = app.Current_UserMode;
                // This runs before ReadOnlyFalse in every mode, so every field listed in
                // ControlDisable starts read-only.
                ControlDisable();
                // Only the exact string "I" matches. Any other non-blank mode, such as "E", keeps
                // every field read-only and also skips the fetch below, because that fetch needs a
                // blank mode.
                if (lc_Mode == "I")
                {
                    #region LC_Mode is I
                    // In insert mode the fields are cleared and given masks and hints after
                    // ControlDisable runs.
                    ReadOnlyFalse();
                    #endregion
                }
                //// Client Code Set
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    // Runs only when the mode is blank or whitespace and a client code is set. The
                    // call returns at once, so the fields are still empty when the constructor
                    // finishes and fill in later.
                    FillDetails(app.ClientCode);
                }
            }
            catch (Exception exe)
            {
                // Inside a constructor, MethodBase.GetCurrentMethod().Name yields ".ctor", so that
                // is the name written to the log. After a logged failure the control still exists,
                // with only the steps before the failure done.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exe.Message, exe.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region FillDetails

        /// <summary>
        /// Starts an asynchronous fetch of the teltevel record for tcClientCode and fills the
        /// fields when the reply arrives. The method returns before any field changes.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {

                // Each call builds its own service client and attaches its own handler, so
                // repeated calls do not stack handlers on one shared client.
                MasterServiceClient loMasterService = ServiceFactory.CreateMasterClient();
                // The handler is attached before the async call is started below; attaching it
                // afterwards could miss the reply. It runs when the reply comes back, after
                // FillDetails has already returned, so the try block around it does not catch
                // exceptions thrown inside it.
                loMasterService.getjallaLorIIICompleted += (src, e) =>
                {
                    var FinalData = new List<BackOfficeDataIIISC>();
                    // Both calls must return true before any field changes. Because of the
                    // short-circuit, Execute is not called when ErrorHandle returns false.
                    // FinalData is filled through Execute's out parameter, which replaces the
                    // empty list made above.
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out FinalData, false, "", ""))
                    {
                        if (FinalData != null)
                        {
                            var clsBackOfficeIIIInfo = FinalData;
                            // A reply with zero rows changes nothing, and the fields keep whatever
                            // they showed before.
                            if (clsBackOfficeIIIInfo.Count > 0)
                            {
                                // Only the first row is used. Any further rows in the reply are
                                // ignored. The count check above makes sure FirstOrDefault does
                                // not return null in the lines below.
                                txtNameOfIndividualClient.Text = FinalData.FirstOrDefault().NameIndClient;
                                txtNonClndClient.Text = FinalData.FirstOrDefault().ContPerNonInd;
                                // Only an empty string skips parsing. A null value fails the
                                // comparison and reaches TryParseExact, which returns false for
                                // null, so the date editor is left unchanged in that case too.
                                if (FinalData.FirstOrDefault().dtofAggrement != "")
                                {
                                    // The date is parsed exactly as day/month/year with en-GB
                                    // rules. For example, "05/03/2021" becomes 5 March 2021. Text
                                    // in any other layout leaves the date editor as it was.
                                    DateTime ldtAgreement;
                                    if (DateTime.TryParseExact(FinalData.FirstOrDefault().dtofAggrement, "dd/MM/yyyy", new CultureInfo("en-GB"), DateTimeStyles.None, out ldtAgreement))
                                        dtpDateOfAgreement.EditValue = ldtAgreement;
                                }
                                // The address, region, PAN, contact and designation fields are
                                // copied straight from the row. dtpBirthDate, txtFax, txtMob and
                                // txtShort are not set anywhere in this handler, so they keep
                                // their earlier values.
                                txtAdd1.Text = FinalData.FirstOrDefault().add1;
                                txtAdd2.Text = FinalData.FirstOrDefault().add2;
                                txtAdd3.Text = FinalData.FirstOrDefault().add3;
                                // The combo boxes get their Text set directly rather than a
                                // selected item, so a value that is not in a combo's list still
                                // shows as text.
                                cboCountry.Text = FinalData.FirstOrDefault().Country;
                                cboState.Text = FinalData.FirstOrDefault().cstate;
                                cboCity.Text = FinalData.FirstOrDefault().ccity;
                                txtPin.Text = FinalData.FirstOrDefault().npincode;
                                txtPan.Text = FinalData.FirstOrDefault().cpanno;
                                txtTele.Text = FinalData.FirstOrDefault().ctele;
                                txtEmailID.Text = FinalData.FirstOrDefault().cemail;
                                txtDesignation.Text = FinalData.FirstOrDefault().cdesig;
                                // The numeric flags map 0 to unchecked and any other value to
                                // checked. For example, comgeoClient = 2 checks the box just as 1
                                // does. The same rule is used for the next three check boxes.
                                chkOmegoCLient.IsChecked = FinalData.FirstOrDefault().comgeoClient == 0 ? false : true;
                                txtOmgeoAcronym.Text = FinalData.FirstOrDefault().comgeoAcronym;
                                chkInterExch.IsChecked = FinalData.FirstOrDefault().cinterexch == 0 ? false : true;
                                chkArbitrage.IsChecked = FinalData.FirstOrDefault().carbitrage == 0 ? false : true;
                                chkMarginalClient.IsChecked = FinalData.FirstOrDefault().cmarginal == 0 ? false : true;
                                txtCreditInt.Text = FinalData.FirstOrDefault().ccreditint;
                                txtDealerCode.Text = FinalData.FirstOrDefault().cdealercode;
                                txtDealarName.Text = FinalData.FirstOrDefault().cdealername;
                                txtTeamCode.Text = FinalData.FirstOrDefault().cteamcode;
                                txtTeamName.Text = FinalData.FirstOrDefault().cteamname;
                                txtIntroducerCode.Text = FinalData.FirstOrDefault().cintrodcode;
                                txtIntroducerName.Text = FinalData.FirstOrDefault().cintroname;

                                chkCActive.IsChecked = (FinalData.FirstOrDefault().clientactive == "Y") ? false : true;
                                // The block from here to the end copies the row's contact,
                                // registration, referral and FTP values into the second group of
                                // text fields, one property for each field.
                                txtCISDSTD.Text = FinalData.FirstOrDefault().cisdstd;
                                txtCTel1.Text = FinalData.FirstOrDefault().ctel1;
                                txtCTel2.Text = FinalData.FirstOrDefault().ctel2;
                                txtCTel3.Text = FinalData.FirstOrDefault().ctel3;
                                txtCFax.Text = FinalData.FirstOrDefault().cactivefax;
                                txtCMobile.Text = FinalData.FirstOrDefault().cactivemobile;
                                txtCPagerNo.Text = FinalData.FirstOrDefault().cactivepager;
                                txtCEmail.Text = FinalData.FirstOrDefault().cactiveemail;
                                txtCPanNo.Text = FinalData.FirstOrDefault().cactivepan;
                                txtSEBI.Text = FinalData.FirstOrDefault().cmiscsebirgn;
                                txtRefBy.Text = FinalData.FirstOrDefault().cmiscreferred;
                                txtFTPDir.Text = FinalData.FirstOrDefault().cmiscrftpdir;
                            }
                        }
                    }
                };
                // Starts the request for the given client code. Only exceptions thrown while
                // building the client or starting this call reach the catch below.
                loMasterService.getjallaLorIIIAsync(tcClientCode);
            }
            catch (Exception exe)
            {
                // The error is logged and the form is left as it was. No retry is made and the
                // user is not told.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exe.Message, exe.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Control Disable

        #region ControlDisable

        /// <summary>
        /// Makes every field on the screen read-only. The constructor calls this first in every
        /// mode.
        /// </summary>
        public void ControlDisable()
        {
            try
            {
                txtNameOfIndividualClient.IsReadOnly = true;
                txtNonClndClient.IsReadOnly = true;
                // The two date editors and the five check boxes are locked here as well, so in
                // read-only modes no value on the screen can be changed.
                dtpDateOfAgreement.IsReadOnly = true;
                dtpBirthDate.IsReadOnly = true;
                txtAdd1.IsReadOnly = true;
                txtAdd2.IsReadOnly = true;
                txtAdd3.IsReadOnly = true;
                // The three combo boxes are included, so in non-insert modes the user cannot pick
                // a country, state or city.
                cboCountry.IsReadOnly = true;
                cboState.IsReadOnly = true;
                cboCity.IsReadOnly = true;
                txtPin.IsReadOnly = true;
                txtPan.IsReadOnly = true;
                txtTele.IsReadOnly = true;
                txtFax.IsReadOnly = true;
                txtMob.IsReadOnly = true;
                txtEmailID.IsReadOnly = true;
                txtDesignation.IsReadOnly = true;
                txtShort.IsReadOnly = true;
                chkOmegoCLient.IsReadOnly = true;
                txtOmgeoAcronym.IsReadOnly = true;
                chkInterExch.IsReadOnly = true;
                chkArbitrage.IsReadOnly = true;
                chkMarginalClient.IsReadOnly = true;
                txtCreditInt.IsReadOnly = true;
                txtDealerCode.IsReadOnly = true;
                txtDealarName.IsReadOnly = true;
                txtTeamCode.IsReadOnly = true;
                txtTeamName.IsReadOnly = true;
                txtIntroducerCode.IsReadOnly = true;
                txtIntroducerName.IsReadOnly = true;
                chkCActive.IsReadOnly = true;
                txtCISDSTD.IsReadOnly = true;
                txtCTel1.IsReadOnly = true;
                txtCTel2.IsReadOnly = true;
                txtCTel3.IsReadOnly = true;
                txtCFax.IsReadOnly = true;
                txtCMobile.IsReadOnly = true;
                txtCPagerNo.IsReadOnly = true;
                txtCEmail.IsReadOnly = true;
                txtCPanNo.IsReadOnly = true;
                txtSEBI.IsReadOnly = true;
                txtRefBy.IsReadOnly = true;
                txtFTPDir.IsReadOnly = true;

            }
            catch (Exception exe)
            {
                // If one assignment throws, the ones after it never run, so the fields listed
                // later keep whatever read-only state they had before.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exe.Message, exe.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region ReadOnlyFalse

        /// <summary>
        /// Clears the form, applies masks and hints, and then sets the read-only state of most
        /// fields from the mode. It is called from the constructor only, right after
        /// ControlDisable, so it only changes the state that ControlDisable left.
        /// </summary>
        private void ReadOnlyFalse()
        {
            try
            {
                // Starts as read-only and is cleared only in mode "I". Under any other mode every
                // field set from this flag stays locked.
                bool isreadOnly = true;
                if (lc_Mode == "I")
                {
                    // Clearing happens before NullTextAdd, so the null-text hints set there are
                    // what the user sees in the now-empty fields.
                    ClearText();
                    isreadOnly = false;
                }
                // Masks and hints are set before the fields are unlocked, so no field becomes
                // editable without its mask in insert mode.
                NullTextAdd();
                txtNameOfIndividualClient.IsReadOnly = isreadOnly;
                txtNonClndClient.IsReadOnly = isreadOnly;
                dtpDateOfAgreement.IsReadOnly = isreadOnly;
                dtpBirthDate.IsReadOnly = isreadOnly;
                txtAdd1.IsReadOnly = isreadOnly;
                txtAdd2.IsReadOnly = isreadOnly;
                txtAdd3.IsReadOnly = isreadOnly;
                txtPin.IsReadOnly = isreadOnly;
                txtPan.IsReadOnly = isreadOnly;
                // This PAN field is locked in every mode, unlike txtPan two lines above, which
                // follows the mode flag.
                txtCPanNo.IsReadOnly = true;
                txtTele.IsReadOnly = isreadOnly;
                txtFax.IsReadOnly = isreadOnly;
                txtMob.IsReadOnly = isreadOnly;
                txtEmailID.IsReadOnly = isreadOnly;
                txtDesignation.IsReadOnly = isreadOnly;
                txtShort.IsReadOnly = isreadOnly;
                txtOmgeoAcronym.IsReadOnly = isreadOnly;
                txtCreditInt.IsReadOnly = isreadOnly;
                chkOmegoCLient.IsReadOnly = isreadOnly;
                chkInterExch.IsReadOnly = isreadOnly;
                chkArbitrage.IsReadOnly = isreadOnly;
                chkMarginalClient.IsReadOnly = isreadOnly;
                // Only the code fields are set here. txtDealarName, txtTeamName and
                // txtIntroducerName are not in this list, so they keep the read-only state from
                // ControlDisable even in insert mode.
                txtDealerCode.IsReadOnly = isreadOnly;
                txtTeamCode.IsReadOnly = isreadOnly;
                txtIntroducerCode.IsReadOnly = isreadOnly;
                chkCActive.IsReadOnly = isreadOnly;
                txtCISDSTD.IsReadOnly = isreadOnly;
                txtCTel1.IsReadOnly = isreadOnly;
                txtCTel2.IsReadOnly = isreadOnly;
                txtCTel3.IsReadOnly = isreadOnly;
                txtCFax.IsReadOnly = isreadOnly;
                txtCMobile.IsReadOnly = isreadOnly;
                txtCPagerNo.IsReadOnly = isreadOnly;
                txtCEmail.IsReadOnly = isreadOnly;
                txtSEBI.IsReadOnly = isreadOnly;
                txtRefBy.IsReadOnly = isreadOnly;
                txtFTPDir.IsReadOnly = isreadOnly;
                // The combo boxes are unlocked last. An exception earlier in the method would
                // leave them read-only.
                cboCountry.IsReadOnly = isreadOnly;
                cboState.IsReadOnly = isreadOnly;
                cboCity.IsReadOnly = isreadOnly;
            }
            catch (Exception exe)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exe.Message, exe.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Resets the form for a new entry. Text fields and combo boxes get null text, which shows
        /// their null-text hints. dtpDateOfAgreement and dtpBirthDate are not in this list, so
        /// their values are not cleared here.
        /// </summary>
        private void ClearText()
        {
            try
            {
                txtNameOfIndividualClient.Text = null;
                txtNonClndClient.Text = null;
                txtAdd1.Text = null;
                txtAdd2.Text = null;
                txtAdd3.Text = null;
                cboCity.Text = null;
                txtPin.Text = null;
                cboCountry.Text = null;
                txtPan.Text = null;
                cboState.Text = null;
                txtTele.Text = null;
                txtFax.Text = null;
                txtMob.Text = null;
                txtEmailID.Text = null;
                txtDesignation.Text = null;
                txtShort.Text = null;
                txtOmgeoAcronym.Text = null;
                txtCreditInt.Text = null;
                txtDealerCode.Text = null;
                txtDealarName.Text = null;
                txtTeamCode.Text = null;
                txtTeamName.Text = null;
                txtIntroducerCode.Text = null;
                txtIntroducerName.Text = null;
                txtCISDSTD.Text = null;
                txtCTel1.Text = null;
                txtCTel2.Text = null;
                txtCTel3.Text = null;
                txtCFax.Text = null;
                txtCMobile.Text = null;
                txtCPagerNo.Text = null;
                txtCEmail.Text = null;
                txtCPanNo.Text = null;
                txtSEBI.Text = null;
                txtRefBy.Text = null;
                txtFTPDir.Text = null;
                // Check boxes are set to false rather than null, so they show as unchecked and not
                // as the third, undetermined state.
                chkCActive.IsChecked = false;
                chkOmegoCLient.IsChecked = false;
                chkInterExch.IsChecked = false;
                chkArbitrage.IsChecked = false;
                chkMarginalClient.IsChecked = false;
            }
            catch (Exception exe)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exe.Message, exe.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets how each editor displays and accepts input. In mode "I" it gives each editor its
        /// hint text, a mask and a tooltip. In any other mode it blanks the hints and removes the
        /// masks, so stored values show as they are.
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    // The pattern used by most text fields: NullText is the grey hint shown while
                    // empty, the mask limits what can be typed, AllowNullInput lets the field be
                    // left empty, and MaskUseAsDisplayFormat shows the value in the mask's form
                    // after editing.
                    txtNameOfIndividualClient.NullText = "Name of Individual Client";
                    txtNameOfIndividualClient.MaskType = MaskType.RegEx;
                    // Accepts 1 to 30 characters drawn from uppercase letters, digits and spaces.
                    // For example, "RAM KUMAR 2" fits, while a lowercase letter does not match the
                    // class.
                    txtNameOfIndividualClient.Mask = @"[A-Z 0-9]{1,30}";
                    txtNameOfIndividualClient.AllowNullInput = true;
                    txtNameOfIndividualClient.MaskUseAsDisplayFormat = true;
                    txtNameOfIndividualClient.SetToolTip("Name of Non Individual Client");

                    txtNonClndClient.NullText = "Name of Contact Person for Corporate";
                    txtNonClndClient.MaskType = MaskType.RegEx;
                    txtNonClndClient.Mask = @"[A-Z 0-9]{1,30}";
                    txtNonClndClient.AllowNullInput = true;
                    txtNonClndClient.MaskUseAsDisplayFormat = true;
                    txtNonClndClient.SetToolTip("Name of Contact Person for Corporate");

                    // Both date editors use the same day/month/year layout that FillDetails
                    // parses, so a date typed here and a date loaded from the service share one
                    // format.
                    dtpDateOfAgreement.MaskType = MaskType.DateTimeAdvancingCaret;
                    dtpDateOfAgreement.Mask = "dd/MM/yyyy";
                    dtpDateOfAgreement.AllowNullInput = true;
                    dtpDateOfAgreement.MaskUseAsDisplayFormat = true;
                    dtpDateOfAgreement.SetToolTip("Date of Agreement ");

                    dtpBirthDate.MaskType = MaskType.DateTimeAdvancingCaret;
                    dtpBirthDate.Mask = "dd/MM/yyyy";
                    dtpBirthDate.AllowNullInput = true;
                    dtpBirthDate.MaskUseAsDisplayFormat = true;
                    dtpBirthDate.SetToolTip("Birth Date");

                    txtAdd1.NullText = "Address Details";
                    txtAdd1.MaskType = MaskType.RegEx;
                    // The first character must be an uppercase letter or digit, followed by up to
                    // 29 more from letters, digits, space, comma, slash and period, for 1 + 29 =
                    // 30 at most. "12/B, MG ROAD." fits; a leading space or comma does not.
                    txtAdd1.Mask = @"[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtAdd1.AllowNullInput = true;
                    txtAdd1.MaskUseAsDisplayFormat = true;
                    txtAdd1.SetToolTip("First Line Address Details");

                    txtAdd2.NullText = "Address Details";
                    txtAdd2.MaskType = MaskType.RegEx;
                    txtAdd2.Mask = @"[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtAdd2.AllowNullInput = true;
                    txtAdd2.MaskUseAsDisplayFormat = true;
                    txtAdd2.SetToolTip("Second Line Address Details");

                    txtAdd3.NullText = "Address Details";
                    txtAdd3.MaskType = MaskType.RegEx;
                    txtAdd3.Mask = @"[A-Z0-9]{1}([A-Z 0-9 , / . ]{0,29})?";
                    txtAdd3.AllowNullInput = true;
                    txtAdd3.MaskUseAsDisplayFormat = true;
                    txtAdd3.SetToolTip("Third Line Address Details");


                    // The combo boxes get only a hint and a tooltip, with no mask, so any text is
                    // accepted in them.
                    cboCity.NullText = "City";
                    cboCity.SetToolTip("City Details");

                    txtPin.NullText = "Pincode Details";
                    txtPin.MaskType = MaskType.RegEx;
                    // Requires exactly six digits. "400001" is accepted, and five or seven digits
                    // are not.
                    txtPin.Mask = @"\d{6}";
                    txtPin.AllowNullInput = true;
                    txtPin.MaskUseAsDisplayFormat = true;
                    txtPin.SetToolTip("Pin Code Details");

                    cboCountry.NullText = "Country";
                    cboCountry.SetToolTip("Country Details");

                    txtPan.NullText = "PAN Details";
                    txtPan.MaskType = MaskType.RegEx;
                    txtPan.Mask = @"((\+\10)?[A-Z]{5,5})(\d{4})([A-Z]{1,1})";
                    txtPan.AllowNullInput = true;
                    txtPan.MaskUseAsDisplayFormat = true;
                    txtPan.SetToolTip("Pan Details");

                    cboState.NullText = "State";
                    cboState.SetToolTip("State Details");

                    txtTele.NullText = "Contact Details";
                    txtTele.MaskType = MaskType.RegEx;
                    // The digit part is \d{4}\d{2}\d{2}, which is exactly 4 + 2 + 2 = 8 digits.
                    txtTele.Mask = @"(\+\8)?\d{4}\d{2}\d{2}";
                    txtTele.AllowNullInput = true;
                    txtTele.MaskUseAsDisplayFormat = true;
                    txtTele.SetToolTip("Contact Details");

                    txtFax.NullText = "Fax Details";
                    txtFax.MaskType = MaskType.RegEx;
                    // Accepts 1 to 8 digits. The mobile mask below works the same way with up to
                    // 10 digits.
                    txtFax.Mask = @"[0-9]{1,8}";
                    txtFax.AllowNullInput = true;
                    txtFax.MaskUseAsDisplayFormat = true;
                    txtFax.SetToolTip("Fax Details");


                    txtMob.NullText = "Mobile Details";
                    txtMob.MaskType = MaskType.RegEx;
                    txtMob.Mask = @"[0-9]{1,10}";
                    txtMob.AllowNullInput = true;
                    txtMob.MaskUseAsDisplayFormat = true;
                    txtMob.SetToolTip("Mobile Details");
                    txtEmailID.NullText = "E-Mail Details of Non Individual Client";
                    txtEmailID.MaskType = MaskType.RegEx;
                    txtEmailID.Mask = @"[a-z0-9._-]+@[a-z0-9.-]+\.[a-z]{2,4}";
                    txtEmailID.AllowNullInput = true;
                    txtEmailID.MaskUseAsDisplayFormat = true;
                    txtEmailID.SetToolTip("E-Mail Details of Non Individual Client");

                    txtDesignation.NullText = "Designation of Non Individual Client";
                    txtDesignation.MaskType = MaskType.RegEx;
                    // Letters and spaces only, 1 to 20 characters, with no digits allowed. The
                    // short-name mask below works the same way with a 14-character limit.
                    txtDesignation.Mask = @"[A-Z ]{1,20}";
                    txtDesignation.AllowNullInput = true;
                    txtDesignation.MaskUseAsDisplayFormat = true;
                    txtDesignation.SetToolTip("Designation of Non Individual Client");



                    txtShort.NullText = "Short Name";
                    txtShort.MaskType = MaskType.RegEx;
                    txtShort.Mask = @"[A-Z ]{1,14}";
                    txtShort.AllowNullInput = true;
                    txtShort.MaskUseAsDisplayFormat = true;
                    txtShort.SetToolTip("Short Name");

                    txtOmgeoAcronym.NullText = "Omegeo Acronym";
                    txtOmgeoAcronym.MaskType = MaskType.RegEx;
                    txtOmgeoAcronym.Mask = @"[A-Z0-9]{1,14}";
                    txtOmgeoAcronym.AllowNullInput = true;
                    txtOmgeoAcronym.MaskUseAsDisplayFormat = true;
                    txtOmgeoAcronym.SetToolTip("Omegeo Acronym");


                    txtCreditInt.NullText = "Credit Interest";
                    txtCreditInt.MaskType = MaskType.RegEx;
                    txtCreditInt.Mask = @"[0-9]{1,10}";
                    txtCreditInt.AllowNullInput = true;
                    txtCreditInt.MaskUseAsDisplayFormat = true;
                    txtCreditInt.SetToolTip("Credit Interest");

                    // The four flag check boxes are unchecked again here, so they start unchecked
                    // even if ClearText stopped early on an exception.
                    chkOmegoCLient.IsChecked = false;
                    chkInterExch.IsChecked = false;
                    chkArbitrage.IsChecked = false;
                    chkMarginalClient.IsChecked = false;

                    txtDealerCode.NullText = "Dealer Code";
                    txtDealerCode.MaskType = MaskType.RegEx;
                    txtDealerCode.Mask = @"[A-Z0-9]{1,14}";
                    txtDealerCode.AllowNullInput = true;
                    txtDealerCode.MaskUseAsDisplayFormat = true;
                    // The three code fields share one pattern of 1 to 14 uppercase letters or
                    // digits. Their tooltips tell the user to press F2 for a list, but no F2
                    // handling is shown in this code.
                    txtDealerCode.SetToolTip("Enter Single Alphabet & Press F2 for List of Dealer Code");

                    txtTeamCode.NullText = "Team Leader Code";
                    txtTeamCode.MaskType = MaskType.RegEx;
                    txtTeamCode.Mask = @"[A-Z0-9]{1,14}";
                    txtTeamCode.AllowNullInput = true;
                    txtTeamCode.MaskUseAsDisplayFormat = true;
                    txtTeamCode.SetToolTip("Enter Single Alphabet & Press F2 for List of Team Leader Code");


                    txtIntroducerCode.NullText = "Introducer Code";
                    txtIntroducerCode.MaskType = MaskType.RegEx;
                    txtIntroducerCode.Mask = @"[A-Z0-9]{1,14}";
                    txtIntroducerCode.AllowNullInput = true;
                    txtIntroducerCode.MaskUseAsDisplayFormat = true;
                    txtIntroducerCode.SetToolTip("Enter Single Alphabet & Press F2 for List of Introducer Code");

                    chkCActive.IsChecked = false;

                    // The name fields for dealer, team and introducer get masks like the others.
                    // ReadOnlyFalse leaves them read-only, though, so the user cannot type into
                    // them.
                    txtDealarName.NullText = "Dealer Name";
                    txtDealarName.MaskType = MaskType.RegEx;
                    txtDealarName.Mask = @"[A-Z 0-9]{1,14}";
                    txtDealarName.AllowNullInput = true;
                    txtDealarName.MaskUseAsDisplayFormat = true;
                    txtDealarName.SetToolTip("Dealer Name");


                    txtTeamName.NullText = "Team Name";
                    txtTeamName.MaskType = MaskType.RegEx;
                    txtTeamName.Mask = @"[A-Z 0-9]{1,14}";
                    txtTeamName.AllowNullInput = true;
                    txtTeamName.MaskUseAsDisplayFormat = true;
                    txtTeamName.SetToolTip("Dealer Name Details ");

                    txtIntroducerName.NullText = "Introducer Name";
                    txtIntroducerName.MaskType = MaskType.RegEx;
                    txtIntroducerName.Mask = @"[A-Z 0-9]{1,14}";
                    txtIntroducerName.AllowNullInput = true;
                    txtIntroducerName.MaskUseAsDisplayFormat = true;
                    txtIntroducerName.SetToolTip("Introducer Name Details");


                    txtCISDSTD.NullText = "STD / ISD Code";
                    txtCISDSTD.MaskType = MaskType.RegEx;
                    // Takes 1 to 4 digits as the dialling code. The telephone and fax fields below
                    // each take up to 8 digits after their optional prefix group.
                    txtCISDSTD.Mask = @"\d{1,4}";
                    txtCISDSTD.AllowNullInput = true;
                    txtCISDSTD.MaskUseAsDisplayFormat = true;
                    txtCISDSTD.SetToolTip("STD / ISD Code");

                    txtCTel1.NullText = "Contact Details";
                    txtCTel1.MaskType = MaskType.RegEx;
                    txtCTel1.Mask = @"(\+\8)?\d{1,8}";
                    txtCTel1.AllowNullInput = true;
                    txtCTel1.MaskUseAsDisplayFormat = true;
                    txtCTel1.SetToolTip("Contact Details");

                    txtCTel2.NullText = "Contact Details";
                    txtCTel2.MaskType = MaskType.RegEx;
                    txtCTel2.Mask = @"(\+\8)?\d{1,8}";
                    txtCTel2.AllowNullInput = true;
                    txtCTel2.MaskUseAsDisplayFormat = true;
                    txtCTel2.SetToolTip("Contact Details");

                    txtCTel3.NullText = "Contact Details";
                    txtCTel3.MaskType = MaskType.RegEx;
                    txtCTel3.Mask = @"(\+\8)?\d{1,8}";
                    txtCTel3.AllowNullInput = true;
                    txtCTel3.MaskUseAsDisplayFormat = true;
                    txtCTel3.SetToolTip("Contact Details");


                    txtCFax.NullText = "Fax Details";
                    txtCFax.MaskType = MaskType.RegEx;
                    txtCFax.Mask = @"(\+\8)?\d{1,8}";
                    txtCFax.AllowNullInput = true;
                    txtCFax.MaskUseAsDisplayFormat = true;
                    txtCFax.SetToolTip("Fax Details");

                    txtCMobile.NullText = "Mobile Details";
                    txtCMobile.MaskType = MaskType.RegEx;
                    // The mobile and pager masks allow up to 10 digits, two more than the
                    // telephone masks above.
                    txtCMobile.Mask = @"(\+\10)?\d{1,10}";
                    txtCMobile.AllowNullInput = true;
                    txtCMobile.MaskUseAsDisplayFormat = true;
                    txtCMobile.SetToolTip("Mobile Details");

                    txtCPagerNo.NullText = "Pager Detail";
                    txtCPagerNo.MaskType = MaskType.RegEx;
                    txtCPagerNo.Mask = @"(\+\10)?\d{1,10}";
                    txtCPagerNo.AllowNullInput = true;
                    txtCPagerNo.MaskUseAsDisplayFormat = true;
                    txtCPagerNo.SetToolTip("Pager Details");

                    txtCEmail.NullText = "E-Mail Details of Client";
                    txtCEmail.MaskType = MaskType.RegEx;
                    txtCEmail.Mask = @"[a-z0-9._-]+@[a-z0-9.-]+\.[a-z]{2,4}";
                    txtCEmail.AllowNullInput = true;
                    txtCEmail.MaskUseAsDisplayFormat = true;
                    txtCEmail.SetToolTip("E-Mail Details of Client");


                    txtCPanNo.NullText = "PAN Details";
                    txtCPanNo.MaskType = MaskType.RegEx;
                    // Outside its optional prefix group, this mask needs five uppercase letters,
                    // four digits and one uppercase letter, 10 characters in all. "ABCDE1234F"
                    // fits the pattern. It is the same pattern as txtPan.
                    txtCPanNo.Mask = @"((\+\10)?[A-Z]{5,5})(\d{4})([A-Z]{1,1})";
                    txtCPanNo.AllowNullInput = true;
                    txtCPanNo.MaskUseAsDisplayFormat = true;
                    txtCPanNo.SetToolTip("PAN Details");

                    txtSEBI.NullText = "SEBI Registration No.";
                    txtSEBI.MaskType = MaskType.RegEx;
                    txtSEBI.Mask = @"[A-Z0-9]{1,14}";
                    txtSEBI.AllowNullInput = true;
                    txtSEBI.MaskUseAsDisplayFormat = true;
                    txtSEBI.SetToolTip("SEBI Registration No.");


                    txtRefBy.NullText = "Referred By";
                    txtRefBy.MaskType = MaskType.RegEx;
                    txtRefBy.Mask = @"[A-Z 0-9]{1,30}";
                    txtRefBy.AllowNullInput = true;
                    txtRefBy.MaskUseAsDisplayFormat = true;
                    txtRefBy.SetToolTip("Referred By");

                    txtFTPDir.NullText = "FTP Details";
                    txtFTPDir.MaskType = MaskType.RegEx;
                    txtFTPDir.Mask = @"[A-Z0-9]{1,14}";
                    txtFTPDir.AllowNullInput = true;
                    txtFTPDir.MaskUseAsDisplayFormat = true;
                    // FTP input is limited to 1 to 14 uppercase letters or digits, so characters
                    // such as "/" or "." cannot be typed here.
                    txtFTPDir.SetToolTip("FTP Details");
                }
                else
                {
                    // A single space is used as the hint, so empty fields show blank instead of
                    // insert-mode prompts. The check boxes get this hint too but get no mask
                    // changes below.
                    txtNameOfIndividualClient.NullText = " ";
                    txtNonClndClient.NullText = " ";
                    dtpDateOfAgreement.NullText = " ";
                    dtpBirthDate.NullText = " ";
                    txtAdd1.NullText = " ";
                    txtAdd2.NullText = " ";
                    txtAdd3.NullText = " ";
                    txtPin.NullText = " ";
                    txtPan.NullText = " ";
                    txtCPanNo.NullText = " ";
                    txtTele.NullText = " ";
                    txtFax.NullText = " ";
                    txtMob.NullText = " ";
                    txtEmailID.NullText = " ";
                    txtDesignation.NullText = " ";
                    txtShort.NullText = " ";
                    txtOmgeoAcronym.NullText = " ";
                    txtCreditInt.NullText = " ";
                    chkOmegoCLient.NullText = " ";
                    chkInterExch.NullText = " ";
                    chkArbitrage.NullText = " ";
                    chkMarginalClient.NullText = " ";
                    txtDealerCode.NullText = " ";
                    txtDealarName.NullText = " ";
                    txtTeamCode.NullText = " ";
                    txtTeamName.NullText = " ";
                    txtIntroducerCode.NullText = " ";
                    txtIntroducerName.NullText = " ";
                    chkCActive.NullText = " ";
                    txtCISDSTD.NullText = " ";
                    txtCTel1.NullText = " ";
                    txtCTel2.NullText = " ";
                    txtCTel3.NullText = " ";
                    txtCFax.NullText = " ";
                    txtCMobile.NullText = " ";
                    txtCPagerNo.NullText = " ";
                    txtCEmail.NullText = " ";
                    txtSEBI.NullText = " ";
                    txtRefBy.NullText = " ";
                    txtFTPDir.NullText = " ";
                    cboCountry.NullText = " ";
                    cboState.NullText = " ";
                    cboCity.NullText = " ";

                    // Turning placeholders off stops empty mask positions from showing when a
                    // value is shorter than the mask.
                    txtNameOfIndividualClient.MaskShowPlaceHolders = false;
                    txtNonClndClient.MaskShowPlaceHolders = false;
                    dtpDateOfAgreement.MaskShowPlaceHolders = false;
                    dtpBirthDate.MaskShowPlaceHolders = false;
                    txtAdd1.MaskShowPlaceHolders = false;
                    txtAdd2.MaskShowPlaceHolders = false;
                    txtAdd3.MaskShowPlaceHolders = false;
                    txtPin.MaskShowPlaceHolders = false;
                    txtPan.MaskShowPlaceHolders = false;
                    txtCPanNo.MaskShowPlaceHolders = false;
                    txtTele.MaskShowPlaceHolders = false;
                    txtFax.MaskShowPlaceHolders = false;
                    txtMob.MaskShowPlaceHolders = false;
                    txtEmailID.MaskShowPlaceHolders = false;
                    txtDesignation.MaskShowPlaceHolders = false;
                    txtShort.MaskShowPlaceHolders = false;
                    txtOmgeoAcronym.MaskShowPlaceHolders = false;
                    txtCreditInt.MaskShowPlaceHolders = false;
                    txtDealerCode.MaskShowPlaceHolders = false;
                    txtTeamCode.MaskShowPlaceHolders = false;
                    txtIntroducerCode.MaskShowPlaceHolders = false;
                    txtCISDSTD.MaskShowPlaceHolders = false;
                    txtCTel1.MaskShowPlaceHolders = false;
                    txtCTel2.MaskShowPlaceHolders = false;
                    txtCTel3.MaskShowPlaceHolders = false;
                    txtCFax.MaskShowPlaceHolders = false;
                    txtCMobile.MaskShowPlaceHolders = false;
                    txtCPagerNo.MaskShowPlaceHolders = false;
                    txtCEmail.MaskShowPlaceHolders = false;
                    txtSEBI.MaskShowPlaceHolders = false;
                    txtRefBy.MaskShowPlaceHolders = false;
                    txtFTPDir.MaskShowPlaceHolders = false;
                    cboCountry.MaskShowPlaceHolders = false;
                    cboState.MaskShowPlaceHolders = false;
                    cboCity.MaskShowPlaceHolders = false;

                    // With the mask type set to None, values loaded by FillDetails are shown
                    // exactly as stored, without being checked against or reformatted by a mask.
                    txtNameOfIndividualClient.MaskType = MaskType.None;
                    txtNonClndClient.MaskType = MaskType.None;
                    dtpDateOfAgreement.MaskType = MaskType.None;
                    dtpBirthDate.MaskType = MaskType.None;
                    txtAdd1.MaskType = MaskType.None;
                    txtAdd2.MaskType = MaskType.None;
                    txtAdd3.MaskType = MaskType.None;
                    txtPin.MaskType = MaskType.None;
                    txtPan.MaskType = MaskType.None;
                    txtCPanNo.MaskType = MaskType.None;
                    txtTele.MaskType = MaskType.None;
                    txtFax.MaskType = MaskType.None;
                    txtMob.MaskType = MaskType.None;
                    txtEmailID.MaskType = MaskType.None;
                    txtDesignation.MaskType = MaskType.None;
                    txtShort.MaskType = MaskType.None;
                    txtOmgeoAcronym.MaskType = MaskType.None;
                    txtCreditInt.MaskType = MaskType.None;
                    txtDealerCode.MaskType = MaskType.None;
                    txtTeamCode.MaskType = MaskType.None;
                    txtIntroducerCode.MaskType = MaskType.None;
                    txtCISDSTD.MaskType = MaskType.None;
                    txtCTel1.MaskType = MaskType.None;
                    txtCTel2.MaskType = MaskType.None;
                    txtCTel3.MaskType = MaskType.None;
                    txtCFax.MaskType = MaskType.None;
                    txtCMobile.MaskType = MaskType.None;
                    txtCPagerNo.MaskType = MaskType.None;
                    txtCEmail.MaskType = MaskType.None;
                    txtSEBI.MaskType = MaskType.None;
                    txtRefBy.MaskType = MaskType.None;
                    txtFTPDir.MaskType = MaskType.None;
                    cboCountry.MaskType = MaskType.None;
                    cboState.MaskType = MaskType.None;
                    cboCity.MaskType = MaskType.None;

                }
            }
            catch (Exception exe)
            {
                // Logged like the other methods. Assignments after the failing one are skipped, so
                // later editors keep their earlier hint and mask settings.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exe.Message, exe.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #endregion

        #region Other Functions

        /// <summary>
        /// The title is always the empty string, whatever the mode or loaded client.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }
        /// <summary>
        /// Always returns null, so no control here is named as the one to focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        /// <summary>
        /// The body is empty. The class holds only the app reference and the mode string as its own
        /// fields, so this method releases nothing.
        /// </summary>
        public void Dispose()
        {

        }
        #endregion



    }
}
