/*
 * Drives a DevExpress WPF form for a third holder's KRA details: address proofs, residence,
 * income, identity, contact numbers and in-person verification. The constructor reads the user
 * mode and client code from the shared App object. Mode "I" runs ReadOnlyFalse, which empties the
 * form through ClearText, binds Yes/No and server lookup lists to the combos, sets masks and hints
 * through NullTextADD, and unlocks most editors. A blank mode with a client code instead runs
 * FillDetails, which loads the stored record. Both server calls are asynchronous: each attaches a
 * completion handler and then starts the call, so controls change only when the reply arrives.
 * lc_Mode is the shared state that picks the branch in the constructor, ReadOnlyFalse and
 * NullTextADD.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.LayoutControl;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO.Compression;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;

namespace FenraTo.Master.ClientMaster.MainMaster.LDKra
{
    /// <summary>
    /// Interaction logic for LDKRAThirdHolderDet.xaml
    /// </summary>
    public partial class LDKRAThirdHolderDet : BaseControl, IBaseControl
    {
        /// <summary>
        /// Shared application object, cast once. The constructor reads Current_UserMode and
        /// ClientCode from it, so both must already be set when this control is created.
        /// </summary>
        App app = (App)App.Current;
        /// <summary>
        /// User mode copied from the App at construction. Only the value "I" is tested: it selects
        /// the entry branch in ReadOnlyFalse and NullTextADD, and any other value, blank included,
        /// leaves the form locked. The field is public, so a caller that changes it after
        /// construction changes what those methods do on their next call.
        /// </summary>
        public string lc_Mode = string.Empty;
        public LDKRAThirdHolderDet()
        {
            // The whole constructor sits in one try block. A failure in any step is logged and the
            // steps after it are skipped, so the caller gets a partly set up control rather than
            // an exception.
            try
            {
                // Set on the BaseControl property before the XAML is loaded.
                AllowMultipleInstance = false;
                // Builds the XAML-declared editors. Every later step touches those controls, so
                // this call must come first.
                this.InitializeComponent();

                lc_Mode = app.Current_UserMode;
                // Mode "I" prepares the form for fresh entry. The form is cleared and the lookups
                // are bound; no stored record is loaded.
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }
                // A blank mode together with a non-blank client code loads the stored record for
                // viewing. The two conditions cannot both hold, because "I" is not blank, so at
                // most one of ReadOnlyFalse and FillDetails runs here. With mode "I" and a client
                // code present, nothing is loaded.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    // Only sends the request; the stored values appear later, once the server
                    // replies.
                    FillDetails(app.ClientCode);
                }
            }
            catch (Exception ex)
            {
                // Logs the message, the stack trace and the name of the failing method. The
                // exception is not rethrown, so the form still opens.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests the third holder record for the given client code and copies the first returned
        /// row into the editors. The method returns as soon as the request is sent; the controls
        /// change later, inside the completion handler.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                // A proxy is created for this request. Its completion handler is attached before
                // the async call is started at the end of the method, so the reply cannot arrive
                // with no handler listening.
                MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                // Runs when the service reply arrives, after FillDetails has already returned. The
                // try/catch around the subscription therefore does not cover exceptions thrown
                // inside this handler, such as a failed date parse.
                proxy.getThirdHolderCompleted += (src, e) =>
                {
                    // Starts as an empty list but is replaced by Execute's out value, which may be
                    // null; the check below guards against both null and empty.
                    List<SecondHolder> lst_SecondHolder = new List<SecondHolder>();
                    // Both calls must return true: ErrorHandle on the call's error, then Execute
                    // turning the result into the list. If either returns false, the form is left
                    // exactly as it was.
                    if (DeCompressor.ErrorHandle(e.Error, "", null) &&
                        DeCompressor.Execute(e.Result, out lst_SecondHolder, false))
                        if (lst_SecondHolder != null && lst_SecondHolder.Count > 0)
                        {
                            // Only the first row is used; any further rows in the reply are
                            // ignored. FirstOrDefault cannot return null here, because the count
                            // check guarantees at least one row.
                            var lst = lst_SecondHolder;
                            // Combo values are written through Text, so the stored text is shown
                            // as is. On the constructor path with a blank mode, ReadOnlyFalse has
                            // not run, and this file has bound no lookup list to these combos.
                            cbotCorrAddProofID.Text = lst.FirstOrDefault().ccorraddproof;
                            ctxttCorrRefID.Text = lst.FirstOrDefault().ccorrRefid;
                            // Dates arrive as strings. An empty string skips the parse and leaves
                            // the date editor unchanged. A null value passes this test and reaches
                            // ParseExact, which throws on null.
                            if (lst.FirstOrDefault().ccorraddproofdt != "")
                            {
                                // The text must match dd/MM/yyyy exactly: two-digit day and month,
                                // then a four-digit year, separated by slashes. A one-digit day or
                                // a dash separator makes ParseExact throw. The fixed en-GB culture
                                // keeps parsing independent of the machine's regional settings.
                                dttCorrProofDt.EditValue = DateTime.ParseExact(lst.FirstOrDefault().ccorraddproofdt, "dd/MM/yyyy", new CultureInfo("en-GB"));
                            }
                            cbotCorrCountry.Text = lst.FirstOrDefault().ccorrcountry;
                            cbotCorrState.Text = lst.FirstOrDefault().ccorrstate;
                            txttCorrOthState.Text = lst.FirstOrDefault().ccorrothstate;
                            cbotPerAddProofId.Text = lst.FirstOrDefault().cperaddproof;
                            // Permanent proof date follows the same rule: an empty string is
                            // skipped, and any other value must be exact dd/MM/yyyy text.
                            if (lst.FirstOrDefault().cperaddproofdt != "")
                            {
                                // Parsed with the same pattern and culture as the correspondence
                                // proof date, matching the dd/MM/yyyy mask that NullTextADD puts
                                // on these editors.
                                dtpterProofDt.EditValue = DateTime.ParseExact(lst.FirstOrDefault().cperaddproofdt, "dd/MM/yyyy", new CultureInfo("en-GB"));
                            }
                            txttPerRefId.Text = lst.FirstOrDefault().cperRefid;
                            cbotPerCountry.Text = lst.FirstOrDefault().cpercountry;
                            cbotPerState.Text = lst.FirstOrDefault().cperstate;
                            txttPerOthState.Text = lst.FirstOrDefault().cperothstate;
                            cbotResiStatus.Text = lst.FirstOrDefault().cresistatus;
                            cbotResiProof.Text = lst.FirstOrDefault().cnriresistate;
                            cbotAnnualIncome.Text = lst.FirstOrDefault().cannualincome;
                            cbotMaritalStatus.Text = lst.FirstOrDefault().cmaritalstatus;
                            txttNetworth.Text = lst.FirstOrDefault().cnetworth;
                            // Net worth date follows the same empty-string rule before parsing.
                            if (lst.FirstOrDefault().cnetworthdt != "")
                            {
                                // A malformed net worth date throws here. Every field assigned
                                // before this line keeps its new value; those after it stay
                                // unchanged.
                                dttNetworthDt.EditValue = DateTime.ParseExact(lst.FirstOrDefault().cnetworthdt, "dd/MM/yyyy", new CultureInfo("en-GB"));
                            }
                            cbotPoliticalStatus.Text = lst.FirstOrDefault().cpoliticalconn;
                            cbotDocumentSubmitted.Text = lst.FirstOrDefault().cdocsubmitted;
                            cbotGender.Text = lst.FirstOrDefault().cgender;
                            txttRegNo.Text = lst.FirstOrDefault().cregno;
                            txttFatherName.Text = lst.FirstOrDefault().cfathername;
                            cbotOccupation.Text = lst.FirstOrDefault().coccupation;
                            txttOccuOther.Text = lst.FirstOrDefault().coccupationdet;
                            cbotPanCopyAttch.Text = lst.FirstOrDefault().cpanenclose;
                            cbotIDProof.Text = lst.FirstOrDefault().cidproof;
                            cbotPanExempted.Text = lst.FirstOrDefault().cispanexempt;
                            cbotPanExemptCategory.Text = lst.FirstOrDefault().cexemptcat;
                            cbotNationality.Text = lst.FirstOrDefault().cnationality;
                            cbotOtherNationality.Text = lst.FirstOrDefault().cothers;
                            txttUIDNo.Text = lst.FirstOrDefault().cadharno;
                            // The numeric contact fields are turned into text with
                            // Convert.ToString before they are placed in the text boxes.
                            txttSTD.Text = Convert.ToString(lst.FirstOrDefault().nstdno);
                            txttISD.Text = Convert.ToString(lst.FirstOrDefault().nisdno);
                            txttResi.Text = Convert.ToString(lst.FirstOrDefault().nresino);
                            txttOfficeNo.Text = Convert.ToString(lst.FirstOrDefault().nofficeno);
                            txttMobile.Text = Convert.ToString(lst.FirstOrDefault().nmobileno);
                            txttFax.Text = Convert.ToString(lst.FirstOrDefault().nfaxno);
                            cbotIPVDet.Text = lst.FirstOrDefault().cinperverify;
                            // In-person verification date follows the same empty-string rule and
                            // dd/MM/yyyy format.
                            if (lst.FirstOrDefault().cipvdt != "")
                            {
                                // This is the last date parsed. If it throws, the three
                                // verification text fields below are not filled.
                                dttIpvDate.EditValue = DateTime.ParseExact(lst.FirstOrDefault().cipvdt, "dd/MM/yyyy", new CultureInfo("en-GB"));
                            }
                            txttIPVNameofPerson.Text = lst.FirstOrDefault().cnameofper;
                            txttIPVDesignation.Text = lst.FirstOrDefault().cnameofdesig;
                            txttIPVOrgName.Text = lst.FirstOrDefault().cnameoforg;
                        }
                };
                // Sends the request; the handler above fills the form when the reply arrives.
                proxy.getThirdHolderAsync(tcClientCode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets how editable the form is, based on lc_Mode. In mode "I" it empties the editors,
        /// binds the Yes/No and lookup lists, and clears lc_Flag, so most editors become editable.
        /// In any other mode it leaves the lists alone and makes every editor read-only.
        /// NullTextADD is called in both cases to apply the mode's hints and masks.
        /// </summary>
        public void ReadOnlyFalse()
        {
            try
            {
                // True means read-only. Only mode "I" switches it to false.
                Boolean lc_Flag = true;
                if (lc_Mode == "I")
                {
                    // Clearing first removes item sources and text from an earlier record, so the
                    // lists bound below are not mixed with old values.
                    ClearText();
                    lc_Flag = false;
                    // One list serves three combos: Str1 is the stored code and Str2 the shown
                    // text. A change to its items would show in all three.
                    List<tblld> lst_Str1 = new List<tblld>();
                    lst_Str1.Add(new tblld { Str1 = "Y", Str2 = "Yes" });
                    lst_Str1.Add(new tblld { Str1 = "N", Str2 = "No" });
                    cbotPanCopyAttch.DisplayMember = "Str2";
                    cbotPanCopyAttch.ValueMember = "Str1";
                    cbotPanCopyAttch.ItemsSource = lst_Str1;
                    // Index 0 selects the first item, "Yes", as the default.
                    cbotPanCopyAttch.SelectedIndex = 0;
                    cbotPanExempted.DisplayMember = "Str2";
                    cbotPanExempted.ValueMember = "Str1";
                    cbotPanExempted.ItemsSource = lst_Str1;
                    cbotPanExempted.SelectedIndex = 0;
                    cbotIPVDet.DisplayMember = "Str2";
                    cbotIPVDet.ValueMember = "Str1";
                    cbotIPVDet.ItemsSource = lst_Str1;
                    // The combo ends on index 0, the "Yes" item. Setting -1 first clears any
                    // earlier selection before the final one is set.
                    cbotIPVDet.SelectedIndex = -1;
                    cbotIPVDet.SelectedIndex = 0;
                    // Lookup lists come from the server asynchronously. Until the reply arrives,
                    // the lookup combos have no items, because ClearText removed them.
                    MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                    proxy.getKRALookupCompleted += (src, e) =>
                    {
                        List<ListContainer> list = null;
                        if (DeCompressor.ErrorHandle(e.Error, "", null) &&
                            DeCompressor.Execute(e.Result, out list, false))
                        {
                            // Each ListItem is decoded again into tblld rows and bound with Str1
                            // as the value and Str2 as the display text. Index 0 then selects the
                            // first row as the default.
                            cbotIDProof.ItemsSource = DeCompressor.Execute<List<tblld>>(list[6].ListItem, "");
                            cbotIDProof.ValueMember = "Str1";
                            cbotIDProof.DisplayMember = "Str2";
                            cbotIDProof.SelectedIndex = 0;
                            cbotPanExemptCategory.ItemsSource = DeCompressor.Execute<List<tblld>>(list[7].ListItem, "");
                            cbotPanExemptCategory.ValueMember = "Str1";
                            cbotPanExemptCategory.DisplayMember = "Str2";
                            cbotPanExemptCategory.SelectedIndex = 0;
                            // Occupation reads entry 14, out of step with the neighbouring combos,
                            // which read entries 6 to 12.
                            cbotOccupation.ItemsSource = DeCompressor.Execute<List<tblld>>(list[14].ListItem, "");
                            cbotOccupation.ValueMember = "Str1";
                            cbotOccupation.DisplayMember = "Str2";
                            cbotOccupation.SelectedIndex = 0;
                            cbotNationality.ItemsSource = DeCompressor.Execute<List<tblld>>(list[8].ListItem, "");
                            cbotNationality.ValueMember = "Str1";
                            cbotNationality.DisplayMember = "Str2";
                            cbotNationality.SelectedIndex = 0;
                            cbotAnnualIncome.ItemsSource = DeCompressor.Execute<List<tblld>>(list[9].ListItem, "");
                            cbotAnnualIncome.ValueMember = "Str1";
                            cbotAnnualIncome.DisplayMember = "Str2";
                            cbotAnnualIncome.SelectedIndex = 0;
                            cbotMaritalStatus.ItemsSource = DeCompressor.Execute<List<tblld>>(list[10].ListItem, "");
                            cbotMaritalStatus.ValueMember = "Str1";
                            cbotMaritalStatus.DisplayMember = "Str2";
                            cbotMaritalStatus.SelectedIndex = 0;
                            cbotPoliticalStatus.ItemsSource = DeCompressor.Execute<List<tblld>>(list[11].ListItem, "");
                            cbotPoliticalStatus.ValueMember = "Str1";
                            cbotPoliticalStatus.DisplayMember = "Str2";
                            cbotPoliticalStatus.SelectedIndex = 0;
                            cbotDocumentSubmitted.ItemsSource = DeCompressor.Execute<List<tblld>>(list[12].ListItem, "");
                            cbotDocumentSubmitted.ValueMember = "Str1";
                            cbotDocumentSubmitted.DisplayMember = "Str2";
                            cbotDocumentSubmitted.SelectedIndex = 0;
                            // Entry 2 feeds both the correspondence and the permanent address
                            // proof combos, each through its own Execute call on the same data.
                            cbotCorrAddProofID.ItemsSource = DeCompressor.Execute<List<tblld>>(list[2].ListItem, "");
                            cbotCorrAddProofID.ValueMember = "Str1";
                            cbotCorrAddProofID.DisplayMember = "Str2";
                            cbotCorrAddProofID.SelectedIndex = 0;
                            cbotPerAddProofId.ItemsSource = DeCompressor.Execute<List<tblld>>(list[2].ListItem, "");
                            cbotPerAddProofId.ValueMember = "Str1";
                            cbotPerAddProofId.DisplayMember = "Str2";
                            cbotPerAddProofId.SelectedIndex = 0;
                            // Both country combos read entry 3 and start with no selection (index
                            // -1), unlike most combos here, which default to their first item.
                            cbotCorrCountry.ItemsSource = DeCompressor.Execute<List<tblld>>(list[3].ListItem, "");
                            cbotCorrCountry.ValueMember = "Str1";
                            cbotCorrCountry.DisplayMember = "Str2";
                            cbotCorrCountry.SelectedIndex = -1;
                            cbotPerCountry.ItemsSource = DeCompressor.Execute<List<tblld>>(list[3].ListItem, "");
                            cbotPerCountry.ValueMember = "Str1";
                            cbotPerCountry.DisplayMember = "Str2";
                            cbotPerCountry.SelectedIndex = -1;
                            // Other nationality reuses entry 8, the same source as nationality,
                            // but starts with no selection.
                            cbotOtherNationality.ItemsSource = DeCompressor.Execute<List<tblld>>(list[8].ListItem, "");
                            cbotOtherNationality.ValueMember = "Str1";
                            cbotOtherNationality.DisplayMember = "Str2";
                            cbotOtherNationality.SelectedIndex = -1;
                            // Residence status and residence proof read entries 4 and 5 and
                            // default to their first item.
                            cbotResiStatus.ItemsSource = DeCompressor.Execute<List<tblld>>(list[4].ListItem, "");
                            cbotResiStatus.ValueMember = "Str1";
                            cbotResiStatus.DisplayMember = "Str2";
                            cbotResiStatus.SelectedIndex = 0;
                            cbotResiProof.ItemsSource = DeCompressor.Execute<List<tblld>>(list[5].ListItem, "");
                            cbotResiProof.ValueMember = "Str1";
                            cbotResiProof.DisplayMember = "Str2";
                            cbotResiProof.SelectedIndex = 0;
                        }
                    };
                    // Starts the lookup request. Execution continues at once to NullTextADD and
                    // the read-only settings below, which do not wait for the reply.
                    proxy.getKRALookupAsync();
                }
                // Runs in every mode, not only "I", so the hints and masks always match the
                // current lc_Mode.
                NullTextADD();
                cbotCorrAddProofID.IsReadOnly = lc_Flag;
                cbotCorrCountry.IsReadOnly = lc_Flag;
                // Both state combos stay read-only whatever the mode.
                cbotCorrState.IsReadOnly = true;
                cbotPerAddProofId.IsReadOnly = lc_Flag;
                cbotPerCountry.IsReadOnly = lc_Flag;
                cbotPerState.IsReadOnly = true;
                cbotResiStatus.IsReadOnly = lc_Flag;
                cbotResiProof.IsReadOnly = lc_Flag;
                // Every editor assigned lc_Flag is editable only in mode "I" and read-only
                // otherwise.
                cbotIPVDet.IsReadOnly = lc_Flag;
                cbotPanCopyAttch.IsReadOnly = lc_Flag;
                cbotIDProof.IsReadOnly = lc_Flag;
                cbotPanExempted.IsReadOnly = lc_Flag;
                cbotPanExemptCategory.IsReadOnly = lc_Flag;
                cbotNationality.IsReadOnly = lc_Flag;
                cbotOtherNationality.IsReadOnly = lc_Flag;
                cbotAnnualIncome.IsReadOnly = lc_Flag;
                cbotMaritalStatus.IsReadOnly = lc_Flag;
                cbotPoliticalStatus.IsReadOnly = lc_Flag;
                cbotDocumentSubmitted.IsReadOnly = lc_Flag;
                cbotGender.IsReadOnly = lc_Flag;
                cbotOccupation.IsReadOnly = lc_Flag;
                dttNetworthDt.IsReadOnly = lc_Flag;
                dttIpvDate.IsReadOnly = lc_Flag;
                dttCorrProofDt.IsReadOnly = lc_Flag;
                dtpterProofDt.IsReadOnly = lc_Flag;
                ctxttCorrRefID.IsReadOnly = lc_Flag;
                txttPerRefId.IsReadOnly = lc_Flag;
                txttISD.IsReadOnly = lc_Flag;
                txttSTD.IsReadOnly = lc_Flag;
                txttUIDNo.IsReadOnly = lc_Flag;
                txttResi.IsReadOnly = lc_Flag;
                txttOfficeNo.IsReadOnly = lc_Flag;
                txttMobile.IsReadOnly = lc_Flag;
                txttFax.IsReadOnly = lc_Flag;
                txttRegNo.IsReadOnly = lc_Flag;
                txttFatherName.IsReadOnly = lc_Flag;
                txttOccuOther.IsReadOnly = lc_Flag;
                txttNetworth.IsReadOnly = lc_Flag;
                // The two other-state boxes and the three in-person verification text boxes stay
                // read-only even in mode "I", although NullTextADD still gives them masks and
                // hints.
                txttCorrOthState.IsReadOnly = true;
                txttPerOthState.IsReadOnly = true;
                txttIPVNameofPerson.IsReadOnly = true;
                txttIPVDesignation.IsReadOnly = true;
                txttIPVOrgName.IsReadOnly = true;
                // Place of birth follows the flag, so it is editable in mode "I". It is cleared by
                // ClearText, but FillDetails never fills it.
                txttKRABirthPlace.IsReadOnly = lc_Flag;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Empties the form: unbinds the item lists of the combos and sets every text and date
        /// editor to an empty string. Read-only state, masks and hints are left unchanged.
        /// ReadOnlyFalse calls it before it binds fresh lists.
        /// </summary>
        public void ClearText()
        {
            try
            {
                // Setting ItemsSource to null removes the lookup lists, so no combo can keep an
                // item from a previous bind.
                cbotCorrAddProofID.ItemsSource = null;
                cbotCorrCountry.ItemsSource = null;
                cbotCorrState.ItemsSource = null;
                cbotPerAddProofId.ItemsSource = null;
                cbotPerCountry.ItemsSource = null;
                cbotPerState.ItemsSource = null;
                cbotResiStatus.ItemsSource = null;
                cbotResiProof.ItemsSource = null;
                cbotIPVDet.ItemsSource = null;
                cbotPanCopyAttch.ItemsSource = null;
                cbotIDProof.ItemsSource = null;
                cbotPanExempted.ItemsSource = null;
                cbotPanExemptCategory.ItemsSource = null;
                cbotNationality.ItemsSource = null;
                cbotOtherNationality.ItemsSource = null;
                cbotAnnualIncome.ItemsSource = null;
                cbotMaritalStatus.ItemsSource = null;
                cbotPoliticalStatus.ItemsSource = null;
                cbotDocumentSubmitted.ItemsSource = null;
                cbotGender.ItemsSource = null;
                cbotOccupation.ItemsSource = null;
                // Text boxes are emptied with an empty string rather than null.
                ctxttCorrRefID.Text = "";
                txttPerRefId.Text = "";
                txttISD.Text = "";
                txttSTD.Text = "";
                txttUIDNo.Text = "";
                txttResi.Text = "";
                txttOfficeNo.Text = "";
                txttMobile.Text = "";
                txttFax.Text = "";
                txttRegNo.Text = "";
                txttFatherName.Text = "";
                txttOccuOther.Text = "";
                txttNetworth.Text = "";
                txttCorrOthState.Text = "";
                txttPerOthState.Text = "";
                txttIPVNameofPerson.Text = "";
                txttIPVDesignation.Text = "";
                txttIPVOrgName.Text = "";
                txttKRABirthPlace.Text = "";
                // Date editors are also cleared through Text, which empties the shown date.
                dttCorrProofDt.Text = "";
                dttIpvDate.Text = "";
                dttNetworthDt.Text = "";
                dtpterProofDt.Text = "";
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets tooltips, hints and input masks according to lc_Mode. In mode "I", editors get a
        /// tooltip and a hand cursor, and the text and date editors also get a mask and a hint
        /// shown while they are empty. In any other mode all hints are emptied, mask placeholders
        /// are hidden and masks are removed, so stored values display as plain text.
        /// </summary>
        public void NullTextADD()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    cbotCorrAddProofID.SetToolTip(" Third  Holder Correspondence Address Proof ID");
                    // Combos get only a tooltip and a hand cursor; their input is limited by their
                    // item lists rather than by a mask.
                    cbotCorrAddProofID.Cursor = Cursors.Hand;
                    cbotCorrCountry.SetToolTip(" Third  Holder Correspondence Country ");
                    cbotCorrCountry.Cursor = Cursors.Hand;
                    cbotCorrState.SetToolTip(" Third  Holder Correspondence ");
                    cbotCorrState.Cursor = Cursors.Hand;
                    cbotPerAddProofId.SetToolTip(" Third  Holder Permanent Proof ID");
                    cbotPerAddProofId.Cursor = Cursors.Hand;
                    cbotPerCountry.SetToolTip(" Third  Holder Permanent Country");
                    cbotPerCountry.Cursor = Cursors.Hand;
                    cbotPerState.SetToolTip(" Third  Holder Permanent State");
                    cbotPerState.Cursor = Cursors.Hand;
                    cbotResiStatus.SetToolTip(" Third  Holder Residence Status");
                    cbotResiStatus.Cursor = Cursors.Hand;
                    cbotResiProof.SetToolTip(" Third  Holder Residence Proof");
                    cbotResiProof.Cursor = Cursors.Hand;
                    cbotIPVDet.SetToolTip(" Third  Holder  In Person Verification");
                    cbotIPVDet.Cursor = Cursors.Hand;
                    cbotPanCopyAttch.SetToolTip(" Third  Holder  PAN Copy Attach");
                    cbotPanCopyAttch.Cursor = Cursors.Hand;
                    cbotIDProof.SetToolTip(" Third  Holder ID Proof");
                    cbotIDProof.Cursor = Cursors.Hand;
                    cbotPanExempted.SetToolTip(" Third  Holder  PAN Exempted ");
                    cbotPanExempted.Cursor = Cursors.Hand;
                    cbotPanExemptCategory.SetToolTip(" Third  Holder  PAN Exempted Category");
                    cbotPanExemptCategory.Cursor = Cursors.Hand;
                    cbotNationality.SetToolTip(" Third  Holder Nationality");
                    cbotNationality.Cursor = Cursors.Hand;
                    cbotOtherNationality.SetToolTip(" Third  Holder  Other Nationality");
                    cbotOtherNationality.Cursor = Cursors.Hand;
                    cbotAnnualIncome.SetToolTip(" Third  Holder Annual Income");
                    cbotAnnualIncome.Cursor = Cursors.Hand;
                    cbotMaritalStatus.SetToolTip(" Third  Holder Marital Status");
                    cbotMaritalStatus.Cursor = Cursors.Hand;
                    cbotPoliticalStatus.SetToolTip(" Third  Holder  Politically connected");
                    cbotPoliticalStatus.Cursor = Cursors.Hand;
                    cbotDocumentSubmitted.SetToolTip(" Third  Holder  Document submitted");
                    cbotDocumentSubmitted.Cursor = Cursors.Hand;
                    cbotGender.SetToolTip(" Third  Holder Gender");
                    cbotGender.Cursor = Cursors.Hand;
                    cbotOccupation.SetToolTip(" Third  Holder  Occupation");
                    cbotOccupation.Cursor = Cursors.Hand;
                    dttNetworthDt.Cursor = Cursors.Hand;
                    // Date editors use a dd/MM/yyyy mask, the same pattern FillDetails parses, and
                    // the caret moves on to the next part as each one is typed.
                    // MaskUseAsDisplayFormat keeps showing the value in that pattern after
                    // editing.
                    dttNetworthDt.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dttNetworthDt.Mask = "dd/MM/yyyy";
                    dttNetworthDt.MaskUseAsDisplayFormat = true;
                    dttNetworthDt.SetToolTip(" Third  Holder  Networth Date");
                    dttIpvDate.Cursor = Cursors.Hand;
                    dttIpvDate.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dttIpvDate.Mask = "dd/MM/yyyy";
                    dttIpvDate.MaskUseAsDisplayFormat = true;
                    dttIpvDate.SetToolTip(" Third  Holder In Person Verification");
                    dttCorrProofDt.Cursor = Cursors.Hand;
                    dttCorrProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dttCorrProofDt.Mask = "dd/MM/yyyy";
                    dttCorrProofDt.MaskUseAsDisplayFormat = true;
                    dttCorrProofDt.SetToolTip(" Third  Holder  Corressponence Proof Date");
                    dtpterProofDt.Cursor = Cursors.Hand;
                    dtpterProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    dtpterProofDt.Mask = "dd/MM/yyyy";
                    dtpterProofDt.MaskUseAsDisplayFormat = true;
                    dtpterProofDt.SetToolTip(" Third  Holder  Permanent Proof Date");
                    // NullText is the hint shown while the box is empty.
                    ctxttCorrRefID.NullText = "Reference ID";
                    ctxttCorrRefID.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The regular-expression mask accepts 1 to 20 characters, each an uppercase
                    // letter or a digit. Lowercase letters and spaces are refused while typing.
                    ctxttCorrRefID.Mask = @"[A-Z0-9]{1,20}";
                    // AllowNullInput lets the user clear the box completely, so an empty value is
                    // allowed even though the mask needs at least one character.
                    ctxttCorrRefID.AllowNullInput = true;
                    ctxttCorrRefID.MaskUseAsDisplayFormat = true;
                    ctxttCorrRefID.SetToolTip(" Third  Holder Correspondence Reference ID");
                    ctxttCorrRefID.Cursor = Cursors.Hand;
                    txttPerRefId.NullText = "Reference ID";
                    txttPerRefId.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txttPerRefId.Mask = @"[A-Z0-9]{1,20}";
                    txttPerRefId.AllowNullInput = true;
                    txttPerRefId.MaskUseAsDisplayFormat = true;
                    txttPerRefId.SetToolTip(" Third  Holder Permanent Reference ID");
                    txttPerRefId.Cursor = Cursors.Hand;
                    txttISD.NullText = "ISD Details";
                    txttISD.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // ISD and STD codes take 2 to 4 digits: "91" or "0022" fit the mask, while a
                    // single digit or five digits do not.
                    txttISD.Mask = @"\d{2,4}";
                    txttISD.AllowNullInput = true;
                    txttISD.MaskUseAsDisplayFormat = true;
                    txttISD.SetToolTip(" Third  Holder Permanent ISD ID");
                    txttISD.Cursor = Cursors.Hand;
                    txttSTD.NullText = "STD Details";
                    txttSTD.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txttSTD.Mask = @"\d{2,4}";
                    txttSTD.AllowNullInput = true;
                    txttSTD.MaskUseAsDisplayFormat = true;
                    txttSTD.SetToolTip(" Third  Holder Permanent STD Details");
                    txttSTD.Cursor = Cursors.Hand;
                    txttUIDNo.NullText = "UID Details";
                    txttUIDNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // UID takes exactly 12 digits; 11 or 13 digits do not fit.
                    txttUIDNo.Mask = @"\d{12}";
                    txttUIDNo.AllowNullInput = true;
                    txttUIDNo.MaskUseAsDisplayFormat = true;
                    txttUIDNo.SetToolTip(" Third  Holder Permanent UID Details");
                    txttUIDNo.Cursor = Cursors.Hand;
                    txttResi.NullText = "Residence Number";
                    txttResi.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Residence, office and fax numbers each take exactly 8 digits.
                    txttResi.Mask = @"\d{8}";
                    txttResi.AllowNullInput = true;
                    txttResi.MaskUseAsDisplayFormat = true;
                    txttResi.SetToolTip(" Third  Holder Residence No");
                    txttResi.Cursor = Cursors.Hand;
                    txttOfficeNo.NullText = "Office Number";
                    txttOfficeNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txttOfficeNo.Mask = @"\d{8}";
                    txttOfficeNo.AllowNullInput = true;
                    txttOfficeNo.MaskUseAsDisplayFormat = true;
                    txttOfficeNo.SetToolTip(" Third  Holder Office No");
                    txttOfficeNo.Cursor = Cursors.Hand;
                    txttMobile.NullText = "Mobile Number";
                    txttMobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Mobile takes exactly 10 digits, so a 9-digit or 11-digit entry does not fit.
                    txttMobile.Mask = @"\d{10}";
                    txttMobile.AllowNullInput = true;
                    txttMobile.MaskUseAsDisplayFormat = true;
                    txttMobile.SetToolTip(" Third  Holder Mobile Details");
                    txttMobile.Cursor = Cursors.Hand;
                    txttFax.NullText = "Fax Number";
                    txttFax.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txttFax.Mask = @"\d{8}";
                    txttFax.AllowNullInput = true;
                    txttFax.MaskUseAsDisplayFormat = true;
                    txttFax.SetToolTip(" Third  Holder Fax No");
                    txttFax.Cursor = Cursors.Hand;
                    txttRegNo.NullText = "Registration No.";
                    txttRegNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Registration number allows 1 to 50 uppercase letters or digits, with no
                    // spaces.
                    txttRegNo.Mask = @"[A-Z0-9]{1,50}";
                    txttRegNo.AllowNullInput = true;
                    txttRegNo.MaskUseAsDisplayFormat = true;
                    txttRegNo.SetToolTip(" Third  Holder Registration No");
                    txttRegNo.Cursor = Cursors.Hand;
                    txttFatherName.NullText = "Father's Name";
                    txttFatherName.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Father's name allows uppercase letters and spaces, up to 50; other
                    // occupation, below, allows the same characters up to 40.
                    txttFatherName.Mask = @"[A-Z ]{1,50}";
                    txttFatherName.AllowNullInput = true;
                    txttFatherName.MaskUseAsDisplayFormat = true;
                    txttFatherName.SetToolTip(" Third  Holder Father Name");
                    txttFatherName.Cursor = Cursors.Hand;
                    txttOccuOther.NullText = "Occupation Other";
                    txttOccuOther.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txttOccuOther.Mask = @"[A-Z ]{1,40}";
                    txttOccuOther.AllowNullInput = true;
                    txttOccuOther.MaskUseAsDisplayFormat = true;
                    txttOccuOther.SetToolTip(" Third  Holder Other Occupation ");
                    txttOccuOther.Cursor = Cursors.Hand;
                    txttNetworth.NullText = "Networth Details";
                    txttNetworth.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Net worth is a run of 1 to 28 digits, so no decimal point, comma or sign can
                    // be typed.
                    txttNetworth.Mask = @"\d{1,28}";
                    txttNetworth.AllowNullInput = true;
                    txttNetworth.MaskUseAsDisplayFormat = true;
                    txttNetworth.SetToolTip(" Third  Holder Networth");
                    txttNetworth.Cursor = Cursors.Hand;
                    txttCorrOthState.NullText = "Other State";
                    txttCorrOthState.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Other-state boxes allow 1 to 20 uppercase letters, with no spaces or digits.
                    // ReadOnlyFalse also keeps them locked.
                    txttCorrOthState.Mask = @"[A-Z]{1,20}";
                    txttCorrOthState.AllowNullInput = true;
                    txttCorrOthState.MaskUseAsDisplayFormat = true;
                    txttCorrOthState.SetToolTip(" Second  Holder Other State Details");
                    txttCorrOthState.Cursor = Cursors.Hand;
                    txttPerOthState.NullText = "Other State";
                    txttPerOthState.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txttPerOthState.Mask = @"[A-Z]{1,20}";
                    txttPerOthState.AllowNullInput = true;
                    txttPerOthState.MaskUseAsDisplayFormat = true;
                    txttPerOthState.SetToolTip(" Second  Holder Permanent State Details");
                    txttPerOthState.Cursor = Cursors.Hand;
                    txttIPVNameofPerson.NullText = "Name of Person";
                    txttIPVNameofPerson.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // IPV person name allows uppercase letters and spaces, up to 30.
                    txttIPVNameofPerson.Mask = @"[A-Z ]{1,30}";
                    txttIPVNameofPerson.AllowNullInput = true;
                    txttIPVNameofPerson.MaskUseAsDisplayFormat = true;
                    txttIPVNameofPerson.SetToolTip("Name of Person doing In Person Verification");
                    txttIPVNameofPerson.Cursor = Cursors.Hand;
                    txttIPVDesignation.NullText = "Designation";
                    txttIPVDesignation.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Designation allows 1 to 20 uppercase letters without spaces. Organisation
                    // name, below, allows letters, digits and spaces up to 70.
                    txttIPVDesignation.Mask = @"[A-Z]{1,20}";
                    txttIPVDesignation.AllowNullInput = true;
                    txttIPVDesignation.MaskUseAsDisplayFormat = true;
                    txttIPVDesignation.SetToolTip(" Designaton of Person doing In Person Verification");
                    txttIPVDesignation.Cursor = Cursors.Hand;
                    txttIPVOrgName.NullText = "Org. Name";
                    txttIPVOrgName.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txttIPVOrgName.Mask = @"[A-Z0-9 ]{1,70}";
                    txttIPVOrgName.AllowNullInput = true;
                    txttIPVOrgName.MaskUseAsDisplayFormat = true;
                    txttIPVOrgName.SetToolTip(" Name of the Organization where In Person Verification is done");
                    txttIPVOrgName.Cursor = Cursors.Hand;
                    txttKRABirthPlace.NullText = "Place of Birth";
                    txttKRABirthPlace.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Place of birth allows uppercase letters, spaces and digits, up to 50.
                    txttKRABirthPlace.Mask = @"[A-Z 0-9]{1,50}";
                    txttKRABirthPlace.AllowNullInput = true;
                    txttKRABirthPlace.MaskUseAsDisplayFormat = true;
                    txttKRABirthPlace.SetToolTip(" KRA 2nd Holder Place of Birth");
                    txttKRABirthPlace.Cursor = Cursors.Hand;
                }
                else
                {
                    // Every mode other than "I" comes here. Hints are blanked so that empty fields
                    // show nothing.
                    cbotCorrAddProofID.NullText = "";
                    cbotCorrCountry.NullText = "";
                    cbotCorrState.NullText = "";
                    cbotPerAddProofId.NullText = "";
                    cbotPerCountry.NullText = "";
                    cbotPerState.NullText = "";
                    cbotResiStatus.NullText = "";
                    cbotResiProof.NullText = "";
                    cbotIPVDet.NullText = "";
                    cbotPanCopyAttch.NullText = "";
                    cbotIDProof.NullText = "";
                    cbotPanExempted.NullText = "";
                    cbotPanExemptCategory.NullText = "";
                    cbotNationality.NullText = "";
                    cbotOtherNationality.NullText = "";
                    cbotAnnualIncome.NullText = "";
                    cbotMaritalStatus.NullText = "";
                    cbotPoliticalStatus.NullText = "";
                    cbotDocumentSubmitted.NullText = "";
                    cbotGender.NullText = "";
                    cbotOccupation.NullText = "";
                    dttNetworthDt.NullText = "";
                    dttIpvDate.NullText = "";
                    dttCorrProofDt.NullText = "";
                    dtpterProofDt.NullText = "";
                    ctxttCorrRefID.NullText = "";
                    txttPerRefId.NullText = "";
                    txttISD.NullText = "";
                    txttSTD.NullText = "";
                    txttUIDNo.NullText = "";
                    txttResi.NullText = "";
                    txttOfficeNo.NullText = "";
                    txttMobile.NullText = "";
                    txttFax.NullText = "";
                    txttRegNo.NullText = "";
                    txttFatherName.NullText = "";
                    txttOccuOther.NullText = "";
                    txttNetworth.NullText = "";
                    txttKRABirthPlace.NullText = "";
                    txttCorrOthState.NullText = "";
                    txttPerOthState.NullText = "";
                    txttPerOthState.NullText = "";
                    txttIPVNameofPerson.NullText = "";
                    txttIPVDesignation.NullText = "";
                    txttIPVOrgName.NullText = "";
                    // Mask placeholders are hidden so that no placeholder characters appear around
                    // stored values.
                    cbotCorrAddProofID.MaskShowPlaceHolders = false;
                    cbotCorrCountry.MaskShowPlaceHolders = false;
                    cbotCorrState.MaskShowPlaceHolders = false;
                    cbotPerAddProofId.MaskShowPlaceHolders = false;
                    cbotPerCountry.MaskShowPlaceHolders = false;
                    cbotPerState.MaskShowPlaceHolders = false;
                    cbotResiStatus.MaskShowPlaceHolders = false;
                    cbotResiProof.MaskShowPlaceHolders = false;
                    cbotIPVDet.MaskShowPlaceHolders = false;
                    cbotPanCopyAttch.MaskShowPlaceHolders = false;
                    cbotIDProof.MaskShowPlaceHolders = false;
                    cbotPanExempted.MaskShowPlaceHolders = false;
                    cbotPanExemptCategory.MaskShowPlaceHolders = false;
                    cbotNationality.MaskShowPlaceHolders = false;
                    cbotOtherNationality.MaskShowPlaceHolders = false;
                    cbotAnnualIncome.MaskShowPlaceHolders = false;
                    cbotMaritalStatus.MaskShowPlaceHolders = false;
                    cbotPoliticalStatus.MaskShowPlaceHolders = false;
                    cbotDocumentSubmitted.MaskShowPlaceHolders = false;
                    cbotGender.MaskShowPlaceHolders = false;
                    cbotOccupation.MaskShowPlaceHolders = false;
                    dttNetworthDt.MaskShowPlaceHolders = false;
                    dttIpvDate.MaskShowPlaceHolders = false;
                    dttCorrProofDt.MaskShowPlaceHolders = false;
                    dtpterProofDt.MaskShowPlaceHolders = false;
                    ctxttCorrRefID.MaskShowPlaceHolders = false;
                    txttPerRefId.MaskShowPlaceHolders = false;
                    txttISD.MaskShowPlaceHolders = false;
                    txttSTD.MaskShowPlaceHolders = false;
                    txttUIDNo.MaskShowPlaceHolders = false;
                    txttResi.MaskShowPlaceHolders = false;
                    txttOfficeNo.MaskShowPlaceHolders = false;
                    txttMobile.MaskShowPlaceHolders = false;
                    txttFax.MaskShowPlaceHolders = false;
                    txttRegNo.MaskShowPlaceHolders = false;
                    txttFatherName.MaskShowPlaceHolders = false;
                    txttOccuOther.MaskShowPlaceHolders = false;
                    txttNetworth.MaskShowPlaceHolders = false;
                    txttCorrOthState.MaskShowPlaceHolders = false;
                    txttPerOthState.MaskShowPlaceHolders = false;
                    txttPerOthState.MaskShowPlaceHolders = false;
                    txttIPVNameofPerson.MaskShowPlaceHolders = false;
                    txttIPVDesignation.MaskShowPlaceHolders = false;
                    txttIPVOrgName.MaskShowPlaceHolders = false;
                    txttKRABirthPlace.MaskShowPlaceHolders = false;
                    // Removing the masks lets editors show loaded text exactly as stored, even
                    // values that would not fit the entry masks.
                    cbotCorrAddProofID.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotCorrCountry.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotCorrState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotPerAddProofId.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotPerCountry.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotPerState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotResiStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotResiProof.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotIPVDet.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotPanCopyAttch.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotIDProof.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotPanExempted.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotPanExemptCategory.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotNationality.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotOtherNationality.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotAnnualIncome.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotMaritalStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotPoliticalStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotDocumentSubmitted.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotGender.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbotOccupation.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dttNetworthDt.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dttIpvDate.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dttCorrProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpterProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    ctxttCorrRefID.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttPerRefId.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttISD.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttSTD.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttUIDNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttResi.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttOfficeNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttMobile.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttFax.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttRegNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttFatherName.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttOccuOther.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttNetworth.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttCorrOthState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttPerOthState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttIPVNameofPerson.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttIPVDesignation.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttIPVOrgName.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txttKRABirthPlace.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                }
            }
            catch (Exception ex)
            {
                // Logged and swallowed like the other methods, so ReadOnlyFalse goes on to its
                // read-only settings even if this fails.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns an empty title; this control supplies no title text.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        /// <summary>
        /// Returns null, so no control is named to take focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }
        /// <summary>
        /// Has no body, so disposing this control releases nothing it holds.
        /// </summary>
        public void Dispose()
        {
        }
    }
}
