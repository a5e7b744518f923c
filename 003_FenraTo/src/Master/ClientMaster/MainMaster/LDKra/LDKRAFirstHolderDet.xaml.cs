/*
 * Drives a first-holder detail form in one of two ways, chosen by the application's user mode when
 * the form is constructed. In mode "I" the constructor calls ReadOnlyFalse, which clears the
 * editors with ClearText, attaches a yes/no list, asks the master service for lookup lists, calls
 * NullTextADD for placeholders and input masks, and unlocks most editors. When the mode is blank
 * and the application holds a client code, FillDetails instead requests that client's first-holder
 * record and copies its first entry into the editors, leaving read-only flags and masks alone.
 * Both service calls are asynchronous, so their results are applied in completion handlers after
 * the starting method has returned. Exceptions raised in each method's own body are written to the
 * error log and are not rethrown.
 */
using System;
using System.Windows.Controls;
using AppControls;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Input;
using System.Reflection;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using Model;
using DevExpress.Xpf.Core;

namespace FenraTo.Master.ClientMaster.MainMaster.LDKra
{
    public partial class LDKRAFirstHolderDet : BaseControl, IBaseControl
    {
        /// <summary>
        /// Shared application object, cast to App so the constructor can read the user mode and
        /// client code; the cast throws if the running application is not an App.
        /// </summary>
        App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Copied once from app.Current_UserMode in the constructor. ReadOnlyFalse and NullTextADD
        /// re-read this field rather than the application, so a caller that changes it before
        /// calling them changes which branch they take.
        /// </summary>
        public string lc_Mode = string.Empty;

         /// <summary>
         /// Picks the form's path from the mode: "I" prepares empty entry, a blank mode with a
         /// client code loads a saved record, and any other combination requests no data and leaves
         /// the editors as InitializeComponent built them.
         /// </summary>
         public LDKRAFirstHolderDet()
        {
            try
            {
                AllowMultipleInstance = false;
                // Must run before any method below, since ReadOnlyFalse and FillDetails both write
                // to the named editors that this call creates.
                InitializeComponent();
                // Taken here, after the components exist, so the branch below can act on them
                // straight away.
                lc_Mode = app.Current_UserMode;
                // Entry mode: editors are cleared, filled with lookup choices and made editable.
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }
                // This branch cannot overlap the one above, because "I" is not whitespace. For
                // example, a blank mode with client code "C001" calls FillDetails("C001"), while
                // mode "I" with the same code loads nothing and shows an empty entry form instead.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);

                }
            }
            catch (System.Exception ex)
            {
                // Logs message, stack trace and the name of the running method; inside a
                // constructor GetCurrentMethod().Name gives ".ctor".
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

         /// <summary>
         /// Starts a request for the first-holder record of tcClientCode and returns at once; the
         /// editors are filled later, when the completion handler runs. Only the first entry of the
         /// reply is used, and read-only flags and masks are not touched.
         /// </summary>
         public void FillDetails(string tcClientCode)
         {
             try
             {
                 // A fresh client per call, so the handler below is attached only to this request
                 // and handlers do not accumulate across repeated calls.
                 MasterServiceClient lcServiceClient = ServiceFactory.CreateMasterClient();
                 // Subscribed before the Async call is started, so the completion event is already
                 // handled when the reply comes back.
                 lcServiceClient.getFirstHolderCompleted += (src, e) =>
                 {
                     // Only a starting value; Execute replaces it through its out argument.
                     var firstholder = new List<FirstHolder>();
                     // ErrorHandle is checked first and Execute runs only if it returns true; if
                     // either returns false, every editor keeps its current value.
                     if (DeCompressor.ErrorHandle(e.Error)
                           && DeCompressor.Execute(e.Result, out firstholder))
                     {
                         // A null or empty result leaves the form unchanged, and with two or more
                         // entries only the first is shown.
                         if (firstholder != null)
                         {
                             var firstholders = firstholder;
                             if (firstholders.Count > 0)
                             {
                                 // Each FirstOrDefault call below returns the same element at
                                 // index 0, and the Count check above means that element comes
                                 // from the list rather than the default.
                                 txtpPOSCode.Text = firstholders.FirstOrDefault().cpostcode;
                                 // Combo editors receive the stored text directly; this method
                                 // does not load their item lists.
                                 cbopEntityCode.Text = firstholders.FirstOrDefault().centitycode;
                                 txtpAppNo.Text = firstholders.FirstOrDefault().cappno;
                                 // Dates are parsed only when the stored string is not empty; an
                                 // empty string leaves the date editor holding whatever value it
                                 // had before.
                                 if (firstholders.FirstOrDefault().cappnodt != "")
                                 {
                                     // ParseExact with "dd/MM/yyyy" reads the first pair of digits
                                     // as the day and the second as the month, and the fixed en-GB
                                     // culture keeps the result independent of the user's regional
                                     // settings. The same format is used as the date mask in
                                     // NullTextADD.
                                     dtpAppDate.EditValue = DateTime.ParseExact(firstholders.FirstOrDefault().cappnodt , "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                 }
                                 cbopPanCopyAttch.Text = firstholders.FirstOrDefault().cpanenclose;
                                 cbopIDProof.Text = firstholders.FirstOrDefault().cidproof;
                                 cbopPanExempted.Text= firstholders.FirstOrDefault().cispanexempt;
                                 cbopPanExemptCategory.Text = firstholders.FirstOrDefault().cexemptcat;
                                 cbopOccupation.Text = firstholders.FirstOrDefault().coccupation;
                                 txtpOccuOther.Text = firstholders.FirstOrDefault().coccupationdet;
                                 cbopNationality.Text = firstholders.FirstOrDefault().cnationality;
                                 cbopOtherNationality.Text = firstholders.FirstOrDefault().cothers;
                                 txtpUIDNo.Text = firstholders.FirstOrDefault().cadharno;
                                 txtpEntityRegNo.Text = firstholders.FirstOrDefault().centityregno ;
                                 txtpCorrRefID.Text = firstholders.FirstOrDefault().ccorrRefid ;
                                 if (firstholders.FirstOrDefault().ccorraddproofdt != "")
                                 {
                                     // The correspondence proof date follows the same rule:
                                     // non-empty strings must match dd/MM/yyyy exactly.
                                     dtpCorrProofDt.EditValue = DateTime.ParseExact(firstholders.FirstOrDefault().ccorraddproofdt, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                 }

                                 cbopCorrAddProofID.Text = firstholders.FirstOrDefault().ccorraddproof;
                                 cbopCorrCountry.Text = firstholders.FirstOrDefault().ccorrcountry;
                                 cbopCorrState.Text = firstholders.FirstOrDefault().ccorrstate;
                                 txtpCorrOthState.Text = firstholders.FirstOrDefault().ccorrothstate;
                                 cbopPerAddProofId.Text = firstholders.FirstOrDefault().cperaddproof;

                                 if (firstholders.FirstOrDefault().cperaddproofdt != "")
                                 {
                                     // The permanent proof date is parsed the same way, and is
                                     // skipped when the stored value is empty.
                                     dtpPerProofDt.EditValue = DateTime.ParseExact(firstholders.FirstOrDefault().cperaddproofdt, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                 }

                                 txtpPerRefId.Text = firstholders.FirstOrDefault().cperRefid;
                                 cbopPerCountry.Text = firstholders.FirstOrDefault().cpercountry;
                                 cbopPerState.Text = firstholders.FirstOrDefault().cperstate;
                                 txtpPerOthState.Text = firstholders.FirstOrDefault().cperothstate;
                                 cbopResiStatus.Text = firstholders.FirstOrDefault().cresistatus;
                                 cbopResiProof.Text = firstholders.FirstOrDefault().cnriresistate;
                                 cbopAnnualIncome.Text = firstholders.FirstOrDefault().cannualincome;
                                 cbopMaritalStatus.Text = firstholders.FirstOrDefault().cmaritalstatus;
                                 txtpNetworth.Text = firstholders.FirstOrDefault().cnetworth;
                                 if (firstholders.FirstOrDefault().cnetworthdt != "")
                                 {
                                     // The networth date is filled only when one is stored; the
                                     // networth figure above is copied as text with no parsing.
                                     dtpNetworthDt.EditValue = DateTime.ParseExact(firstholders.FirstOrDefault().cnetworthdt, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                 }
                                 cbopPoliticalStatus.Text = firstholders.FirstOrDefault().cpoliticalconn;
                                 cbopDocumentSubmitted.Text = firstholders.FirstOrDefault().cdocsubmitted;
                                 cbopCompanyStatus.Text = firstholders.FirstOrDefault().ccompanystatus;
                                 if (firstholders.FirstOrDefault().ccompanydt != "")
                                 {
                                     // The company date uses the same empty check and exact
                                     // day-first format.
                                     dtpCompanyDate.EditValue = DateTime.ParseExact(firstholders.FirstOrDefault().ccompanydt, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                 }
                                 txtpComOtherDetail.Text = firstholders.FirstOrDefault().cfirstholderother;
                                 txtpIncorPlace.Text = firstholders.FirstOrDefault().cincorplace;
                                 txtpIncorOtherInfo.Text = firstholders.FirstOrDefault().cincorothdet;
                                 cbopIPVDet.Text = firstholders.FirstOrDefault().cinperverify;
                                 if (firstholders.FirstOrDefault().cipvdt != "")
                                 {
                                     // The in-person verification date uses the same rule; the
                                     // three text boxes after it are filled even when it is
                                     // skipped.
                                     dtpIpvDate.EditValue = DateTime.ParseExact(firstholders.FirstOrDefault().cipvdt, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                 }
                                 txtpIPVNameofPerson.Text = firstholders.FirstOrDefault().cnameofper;
                                 txtpIPVDesignation.Text = firstholders.FirstOrDefault().cnameofdesig;
                                 txtpIPVOrgName.Text = firstholders.FirstOrDefault().cnameoforg;
                             }
                         }
                     }

                 };
                 // Starts the request. The catch below only sees exceptions from creating the
                 // client, subscribing and starting the call, because the handler body runs later,
                 // outside this try.
                 lcServiceClient.getFirstHolderAsync(tcClientCode);
             }
             catch (Exception ex)
             {
                 LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
             }
         }


        /// <summary>
        /// This Function is to handle ReadOnly True or False
        /// </summary>
         public void ReadOnlyFalse()
        {
            // Prepares the entry form when lc_Mode is "I" and then, in any mode, applies
            // NullTextADD and the read-only flags. Lookup lists arrive asynchronously, after this
            // method has returned.
            try
            {
                // Starts as true so that, outside mode "I", every editor below ends up read-only;
                // only the entry branch sets it to false.
                bool lc_status = true;
                // The field is checked again here rather than assumed from the caller, so calling
                // this method in another mode skips clearing and lookups and only sets masks and
                // read-only flags.
                if (lc_Mode == "I")
                {
                    // Must come before the list assignments below, because ClearText sets
                    // ItemsSource to null on these same combos and would wipe the yes/no lists if
                    // it ran afterwards.
                    ClearText();
                    // One list backs three combos: Str1 holds the stored code, "Y" or "N", and
                    // Str2 the text shown, as set by ValueMember and DisplayMember.
                    var lcyesno = new List<tblld>();
                    lcyesno.Add(new tblld {Str1 = "Y", Str2 = "Yes"});
                    lcyesno.Add(new tblld {Str1 = "N", Str2 = "No"});
                    cbopPanCopyAttch.DisplayMember = "Str2";
                    cbopPanCopyAttch.ValueMember = "Str1";
                    cbopPanCopyAttch.ItemsSource = lcyesno;
                    // Index 0 preselects "Yes", and the two combos that follow do the same.
                    cbopPanCopyAttch.SelectedIndex = 0;
                    cbopPanExempted.DisplayMember = "Str2";
                    cbopPanExempted.ValueMember = "Str1";
                    cbopPanExempted.ItemsSource = lcyesno;
                    cbopPanExempted.SelectedIndex = 0;
                    cbopIPVDet.DisplayMember = "Str2";
                    cbopIPVDet.ValueMember = "Str1";
                    cbopIPVDet.ItemsSource = lcyesno;
                    // Going through -1 before 0 makes the combo move from an unselected state to
                    // the first item, even if index 0 was already selected after the list was
                    // attached.
                    cbopIPVDet.SelectedIndex = -1;
                    cbopIPVDet.SelectedIndex = 0;
                    // Cleared inside the entry branch, so the IsReadOnly assignments after this
                    // block unlock the editors that follow lc_status.
                    lc_status = false;
                    // A separate client for the lookup request, with its own handler.
                    MasterServiceClient lcServiceClient = ServiceFactory.CreateMasterClient();
                    // Maps fixed positions in the returned list to combos. Each position's
                    // ListItem is decoded again with Execute into a list of tblld, with Str1 as
                    // the value and Str2 as the display text.
                    lcServiceClient.getKRALookupCompleted += (src, e) =>
                    {
                        var GetQuery = new List<ListContainer>();
                        // Same gate as in FillDetails: when ErrorHandle or Execute returns false,
                        // no combo gets any items and the POS code keeps the empty text left by
                        // ClearText.
                        if (DeCompressor.ErrorHandle(e.Error)
                             && DeCompressor.Execute(e.Result, out GetQuery))
                        {
                            // Positions used: 1 entity code, 2 address proof, 3 country, 4
                            // residence status, 5 residence proof, 6 ID proof, 7 PAN exemption
                            // category, 8 nationality, 9 annual income, 10 marital status, 11
                            // political status, 12 documents submitted, 14 occupation, 15 company
                            // status, 16 postcode. The reply must hold at least 17 entries, or
                            // reading a position past its end throws.
                            cbopEntityCode.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[1].ListItem);
                            cbopEntityCode.ValueMember = "Str1";
                            cbopEntityCode.DisplayMember = "Str2";
                            // Entity code starts with nothing chosen, while most lists below
                            // preselect their first item.
                            cbopEntityCode.SelectedIndex = -1;
                            cbopIDProof.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[6].ListItem);
                            cbopIDProof.ValueMember = "Str1";
                            cbopIDProof.DisplayMember = "Str2";
                            // Index 0 preselects the first ID proof option, and the lists that
                            // follow up to the residence lists do the same.
                            cbopIDProof.SelectedIndex = 0;
                            cbopPanExemptCategory.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[7].ListItem);
                            cbopPanExemptCategory.ValueMember = "Str1";
                            cbopPanExemptCategory.DisplayMember = "Str2";
                            cbopPanExemptCategory.SelectedIndex = 0;
                            cbopOccupation.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[14].ListItem);
                            cbopOccupation.ValueMember = "Str1";
                            cbopOccupation.DisplayMember = "Str2";
                            cbopOccupation.SelectedIndex = 0;
                            // Position 8 is decoded here and again below for the other-nationality
                            // combo.
                            cbopNationality.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[8].ListItem);
                            cbopNationality.ValueMember = "Str1";
                            cbopNationality.DisplayMember = "Str2";
                            cbopNationality.SelectedIndex = 0;
                            cbopAnnualIncome.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[9].ListItem);
                            cbopAnnualIncome.ValueMember = "Str1";
                            cbopAnnualIncome.DisplayMember = "Str2";
                            cbopAnnualIncome.SelectedIndex = 0;
                            cbopMaritalStatus.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[10].ListItem);
                            cbopMaritalStatus.ValueMember = "Str1";
                            cbopMaritalStatus.DisplayMember = "Str2";
                            cbopMaritalStatus.SelectedIndex = 0;
                            cbopPoliticalStatus.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[11].ListItem);
                            cbopPoliticalStatus.ValueMember = "Str1";
                            cbopPoliticalStatus.DisplayMember = "Str2";
                            cbopPoliticalStatus.SelectedIndex = 0;
                            cbopDocumentSubmitted.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[12].ListItem);
                            cbopDocumentSubmitted.ValueMember = "Str1";
                            cbopDocumentSubmitted.DisplayMember = "Str2";
                            cbopDocumentSubmitted.SelectedIndex = 0;
                            cbopCompanyStatus.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[15].ListItem);
                            cbopCompanyStatus.ValueMember = "Str1";
                            cbopCompanyStatus.DisplayMember = "Str2";
                            cbopCompanyStatus.SelectedIndex = 0;
                            // Correspondence and permanent address proof both use position 2, with
                            // Execute called once for each combo.
                            cbopCorrAddProofID.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[2].ListItem);
                            cbopCorrAddProofID.ValueMember = "Str1";
                            cbopCorrAddProofID.DisplayMember = "Str2";
                            cbopCorrAddProofID.SelectedIndex = 0;
                            cbopPerAddProofId.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[2].ListItem);
                            cbopPerAddProofId.ValueMember = "Str1";
                            cbopPerAddProofId.DisplayMember = "Str2";
                            cbopPerAddProofId.SelectedIndex = 0;

                            // Both country combos use position 3 and start with nothing chosen;
                            // they are forced read-only further down in every mode.
                            cbopCorrCountry.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[3].ListItem);
                            cbopCorrCountry.ValueMember = "Str1";
                            cbopCorrCountry.DisplayMember = "Str2";
                            cbopCorrCountry.SelectedIndex = -1;
                            cbopPerCountry.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[3].ListItem);
                            cbopPerCountry.ValueMember = "Str1";
                            cbopPerCountry.DisplayMember = "Str2";
                            cbopPerCountry.SelectedIndex = -1;
                            // Reuses the nationality position 8, but without a preselected item.
                            cbopOtherNationality.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[8].ListItem);
                            cbopOtherNationality.ValueMember = "Str1";
                            cbopOtherNationality.DisplayMember = "Str2";
                            cbopOtherNationality.SelectedIndex = -1;
                            cbopResiStatus.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[4].ListItem);
                            cbopResiStatus.ValueMember = "Str1";
                            cbopResiStatus.DisplayMember = "Str2";
                            cbopResiStatus.SelectedIndex = 0;
                            cbopResiProof.ItemsSource = DeCompressor.Execute<List<tblld>>(GetQuery[5].ListItem);
                            cbopResiProof.ValueMember = "Str1";
                            cbopResiProof.DisplayMember = "Str2";
                            cbopResiProof.SelectedIndex = 0;
                            // Position 16 supplies a default POS code: if the list has any items,
                            // the Str1 of its first item goes into the text box, and an empty list
                            // leaves the box empty.
                            var Postcode = DeCompressor.Execute<List<tblld>>(GetQuery[16].ListItem);
                            if (Postcode.Count > 0)
                            {
                                txtpPOSCode.Text = Postcode.FirstOrDefault().Str1;
                            }

                        }
                    };
                    // Starts the lookup and returns before any list arrives, so NullTextADD and
                    // the read-only flags below are applied first and the combos fill in later.
                    lcServiceClient.getKRALookupAsync();
                }
                // Called in every mode: mode "I" adds placeholders and masks, and any other mode
                // removes them.
                NullTextADD();
                // Editors follow lc_status, so they are editable in mode "I" and read-only
                // otherwise, apart from the few set to true outright.
                txtpPOSCode.IsReadOnly = lc_status;
                cbopEntityCode.IsReadOnly = lc_status;
                txtpAppNo.IsReadOnly = lc_status;
                dtpAppDate.IsReadOnly = lc_status;
                cbopPanCopyAttch.IsReadOnly = lc_status;
                cbopPanExempted.IsReadOnly = lc_status;
                cbopIDProof.IsReadOnly = lc_status;
                cbopPanExemptCategory.IsReadOnly = lc_status;
                cbopOccupation.IsReadOnly = lc_status;
                cbopNationality.IsReadOnly = lc_status;
                cbopOtherNationality.IsReadOnly = lc_status;
                txtpUIDNo.IsReadOnly = lc_status;
                txtpEntityRegNo.IsReadOnly = lc_status;
                cbopCorrAddProofID.IsReadOnly = lc_status;
                txtpCorrRefID.IsReadOnly = lc_status;
                // Correspondence country and state are read-only in every mode, so only
                // FillDetails or the lookup handler set their contents.
                cbopCorrCountry.IsReadOnly = true;
                cbopCorrState.IsReadOnly = true;
                cbopPerAddProofId.IsReadOnly = lc_status;
                txtpPerRefId.IsReadOnly = lc_status;
                // The permanent country and state combos are likewise read-only whatever the mode.
                cbopPerCountry.IsReadOnly = true;
                cbopPerState.IsReadOnly = true;
                cbopResiStatus.IsReadOnly = lc_status;
                cbopResiProof.IsReadOnly = lc_status;
                cbopIPVDet.IsReadOnly = lc_status;
                dtpIpvDate.IsReadOnly= lc_status;
                txtpNetworth.IsReadOnly= lc_status;
                dtpNetworthDt.IsReadOnly= lc_status;
                cbopAnnualIncome.IsReadOnly= lc_status;
                cbopMaritalStatus.IsReadOnly= lc_status;
                cbopPoliticalStatus.IsReadOnly= lc_status;
                cbopDocumentSubmitted.IsReadOnly= lc_status;
                cbopCompanyStatus.IsReadOnly= lc_status;
                dtpCompanyDate.IsReadOnly= lc_status;
                txtpComOtherDetail.IsReadOnly= lc_status;
                txtpIncorPlace.IsReadOnly= lc_status;
                txtpIncorOtherInfo.IsReadOnly = lc_status;
                dtpCorrProofDt.IsReadOnly=lc_status;
                dtpPerProofDt.IsReadOnly= lc_status;
                txtpCorrOthState.IsReadOnly = lc_status;
                txtpPerOthState.IsReadOnly= lc_status;
                // The three verification text boxes are read-only in every mode, even though
                // NullTextADD gives them masks and placeholders in mode "I".
                txtpIPVNameofPerson.IsReadOnly = true;
                txtpIPVDesignation.IsReadOnly = true;
                txtpIPVOrgName.IsReadOnly = true;
                // The birth-place box follows lc_status; FillDetails never writes to it, so it
                // only holds what is typed during entry.
                txtpKRABirthPlace.IsReadOnly = lc_status;
            }
            catch (System.Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// This function is to set empty string to clear the text
        /// </summary>
         public void ClearText()
        {
            // Empties the text and date editors and detaches every combo's item list. Combo
            // selections are not set here; new lists come only from ReadOnlyFalse's yes/no
            // assignments and its lookup handler.
            try
            {

                txtpPOSCode.Text = "";
                txtpAppNo.Text = "";
                txtpOccuOther.Text = "";
                txtpUIDNo.Text = "";
                txtpEntityRegNo.Text = "";
                txtpCorrRefID.Text = "";
                txtpPerRefId.Text = "";
                // Date editors are cleared through Text, the same way as the plain text boxes.
                dtpIpvDate.Text = "";
                txtpNetworth.Text = "";
                dtpNetworthDt.Text = "";
                dtpCompanyDate.Text = "";
                txtpComOtherDetail.Text = "";
                txtpIncorPlace.Text = "";
                txtpIncorOtherInfo.Text = "";
                dtpCorrProofDt.Text= "";
                dtpPerProofDt.Text= "";
                txtpKRABirthPlace.Text = "";
                
                // With ItemsSource null a combo offers no choices until a new list is attached,
                // which is why ReadOnlyFalse calls this method before it assigns any lists.
                cbopEntityCode.ItemsSource = null ;
                cbopPanCopyAttch.ItemsSource = null;
                cbopPanExempted.ItemsSource = null;
                cbopIDProof.ItemsSource = null;
                cbopPanExemptCategory.ItemsSource = null;
                cbopOccupation.ItemsSource = null;
                cbopNationality.ItemsSource = null;
                cbopOtherNationality.ItemsSource = null;
                cbopCorrAddProofID.ItemsSource = null;
                cbopCorrCountry.ItemsSource = null;
                cbopCorrState.ItemsSource= null;
                cbopPerAddProofId.ItemsSource = null;
                cbopPerCountry .ItemsSource = null;
                cbopPerState .ItemsSource= null;
                cbopResiStatus.ItemsSource= null;
                cbopResiProof.ItemsSource= null;
                cbopIPVDet .ItemsSource= null;
                cbopAnnualIncome .ItemsSource= null;
                cbopMaritalStatus.ItemsSource = null;
                cbopPoliticalStatus.ItemsSource = null;
                cbopDocumentSubmitted.ItemsSource= null;
                cbopCompanyStatus.ItemsSource = null;
                // The "other state" and verification boxes are cleared here, after the combos, and
                // are not read back anywhere in the class.
                txtpCorrOthState.Text = "";
                txtpPerOthState.Text = "";
                txtpIPVNameofPerson.Text = "";
                txtpIPVDesignation.Text = "";
                txtpIPVOrgName.Text = "";

            }
            catch (System.Exception ex)
            {
                // Failures are logged under the method name "ClearText", and any assignments after
                // the failing one are skipped.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
    
        }


        /// <summary>
        /// This function is to handle all the masks and validations
        /// </summary>
         public void NullTextADD()
         {
             // Entry mode gives each editor a placeholder, mask, tooltip and hand cursor; any
             // other mode strips placeholders and masks so that loaded values show without
             // reformatting.
             try
             {
                
                 // Reads lc_Mode, so it matches the branch ReadOnlyFalse took when it is called
                 // from there.
                 if (lc_Mode == "I")
                 {
                     // NullText is the grey hint shown while the editor is empty.
                     txtpPOSCode.NullText = "POS Code";
                     txtpPOSCode.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpPOSCode.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Accepts 1 to 20 upper-case letters or digits: "AB12" fits, while lowercase
                     // letters, spaces and punctuation do not match.
                     txtpPOSCode.Mask = @"[A-Z0-9]{1,20}";
                     // MaskUseAsDisplayFormat applies the mask to displayed text as well as to
                     // typed text.
                     txtpPOSCode.MaskUseAsDisplayFormat = true ;
                     txtpPOSCode.SetToolTip(" Primary Holder POS Code");
                     cbopEntityCode.SetToolTip(" Primary Holder Entity Code");
                     cbopEntityCode.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpAppNo.NullText = "Application Number";
                     txtpAppNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     txtpAppNo.Mask = @"[A-Z0-9]{1,20}";
                     txtpAppNo.AllowNullInput = true;
                     txtpAppNo.MaskUseAsDisplayFormat = true;
                     txtpAppNo.SetToolTip(" Primary Holder Application Number");
                     txtpAppNo.Cursor = System.Windows.Input.Cursors.Hand;
                     dtpAppDate.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                     // Same day-first format that FillDetails uses with ParseExact, so stored
                     // strings and typed dates use one layout.
                     dtpAppDate.Mask = "dd/MM/yyyy";
                     dtpAppDate.MaskUseAsDisplayFormat = true;
                     dtpAppDate.SetToolTip(" Primary Holder Application Date");
                     dtpAppDate.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopPanCopyAttch.SetToolTip(" Primary Holder Is PAN Attached");
                     cbopPanCopyAttch.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopPanExempted.SetToolTip(" Primary Holder Is PAN Exempted");
                     cbopPanExempted.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopIDProof.SetToolTip(" Primary Holder ID Proof Details");
                     cbopIDProof.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopPanExemptCategory.SetToolTip(" Primary Holder Is Pan Category");
                     cbopPanExemptCategory.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopOccupation.SetToolTip(" Primary Holder Occupation Details");
                     cbopOccupation.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpOccuOther.NullText = "Occupation Other";
                     txtpOccuOther.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Upper-case letters and spaces only, 1 to 50 of them; digits do not match.
                     txtpOccuOther.Mask = @"[A-Z ]{1,50}";
                     txtpOccuOther.AllowNullInput = true;
                     txtpOccuOther.MaskUseAsDisplayFormat = true;
                     txtpOccuOther.SetToolTip(" Primary Holder Other Occupation Details");
                     txtpOccuOther.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopNationality.SetToolTip(" Primary Holder Nationality Details");
                     cbopNationality.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopOtherNationality.SetToolTip(" Primary Holder Other Nationality");
                     cbopOtherNationality.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpUIDNo.NullText ="Aadhar Number";
                     txtpUIDNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Exactly twelve digits: an eleven-digit entry is incomplete, and letters do
                     // not match.
                     txtpUIDNo.Mask = @"[0-9]{12}";
                     txtpUIDNo.AllowNullInput = true;
                     txtpUIDNo.MaskUseAsDisplayFormat = true;
                     txtpUIDNo.SetToolTip(" Primary Holder Aadhar Number / Unique Identification Details");
                     txtpUIDNo.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpEntityRegNo.NullText = "Entity Registration Number";
                     txtpEntityRegNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Up to 50 upper-case letters or digits, with no spaces.
                     txtpEntityRegNo.Mask = @"[A-Z0-9]{1,50}";
                     txtpEntityRegNo.AllowNullInput = true;
                     txtpEntityRegNo.MaskUseAsDisplayFormat = true;
                     txtpEntityRegNo.SetToolTip(" Primary Holder Entity Registration Number");
                     txtpEntityRegNo.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopCorrAddProofID.SetToolTip(" Primary Holder Proof ID");
                     cbopCorrAddProofID.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpCorrRefID.NullText ="Reference ID";
                     txtpCorrRefID.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Correspondence reference: 1 to 20 upper-case letters or digits.
                     txtpCorrRefID.Mask = @"[A-Z0-9]{1,20}";
                     txtpCorrRefID.AllowNullInput = true;
                     txtpCorrRefID.MaskUseAsDisplayFormat = true;
                     txtpCorrRefID.SetToolTip(" Primary Holder Correspondence Reference ID");
                     txtpCorrRefID.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopCorrCountry.SetToolTip(" Primary Holder Country Details");
                     cbopCorrCountry.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopCorrState.SetToolTip(" Primary Holder State Details");
                     cbopCorrState.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopPerAddProofId.SetToolTip(" Primary Holder Proof ID");
                     cbopPerAddProofId.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpPerRefId.NullText =  "Reference ID" ;
                     txtpPerRefId.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Permanent reference uses the same 20-character limit as the correspondence
                     // reference.
                     txtpPerRefId.Mask = @"[A-Z0-9]{1,20}";
                     txtpPerRefId.AllowNullInput = true;
                     txtpPerRefId.MaskUseAsDisplayFormat = true;
                     txtpPerRefId.SetToolTip(" Primary Holder Permanent Reference ID");
                     txtpPerRefId.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopPerCountry.SetToolTip(" Primary Holder Country Details");
                     cbopPerCountry.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopPerState.SetToolTip(" Primary Holder State Details");
                     cbopPerState.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopResiStatus.SetToolTip(" Primary Holder Residence Status");
                     cbopResiStatus.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopResiProof.SetToolTip(" Primary Holder Residence Proof");
                     cbopResiProof.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopIPVDet.SetToolTip(" Primary Holder In Person Verification Detail");
                     cbopIPVDet.Cursor = System.Windows.Input.Cursors.Hand;
                     dtpIpvDate.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                     dtpIpvDate.Mask = "dd/MM/yyyy";
                     dtpIpvDate.AllowNullInput  = true;
                     dtpIpvDate.MaskUseAsDisplayFormat = true;
                     dtpIpvDate.SetToolTip(" Primary Holder In Person Verification Date");
                     dtpIpvDate.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpNetworth.NullText = "Networth";
                     txtpNetworth.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // One to 28 digits with no sign or decimal separator: "1500000" fits,
                     // "1500000.50" does not.
                     txtpNetworth.Mask = @"\d{1,28}";
                     txtpNetworth.AllowNullInput = true;
                     txtpNetworth.MaskUseAsDisplayFormat = true;
                     txtpNetworth.SetToolTip(" Primary Holder Networth");
                     txtpNetworth.Cursor = System.Windows.Input.Cursors.Hand;
                     dtpNetworthDt.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                     // The networth date gets a date mask but AllowNullInput is not set on it
                     // here.
                     dtpNetworthDt.Mask = "dd/MM/yyyy";
                     dtpNetworthDt.MaskUseAsDisplayFormat = true;
                     dtpNetworthDt.SetToolTip(" Primary Holder Networth Date");
                     dtpNetworthDt.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopAnnualIncome.SetToolTip(" Primary Holder Annual Income");
                     cbopAnnualIncome.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopMaritalStatus.SetToolTip(" Primary Holder Marital Status");
                     cbopMaritalStatus.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopPoliticalStatus.SetToolTip(" Primary Holder Political Connection");
                     cbopPoliticalStatus.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopDocumentSubmitted.SetToolTip(" Primary Holder Document Submitted");
                     cbopDocumentSubmitted.Cursor = System.Windows.Input.Cursors.Hand;
                     cbopCompanyStatus.SetToolTip(" Primary Holder Company Status");
                     cbopCompanyStatus.Cursor = System.Windows.Input.Cursors.Hand;
                     dtpCompanyDate.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                     dtpCompanyDate.Mask = "dd/MM/yyyy";
                     dtpCompanyDate.AllowNullInput = true;
                     dtpCompanyDate.MaskUseAsDisplayFormat = true;
                     dtpCompanyDate.SetToolTip(" Primary Holder Company Date");
                     dtpCompanyDate.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpComOtherDetail.NullText = "Company Other Detail";
                     txtpComOtherDetail.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Upper-case letters, spaces and digits, up to 100 characters.
                     txtpComOtherDetail.Mask = @"[A-Z 0-9]{1,100}";
                     txtpComOtherDetail.AllowNullInput = true;
                     txtpComOtherDetail.MaskUseAsDisplayFormat = true;
                     txtpComOtherDetail.SetToolTip(" Primary Holder Company Other Detail");
                     txtpComOtherDetail.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpIncorPlace.NullText = "In-Corporation Place";
                     txtpIncorPlace.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Place of incorporation: upper-case letters and spaces, up to 100
                     // characters; digits do not match.
                     txtpIncorPlace.Mask = @"[A-Z ]{1,100}";
                     txtpIncorPlace.AllowNullInput = true;
                     txtpIncorPlace.MaskUseAsDisplayFormat = true;
                     txtpIncorPlace.SetToolTip("Primary Holder Company In-Corporation Place");
                     txtpIncorPlace.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpIncorOtherInfo.NullText = "Incorporation Informaion";
                     txtpIncorOtherInfo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     txtpIncorOtherInfo.Mask = @"[A-Z ]{1,100}";
                     txtpIncorOtherInfo.AllowNullInput = true;
                     txtpIncorOtherInfo.MaskUseAsDisplayFormat = true;
                     txtpIncorOtherInfo.SetToolTip(" Primary Holder Incorporation Informaion");
                     txtpIncorOtherInfo.Cursor = System.Windows.Input.Cursors.Hand;
                     dtpCorrProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                     dtpCorrProofDt.Mask = "dd/MM/yyyy";
                     dtpCorrProofDt.MaskUseAsDisplayFormat = true;
                     dtpCorrProofDt.SetToolTip(" Primary Holder Corr. Proof Dt");
                     dtpCorrProofDt.Cursor = System.Windows.Input.Cursors.Hand;
                     dtpPerProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                     dtpPerProofDt.Mask = "dd/MM/yyyy";
                     dtpPerProofDt.MaskUseAsDisplayFormat = true;
                     dtpPerProofDt.SetToolTip(" Primary Holder Per. Proof Dt");
                     dtpPerProofDt.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpCorrOthState.NullText = "Other State";
                     txtpCorrOthState.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Other state names: up to 20 upper-case letters and spaces, and the
                     // permanent box below uses the same limit.
                     txtpCorrOthState.Mask = @"[A-Z ]{1,20}";
                     txtpCorrOthState.AllowNullInput = true;
                     txtpCorrOthState.MaskUseAsDisplayFormat = true;
                     txtpCorrOthState.SetToolTip(" Primary Holder Correspondence Other State");
                     txtpCorrOthState.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpPerOthState.NullText = "Other State";
                     txtpPerOthState.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     txtpPerOthState.Mask = @"[A-Z ]{1,20}";
                     txtpPerOthState.AllowNullInput = true;
                     txtpPerOthState.MaskUseAsDisplayFormat = true;
                     txtpPerOthState.SetToolTip(" Primary Holder Permanent Other State");
                     txtpPerOthState.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpIPVNameofPerson.NullText = "Name of Person";
                     txtpIPVNameofPerson.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Up to 30 upper-case letters and spaces.
                     txtpIPVNameofPerson.Mask = @"[A-Z ]{1,30}";
                     txtpIPVNameofPerson.AllowNullInput = true;
                     txtpIPVNameofPerson.MaskUseAsDisplayFormat = true;
                     txtpIPVNameofPerson.SetToolTip("Name of Person doing In Person Verification");
                     txtpIPVNameofPerson.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpIPVDesignation.NullText = "Designation";
                     txtpIPVDesignation.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Designation allows no spaces, unlike the name box above: 1 to 20 upper-case
                     // letters.
                     txtpIPVDesignation.Mask = @"[A-Z]{1,20}";
                     txtpIPVDesignation.AllowNullInput = true;
                     txtpIPVDesignation.MaskUseAsDisplayFormat = true;
                     txtpIPVDesignation.SetToolTip(" Designaton of Person doing In Person Verification");
                     txtpIPVDesignation.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpIPVOrgName.NullText = "Org. Name";
                     txtpIPVOrgName.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // Organisation name: up to 70 upper-case letters, digits and spaces.
                     txtpIPVOrgName.Mask = @"[A-Z0-9 ]{1,70}";
                     txtpIPVOrgName.AllowNullInput = true;
                     txtpIPVOrgName.MaskUseAsDisplayFormat = true;
                     txtpIPVOrgName.SetToolTip(" Name of the Organization where In Person Verification is done");
                     txtpIPVOrgName.Cursor = System.Windows.Input.Cursors.Hand;
                     txtpKRABirthPlace.NullText = "Place of Birth";
                     txtpKRABirthPlace.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                     // A regular string with no escape sequences, so it reads the same as the
                     // verbatim patterns above: up to 50 upper-case letters, spaces or digits.
                     txtpKRABirthPlace.Mask = "[A-Z 0-9]{1,50}";
                     txtpKRABirthPlace.AllowNullInput = true;
                     txtpKRABirthPlace.MaskUseAsDisplayFormat = true;
                     txtpKRABirthPlace.SetToolTip(" KRA 1st Holder Place of Birth");
                     txtpKRABirthPlace.Cursor = System.Windows.Input.Cursors.Hand;
                 }
                 else
                 {
                     // View mode: placeholders are blanked so empty fields show nothing instead of
                     // hint text.
                     txtpPOSCode.NullText = "";
                     cbopEntityCode.NullText = "";
                     txtpAppNo.NullText = "";
                     dtpAppDate.NullText = "";
                     cbopPanCopyAttch.NullText = "";
                     cbopPanExempted.NullText = "";
                     cbopIDProof.NullText = "";
                     cbopPanExemptCategory.NullText = "";
                     cbopOccupation.NullText = "";
                     txtpOccuOther.NullText = "";
                     cbopNationality.NullText = "";
                     cbopOtherNationality.NullText = "";
                     txtpUIDNo.NullText = "";
                     txtpEntityRegNo.NullText = "";
                     cbopCorrAddProofID.NullText = "";
                     txtpCorrRefID.NullText = "";
                     cbopCorrCountry.NullText = "";
                     cbopCorrState.NullText = "";
                     cbopPerAddProofId.NullText = "";
                     txtpPerRefId.NullText = "";
                     cbopPerCountry .NullText = "";
                     cbopPerState .NullText= "";
                     cbopResiStatus.NullText= "";
                     cbopResiProof.NullText= "";
                     cbopIPVDet .NullText= "";
                     dtpIpvDate.NullText = "";
                     txtpNetworth.NullText = "";
                     dtpNetworthDt.NullText = "";
                     cbopAnnualIncome .NullText= "";
                     cbopMaritalStatus.NullText = "";
                     cbopPoliticalStatus.NullText = "";
                     cbopDocumentSubmitted.NullText= "";
                     cbopCompanyStatus.NullText = "";
                     dtpCompanyDate.NullText = "";
                     txtpComOtherDetail.NullText = "";
                     txtpIncorPlace.NullText = "";
                     txtpIncorOtherInfo.NullText = "";
                     dtpCorrProofDt.NullText = "";
                     dtpPerProofDt.NullText = "";
                     txtpCorrOthState.NullText = "";
                     txtpPerOthState.NullText = "";
                     txtpIPVNameofPerson.NullText = "";
                     txtpIPVDesignation.NullText = "";
                     txtpIPVOrgName.NullText = "";
                     txtpKRABirthPlace.NullText = "";

                     // With MaskShowPlaceHolders off, empty mask positions show no placeholder
                     // characters.
                     txtpPOSCode.MaskShowPlaceHolders = false;
                     cbopEntityCode.MaskShowPlaceHolders = false;
                     txtpAppNo.MaskShowPlaceHolders = false;
                     dtpAppDate.MaskShowPlaceHolders = false;
                     cbopPanCopyAttch.MaskShowPlaceHolders = false;
                     cbopPanExempted.MaskShowPlaceHolders = false;
                     cbopIDProof.MaskShowPlaceHolders = false;
                     cbopPanExemptCategory.MaskShowPlaceHolders = false;
                     cbopOccupation.MaskShowPlaceHolders = false;
                     txtpOccuOther.MaskShowPlaceHolders = false;
                     cbopNationality.MaskShowPlaceHolders = false;
                     cbopOtherNationality.MaskShowPlaceHolders = false;
                     txtpUIDNo.MaskShowPlaceHolders = false;
                     txtpEntityRegNo.MaskShowPlaceHolders = false;
                     cbopCorrAddProofID.MaskShowPlaceHolders = false;
                     txtpCorrRefID.MaskShowPlaceHolders = false;
                     cbopCorrCountry.MaskShowPlaceHolders = false;
                     cbopCorrState.MaskShowPlaceHolders = false;
                     cbopPerAddProofId.MaskShowPlaceHolders = false;
                     txtpPerRefId.MaskShowPlaceHolders = false;
                     cbopPerCountry .MaskShowPlaceHolders = false;
                     cbopPerState .MaskShowPlaceHolders= false;
                     cbopResiStatus.MaskShowPlaceHolders= false;
                     cbopResiProof.MaskShowPlaceHolders= false;
                     cbopIPVDet .MaskShowPlaceHolders= false;
                     dtpIpvDate.MaskShowPlaceHolders = false;
                     txtpNetworth.MaskShowPlaceHolders = false;
                     dtpNetworthDt.MaskShowPlaceHolders = false;
                     cbopAnnualIncome .MaskShowPlaceHolders= false;
                     cbopMaritalStatus.MaskShowPlaceHolders = false;
                     cbopPoliticalStatus.MaskShowPlaceHolders = false;
                     cbopDocumentSubmitted.MaskShowPlaceHolders= false;
                     cbopCompanyStatus.MaskShowPlaceHolders = false;
                     dtpCompanyDate.MaskShowPlaceHolders = false;
                     txtpComOtherDetail.MaskShowPlaceHolders = false;
                     txtpIncorPlace.MaskShowPlaceHolders = false;
                     txtpIncorOtherInfo.MaskShowPlaceHolders = false;
                     dtpCorrProofDt.MaskShowPlaceHolders = false;
                     dtpPerProofDt.MaskShowPlaceHolders = false;
                     txtpCorrOthState.MaskShowPlaceHolders = false;
                     txtpPerOthState.MaskShowPlaceHolders = false;
                     txtpIPVNameofPerson.MaskShowPlaceHolders = false;
                     txtpIPVDesignation.MaskShowPlaceHolders = false;
                     txtpIPVOrgName.MaskShowPlaceHolders = false;
                     txtpKRABirthPlace.MaskShowPlaceHolders = false;

                     // MaskType None removes both the input and display masks, so values written
                     // by FillDetails appear exactly as given.
                     txtpPOSCode.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopEntityCode.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpAppNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     dtpAppDate.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopPanCopyAttch.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopPanExempted.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopIDProof.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopPanExemptCategory.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopOccupation.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpOccuOther.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopNationality.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopOtherNationality.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpUIDNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpEntityRegNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopCorrAddProofID.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpCorrRefID.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopCorrCountry.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopCorrState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopPerAddProofId.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpPerRefId.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopPerCountry .MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopPerState .MaskType= DevExpress.Xpf.Editors.MaskType.None;
                     cbopResiStatus.MaskType= DevExpress.Xpf.Editors.MaskType.None;
                     cbopResiProof.MaskType= DevExpress.Xpf.Editors.MaskType.None;
                     cbopIPVDet .MaskType= DevExpress.Xpf.Editors.MaskType.None;
                     dtpIpvDate.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpNetworth.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     dtpNetworthDt.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopAnnualIncome .MaskType= DevExpress.Xpf.Editors.MaskType.None;
                     cbopMaritalStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopPoliticalStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     cbopDocumentSubmitted.MaskType= DevExpress.Xpf.Editors.MaskType.None;
                     cbopCompanyStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     dtpCompanyDate.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpComOtherDetail.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpIncorPlace.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpIncorOtherInfo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     dtpCorrProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     dtpPerProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpCorrOthState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpPerOthState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpIPVNameofPerson.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpIPVDesignation.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpIPVOrgName.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                     txtpKRABirthPlace.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                 }
             }
             catch (System.Exception ex)
             {
                 // A failure here is logged under "NullTextADD", and every assignment after the
                 // failing one in the chosen branch is skipped.
                 LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
             }
         }
        /// <summary>
        /// The title is always an empty string.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        /// <summary>
        /// Always null, so this property names no control to focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Does nothing: each service client is a local of the method that created it, and no field
        /// holds anything to release.
        /// </summary>
        public void Dispose()
        {
        }



    }
}
