/*
 * Shows and edits a second holder's details in a WPF form built from DevExpress editors, and it
 * behaves in one of two ways depending on the application's current user mode. In mode "I", the
 * constructor calls ReadOnlyFalse. That method empties the editors, binds Yes/No lists, requests
 * the lookup lists from the master service, applies masks, tooltips and placeholders through
 * NullTextADD, and unlocks most editors. When the mode is blank and a client code is set,
 * FillDetails instead requests that client's second holder record and copies the first returned
 * record into the editors. Both service calls are asynchronous, so lists and values arrive in
 * completion handlers after the calling method has returned. The constructor and the four form
 * methods each catch their own exceptions and pass them to the shared error log writer instead of
 * rethrowing.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo;
using System.ComponentModel;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo.MasterProxy;
using System.Management;
namespace FenraTo.Master.ClientMaster.MainMaster.LDKra
{
    /// <summary>
    /// Interaction logic for LDKRASecondHolderDet.xaml
    /// </summary>
    public partial class LDKRASecondHolderDet : AppControls.BaseControl, AppControls.IBaseControl
    {
        
        /// <summary>
        /// The running application object, cast to App; the constructor reads the user mode and the
        /// client code from it, and their values at construction time decide what this control
        /// loads.
        /// </summary>
        App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Copied from the application once, in the constructor. ReadOnlyFalse and NullTextADD
        /// compare it with "I" each time they run, so any other value, including empty, takes their
        /// locked and unmasked paths.
        /// </summary>
        public string lc_Mode = string.Empty;

        /// <summary>
        /// Builds the form and picks a start-up path from the mode. "I" prepares the editors for
        /// entry; a blank mode with a non-blank client code loads stored data. Any other non-blank
        /// mode does neither, and "I" never calls FillDetails here, so entry setup and loaded
        /// values are not combined by the constructor.
        /// </summary>
        public LDKRASecondHolderDet()
        {
            
            try
            {
                AllowMultipleInstance = false;
                 InitializeComponent();
                lc_Mode = app.Current_UserMode;
                // Only the exact upper-case string "I" matches. ReadOnlyFalse works on the named
                // editors, so it has to run after InitializeComponent has created them.
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }
                // Both conditions are needed: a blank or whitespace client code leaves nothing to
                // fetch, and any non-blank mode, including "I", skips the fetch.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);

                }
               


            }
            catch (Exception ex)
            {
                // Logs and swallows the error, so a failed construction still yields a control.
                // GetCurrentMethod().Name returns ".ctor" inside a constructor, so that is the
                // name recorded here.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts an asynchronous fetch of the second holder record for the given client code and
        /// returns at once; the editors are written later by the completion handler. The code is
        /// passed to the service as given, with no blank check in this method.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {

            try
            {
                    // A new service client is made on every call, so calling FillDetails twice
                    // sends two requests, and whichever completion handler runs last leaves its
                    // values in the shared editors.
                    MasterProxy.MasterServiceClient wcfFillClient = ServiceFactory.CreateMasterClient();
                    // The handler is subscribed before getSecondHolderAsync is called so the
                    // completion is handled. It runs after this method has returned, outside this
                    // try block, so the catch below only covers creating the client, subscribing
                    // and starting the call.
                    wcfFillClient.getSecondHolderCompleted += (src, e) =>
                    {
                        // A starting value for the out parameter; DeCompressor.Execute assigns the
                        // decoded result to it.
                        List<SecondHolder> loDlList = new List<SecondHolder>();


                        // Through &&, Execute only runs when ErrorHandle returns true; if either
                        // returns false, every editor keeps what it already shows.
                        if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loDlList))
                        {
                            // A null or empty result leaves the form unchanged. When several
                            // records come back, only the first is used: with three records,
                            // element 0 fills the form and elements 1 and 2 are ignored.
                            if (loDlList != null && loDlList.Count > 0)
                            {
                                // Each field below calls loSH.FirstOrDefault() again; nothing
                                // changes the list in between, so every call returns the same
                                // element 0.
                                List<SecondHolder> loSH = loDlList;
                                // Combo boxes are filled through Text with the stored string;
                                // FillDetails binds no item lists to them.
                                cbosCorrAddProofID.Text = loSH.FirstOrDefault().ccorraddproof;
                                txtsCorrRefID.Text = loSH.FirstOrDefault().ccorrRefid;
                                // Dates are parsed only when the string differs from "", so an
                                // empty stored date leaves the date editor's previous value in
                                // place.
                                if (loSH.FirstOrDefault().ccorraddproofdt != "")
                                {
                                    // ParseExact with "dd/MM/yyyy" needs a two-digit day and month
                                    // and a four-digit year; the '/' stands for the culture's date
                                    // separator, which is '/' under en-GB. A string in any other
                                    // layout throws FormatException, and the handler stops at that
                                    // point, so the fields after it are not filled.
                                    dtsCorrProofDt.EditValue = DateTime.ParseExact(loSH.FirstOrDefault().ccorraddproofdt, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                cbosCorrCountry.Text = loSH.FirstOrDefault().ccorrcountry;
                                cbosCorrState.Text = loSH.FirstOrDefault().ccorrstate;
                                txtsCorrOthState.Text = loSH.FirstOrDefault().ccorrothstate;
                                cbosPerAddProofId.Text = loSH.FirstOrDefault().cperaddproof;
                                if (loSH.FirstOrDefault().cperaddproofdt != "")
                                {
                                    dtpsPerProofDt.EditValue = DateTime.ParseExact(loSH.FirstOrDefault().cperaddproofdt, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                txtsPerRefId.Text = loSH.FirstOrDefault().cperRefid;
                                cbosPerCountry.Text = loSH.FirstOrDefault().cpercountry;
                                cbosPerState.Text = loSH.FirstOrDefault().cperstate;
                                txtsPerOthState.Text = loSH.FirstOrDefault().cperothstate;
                                // Residence status and the NRI residence field go into the two
                                // residence combos as plain text, like the other combo values.
                                cbosResiStatus.Text = loSH.FirstOrDefault().cresistatus;
                                cbosResiProof.Text = loSH.FirstOrDefault().cnriresistate;
                                cbopAnnualIncome.Text = loSH.FirstOrDefault().cannualincome;
                                cbopMaritalStatus.Text = loSH.FirstOrDefault().cmaritalstatus;
                                txtpNetworth.Text = loSH.FirstOrDefault().cnetworth;
                                if (loSH.FirstOrDefault().cnetworthdt != "")
                                {
                                    dtpNetworthDt.EditValue = DateTime.ParseExact(loSH.FirstOrDefault().cnetworthdt, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                cbopPoliticalStatus.Text = loSH.FirstOrDefault().cpoliticalconn;
                                cbopDocumentSubmitted.Text = loSH.FirstOrDefault().cdocsubmitted;
                                // Personal fields follow the same pattern: each record string is
                                // copied straight into the matching editor's Text, with no
                                // conversion or trimming.
                                cbosGender.Text = loSH.FirstOrDefault().cgender;
                                txtsRegNo.Text = loSH.FirstOrDefault().cregno;
                                txtsFatherName.Text = loSH.FirstOrDefault().cfathername;
                                cbosOccupation.Text = loSH.FirstOrDefault().coccupation;
                                txtsOccuOther.Text = loSH.FirstOrDefault().coccupationdet;
                                cbosPanCopyAttch.Text = loSH.FirstOrDefault().cpanenclose;
                                cbosIDProof.Text = loSH.FirstOrDefault().cidproof;
                                cbosPanExempted.Text = loSH.FirstOrDefault().cispanexempt;
                                cbosPanExemptCategory.Text = loSH.FirstOrDefault().cexemptcat;
                                cbosNationality.Text = loSH.FirstOrDefault().cnationality;
                                cbosOtherNationality.Text = loSH.FirstOrDefault().cothers;
                                txtpUIDNo.Text = loSH.FirstOrDefault().cadharno;
                                // The phone parts pass through Convert.ToString before reaching
                                // Text, so whatever type the record holds for them is turned into
                                // text for display.
                                txstsSTD.Text = Convert.ToString(loSH.FirstOrDefault().nstdno);
                                txtsISD.Text = Convert.ToString(loSH.FirstOrDefault().nisdno);
                                txtsResi.Text = Convert.ToString(loSH.FirstOrDefault().nresino);
                                txtsOfficeNo.Text = Convert.ToString(loSH.FirstOrDefault().nofficeno);
                                txtsMobile.Text = Convert.ToString(loSH.FirstOrDefault().nmobileno);
                                txtsFax.Text = Convert.ToString(loSH.FirstOrDefault().nfaxno);
                                cbosIPVDet.Text = loSH.FirstOrDefault().cinperverify;
                                // The same empty-string guard as for the other dates: a blank
                                // verification date leaves dtsIpvDate unchanged.
                                if (loSH.FirstOrDefault().cipvdt != "")
                                {
                                    dtsIpvDate.EditValue = DateTime.ParseExact(loSH.FirstOrDefault().cipvdt, "dd/MM/yyyy", new CultureInfo("en-GB"));
                                }
                                txtsIPVNameofPerson.Text = loSH.FirstOrDefault().cnameofper;
                                txtsIPVDesignation.Text = loSH.FirstOrDefault().cnameofdesig;
                                txtsIPVOrgName.Text = loSH.FirstOrDefault().cnameoforg;
                           
                            }
                        }
                    };

                    // Sends the request; the method returns immediately, and the form stays as it
                    // is until the completion handler above runs.
                    wcfFillClient.getSecondHolderAsync(tcClientCode);

              
            }
            catch (Exception ex)
            {
                // Only failures in creating the client, subscribing or starting the call reach
                // this log.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets each editor's lock state from the mode; in mode "I" it also resets the editors and
        /// starts loading their choice lists. The steps run in this order: ClearText, then the
        /// local Yes/No lists, then the lookup request, then NullTextADD and the read-only flags.
        /// The lookup lists are bound later, when the service replies.
        /// </summary>
        public void ReadOnlyFalse()
        {
            try
            {
                // Starts as locked, and only mode "I" flips it, so calling this method in any
                // other mode locks every editor that follows the flag.
                bool IsReadOnly = true;

                if (lc_Mode == "I")
                {
                    // Empties the item lists and texts before new lists are bound, so nothing from
                    // an earlier state remains when entry mode begins.
                    ClearText();
                    IsReadOnly = false;

                    // One shared two-entry list: Str1 holds the stored code ("Y" or "N") and Str2
                    // the displayed text ("Yes" or "No"). The same list instance feeds three combo
                    // boxes.
                    List<tblld> tlslist = new List<tblld>();

                    tlslist.Add(new tblld { Str1 = "Y", Str2 = "Yes" });
                    tlslist.Add(new tblld { Str1 = "N", Str2 = "No" });

                    // DisplayMember and ValueMember name the tblld properties, so the combo shows
                    // Str2 and returns Str1 as its value.
                    cbosPanCopyAttch.DisplayMember = "Str2";
                    cbosPanCopyAttch.ValueMember = "Str1";
                    cbosPanCopyAttch.ItemsSource = tlslist;
                    // Index 0 selects the first entry, so this combo starts at "Yes", with value
                    // "Y".
                    cbosPanCopyAttch.SelectedIndex = 0;

                    cbosPanExempted.DisplayMember = "Str2";
                    cbosPanExempted.ValueMember = "Str1";
                    cbosPanExempted.ItemsSource = tlslist;
                    cbosPanExempted.SelectedIndex = 0;

                    cbosIPVDet.DisplayMember = "Str2";
                    cbosIPVDet.ValueMember = "Str1";
                    cbosIPVDet.ItemsSource = tlslist;
                    // The selection is cleared to -1 and then set to 0, so this combo also ends on
                    // "Yes", like the two above.
                    cbosIPVDet.SelectedIndex = -1;
                    cbosIPVDet.SelectedIndex = 0;

                      
                        // A separate service client for the lookup lists. Its reply is handled
                        // only in the lambda below, so the lists are bound after ReadOnlyFalse has
                        // finished.
                        MasterProxy.MasterServiceClient wcfListClient = ServiceFactory.CreateMasterClient();
                        // The handler picks each lookup list by its position in the server's
                        // reply, for example element 6 for ID proof and element 14 for occupation.
                        // A reply with fewer than 15 elements makes the indexing throw inside the
                        // handler, and a change in the server's ordering would bind the wrong
                        // items to a combo.
                        wcfListClient.getKRALookupCompleted += (src, e) =>
                        {
                            // Stays null if ErrorHandle or Execute returns false; in that case no
                            // combo gets a list and all of them remain empty after ClearText.
                            List<ListContainer> LstCol = null;
                            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out LstCol))
                            {
                                // Each entry's ListItem is decoded into a List<tblld>, whose
                                // Str1/Str2 pairs provide the value and display text in the same
                                // way as the local Yes/No list.
                                cbosIDProof.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[6].ListItem);
                                cbosIDProof.ValueMember = "Str1";
                                cbosIDProof.DisplayMember = "Str2";
                                cbosIDProof.SelectedIndex = 0;

                                // Position 7 supplies the exemption categories; the first entry is
                                // preselected, as for most lists here.
                                cbosPanExemptCategory.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[7].ListItem);
                                cbosPanExemptCategory.ValueMember = "Str1";
                                cbosPanExemptCategory.DisplayMember = "Str2";
                                cbosPanExemptCategory.SelectedIndex = 0;

                                // Occupation uses position 14, the highest index this handler
                                // reads.
                                cbosOccupation.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[14].ListItem);
                                cbosOccupation.ValueMember = "Str1";
                                cbosOccupation.DisplayMember = "Str2";
                                cbosOccupation.SelectedIndex = 0;

                                // Position 8 is read here and again for cbosOtherNationality
                                // below, with a separate decode call for each combo.
                                cbosNationality.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[8].ListItem);
                                cbosNationality.ValueMember = "Str1";
                                cbosNationality.DisplayMember = "Str2";
                                cbosNationality.SelectedIndex = 0;

                                // Positions 9 to 12 supply annual income, marital status,
                                // political connection and documents submitted, one after another,
                                // each starting at its first entry.
                                cbopAnnualIncome.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[9].ListItem);
                                cbopAnnualIncome.ValueMember = "Str1";
                                cbopAnnualIncome.DisplayMember = "Str2";
                                cbopAnnualIncome.SelectedIndex = 0;

                                

                                // Marital status comes from position 10, between annual income at
                                // 9 and political status at 11.
                                cbopMaritalStatus.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[10].ListItem);
                                cbopMaritalStatus.ValueMember = "Str1";
                                cbopMaritalStatus.DisplayMember = "Str2";
                                cbopMaritalStatus.SelectedIndex = 0;

                                cbopPoliticalStatus.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[11].ListItem);
                                cbopPoliticalStatus.ValueMember = "Str1";
                                cbopPoliticalStatus.DisplayMember = "Str2";
                                cbopPoliticalStatus.SelectedIndex = 0;
                                
                                cbopDocumentSubmitted.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[12].ListItem);
                                cbopDocumentSubmitted.ValueMember = "Str1";
                                cbopDocumentSubmitted.DisplayMember = "Str2";
                                cbopDocumentSubmitted.SelectedIndex = 0;

                                // Position 2 feeds both the correspondence and the permanent
                                // address proof combos, each through its own decode call.
                                cbosCorrAddProofID.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[2].ListItem);
                                cbosCorrAddProofID.ValueMember = "Str1";
                                cbosCorrAddProofID.DisplayMember = "Str2";
                                cbosCorrAddProofID.SelectedIndex = 0;

                                cbosPerAddProofId.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[2].ListItem);
                                cbosPerAddProofId.ValueMember = "Str1";
                                cbosPerAddProofId.DisplayMember = "Str2";
                                cbosPerAddProofId.SelectedIndex = 0;

                                // Position 3 supplies both country combos. Unlike most lists, they
                                // start at SelectedIndex -1, so no country is chosen until the
                                // user picks one.
                                cbosCorrCountry.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[3].ListItem);
                                cbosCorrCountry.ValueMember = "Str1";
                                cbosCorrCountry.DisplayMember = "Str2";
                                cbosCorrCountry.SelectedIndex = -1;

                                cbosPerCountry.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[3].ListItem);
                                cbosPerCountry.ValueMember = "Str1";
                                cbosPerCountry.DisplayMember = "Str2";
                                cbosPerCountry.SelectedIndex = -1;

                                // Other nationality shares position 8 with cbosNationality, but
                                // nothing is preselected here, while the main nationality starts
                                // at its first entry.
                                cbosOtherNationality.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[8].ListItem);
                                cbosOtherNationality.ValueMember = "Str1";
                                cbosOtherNationality.DisplayMember = "Str2";
                                cbosOtherNationality.SelectedIndex = -1;

                                // Positions 4 and 5 hold residence status and residence proof;
                                // both start at their first entry.
                                cbosResiStatus.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[4].ListItem);
                                cbosResiStatus.ValueMember = "Str1";
                                cbosResiStatus.DisplayMember = "Str2";
                                cbosResiStatus.SelectedIndex = 0;

                                cbosResiProof.ItemsSource = DeCompressor.Execute<List<tblld>>(LstCol[5].ListItem);
                                cbosResiProof.ValueMember = "Str1";
                                cbosResiProof.DisplayMember = "Str2";
                                cbosResiProof.SelectedIndex = 0;
                               
                            }
                        };
                        // Sends the lookup request; execution goes straight on to NullTextADD
                        // without waiting for the reply.
                        wcfListClient.getKRALookupAsync();
                    }
                // Runs in every mode. In mode "I" it adds masks, tooltips and placeholders;
                // otherwise it clears placeholders and switches masks off.
                NullTextADD();
                    // From here each editor takes the mode flag, so in mode "I" the user can
                    // change them and in any other mode they stay locked.
                    cbosCorrAddProofID.IsReadOnly = IsReadOnly;
                    cbosCorrCountry.IsReadOnly = IsReadOnly;
                    // The two state combos are locked in every mode, even though the country
                    // combos beside them follow IsReadOnly.
                    cbosCorrState.IsReadOnly = true;

                    cbosPerAddProofId.IsReadOnly = IsReadOnly;
                    cbosPerCountry.IsReadOnly = IsReadOnly;
                    cbosPerState.IsReadOnly = true;

                    cbosResiStatus.IsReadOnly = IsReadOnly;
                    cbosResiProof.IsReadOnly = IsReadOnly;
                    cbosIPVDet.IsReadOnly = IsReadOnly;

                    cbosPanCopyAttch.IsReadOnly = IsReadOnly;
                    cbosIDProof.IsReadOnly = IsReadOnly;
                    cbosPanExempted.IsReadOnly = IsReadOnly;
                    cbosPanExemptCategory.IsReadOnly = IsReadOnly;
                    cbosNationality.IsReadOnly = IsReadOnly;
                    cbosOtherNationality.IsReadOnly = IsReadOnly;
                    cbopAnnualIncome.IsReadOnly = IsReadOnly;
                    cbopMaritalStatus.IsReadOnly = IsReadOnly;
                    cbopPoliticalStatus.IsReadOnly = IsReadOnly;
                    cbopDocumentSubmitted.IsReadOnly = IsReadOnly;
                    cbosGender.IsReadOnly = IsReadOnly;
                    cbosOccupation.IsReadOnly = IsReadOnly;
                    dtpNetworthDt.IsReadOnly = IsReadOnly;
                    dtsIpvDate.IsReadOnly = IsReadOnly;
                    dtsCorrProofDt.IsReadOnly = IsReadOnly;
                    dtpsPerProofDt.IsReadOnly = IsReadOnly;

                    txtsCorrRefID.IsReadOnly = IsReadOnly;
                    txtsPerRefId.IsReadOnly = IsReadOnly;
                    txtsISD.IsReadOnly = IsReadOnly;
                    txstsSTD.IsReadOnly = IsReadOnly;
                    
                    txtpUIDNo.IsReadOnly = IsReadOnly;
                    txtsResi.IsReadOnly = IsReadOnly;
                    txtsOfficeNo.IsReadOnly = IsReadOnly;
                    txtsMobile.IsReadOnly = IsReadOnly;
                    txtsFax.IsReadOnly = IsReadOnly;
                    txtsRegNo.IsReadOnly = IsReadOnly;
                    txtsFatherName.IsReadOnly = IsReadOnly;
                    txtsOccuOther.IsReadOnly = IsReadOnly;
                    txtpNetworth.IsReadOnly = IsReadOnly;

                    // These five text boxes are locked in every mode, including "I", so this
                    // method never makes them editable.
                    txtsCorrOthState.IsReadOnly = true;
                    txtsPerOthState.IsReadOnly = true;
                    txtsIPVNameofPerson.IsReadOnly = true;
                    txtsIPVDesignation.IsReadOnly = true;
                    txtsIPVOrgName.IsReadOnly = true;
                    // Birth place follows the mode flag like the other editable fields; ClearText
                    // empties it, but FillDetails never writes to it.
                    txtsKRABirthPlace.IsReadOnly = IsReadOnly;



                          

               

            }
            catch (Exception ex)
            {
                // Logs and swallows the error; editors handled before the failure keep the state
                // already given to them.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Empties the editors: combo boxes lose their item lists, and text and date editors get an
        /// empty Text. Within this class it is called only from ReadOnlyFalse in mode "I", just
        /// before new lists are bound.
        /// </summary>
        public void ClearText()
        {
            try
            {
                // With ItemsSource set to null a combo has no choices, so until the lookup reply
                // arrives these combos offer nothing to pick.
                cbosCorrAddProofID.ItemsSource = null;

                cbosCorrCountry.ItemsSource = null;

                cbosCorrState.ItemsSource = null;

                cbosPerAddProofId.ItemsSource = null;

                cbosPerCountry.ItemsSource = null;

                cbosPerState.ItemsSource = null;

                cbosResiStatus.ItemsSource = null;

                cbosResiProof.ItemsSource = null;

                cbosIPVDet.ItemsSource = null;

                cbosPanCopyAttch.ItemsSource = null;

                cbosIDProof.ItemsSource = null;

                cbosPanExempted.ItemsSource = null;

                cbosPanExemptCategory.ItemsSource = null;

                cbosNationality.ItemsSource = null;

                cbosOtherNationality.ItemsSource = null;

                cbopAnnualIncome.ItemsSource = null;

                cbopMaritalStatus.ItemsSource = null;

                cbopPoliticalStatus.ItemsSource = null;

                cbopDocumentSubmitted.ItemsSource = null;

                cbosGender.ItemsSource = null;

                cbosOccupation.ItemsSource = null;

                // Text editors are emptied through Text = "".
                txtsCorrRefID.Text = "";
                txtsPerRefId.Text = "";
                txtsISD.Text = "";
                txstsSTD.Text = "";

                txtpUIDNo.Text = "";
                txtsResi.Text = "";
                txtsOfficeNo.Text = "";
                txtsMobile.Text = "";
                txtsFax.Text = "";
                txtsRegNo.Text = "";
                txtsFatherName.Text = "";
                txtsOccuOther.Text = "";
                txtpNetworth.Text = "";

                txtsCorrOthState.Text = "";
                txtsPerOthState.Text = "";
                txtsIPVNameofPerson.Text = "";
                txtsIPVDesignation.Text = "";
                txtsIPVOrgName.Text = "";
                txtsKRABirthPlace.Text = "";

                // The date editors are cleared through their Text as well, not by setting
                // EditValue.
                dtsCorrProofDt.Text = "";
                dtsIpvDate.Text="";
                dtpNetworthDt.Text="";
                dtpsPerProofDt.Text = "";

               
            }
            catch (Exception ex)
            {
                // Logs and swallows the error; editors after the failing one keep their old
                // content.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets how the editors present and restrict input, depending on the mode. In mode "I",
        /// each editor gets a tooltip and a hand cursor, date editors get a day/month/year mask,
        /// and text editors get a regular-expression mask with a placeholder. In any other mode,
        /// the placeholders are emptied and the masks are switched off.
        /// </summary>
        public void NullTextADD()
        {
            try
            {
                if (lc_Mode == "I")
                {

                    // Combo boxes get only a tooltip and a hand cursor here; no mask is set on
                    // them in this branch.
                    cbosCorrAddProofID.SetToolTip(" Second  Holder Correspondence Address Proof ID");
                    cbosCorrAddProofID.Cursor = Cursors.Hand;

                    cbosCorrCountry.SetToolTip(" Second  Holder Correspondence Country ");
                    cbosCorrCountry.Cursor = Cursors.Hand;

                    cbosCorrState.SetToolTip(" Second  Holder Correspondence ");
                    cbosCorrState.Cursor = Cursors.Hand;

                    cbosPerAddProofId.SetToolTip(" Second  Holder Permanent Proof ID");
                    cbosPerAddProofId.Cursor = Cursors.Hand;

                    cbosPerCountry.SetToolTip(" Second  Holder Permanent Country");
                    cbosPerCountry.Cursor = Cursors.Hand;

                    cbosPerState.SetToolTip(" Second  Holder Permanent State");
                    cbosPerState.Cursor = Cursors.Hand;

                    cbosResiStatus.SetToolTip(" Second  Holder Residence Status");
                    cbosResiStatus.Cursor = Cursors.Hand;

                    cbosResiProof.SetToolTip(" Second  Holder Residence Proof");
                    cbosResiProof.Cursor = Cursors.Hand;

                    cbosIPVDet.SetToolTip(" Second  Holder  In Person Verification");
                    cbosIPVDet.Cursor = Cursors.Hand;

                    cbosPanCopyAttch.SetToolTip(" Second  Holder  PAN Copy Attach");
                    cbosPanCopyAttch.Cursor = Cursors.Hand;

                    cbosIDProof.SetToolTip(" Second  Holder ID Proof");
                    cbosIDProof.Cursor = Cursors.Hand;

                    cbosPanExempted.SetToolTip(" Second  Holder  PAN Exempted ");
                    cbosPanExempted.Cursor = Cursors.Hand;

                    cbosPanExemptCategory.SetToolTip(" Second  Holder  PAN Exempted Category");
                    cbosPanExemptCategory.Cursor = Cursors.Hand;

                    cbosNationality.SetToolTip(" Second  Holder Nationality");
                    cbosNationality.Cursor = Cursors.Hand;

                    cbosOtherNationality.SetToolTip(" Second  Holder  Other Nationality");
                    cbosOtherNationality.Cursor = Cursors.Hand;

                    cbopAnnualIncome.SetToolTip(" Second  Holder Annual Income");
                    cbopAnnualIncome.Cursor = Cursors.Hand;

                    cbopMaritalStatus.SetToolTip(" Second  Holder Marital Status");
                    cbopMaritalStatus.Cursor = Cursors.Hand;

                    cbopPoliticalStatus.SetToolTip(" Second  Holder  Politically connected");
                    cbopPoliticalStatus.Cursor = Cursors.Hand;

                    cbopDocumentSubmitted.SetToolTip(" Second  Holder  Document submitted");
                    cbopDocumentSubmitted.Cursor = Cursors.Hand;

                    cbosGender.SetToolTip(" Second  Holder Gender");
                    cbosGender.Cursor = Cursors.Hand;

                    cbosOccupation.SetToolTip(" Second  Holder  Occupation");
                    cbosOccupation.Cursor = Cursors.Hand;

                    dtpNetworthDt.Cursor = Cursors.Hand;
                    // The DateTime mask "dd/MM/yyyy" matches the layout FillDetails parses.
                    // MaskUseAsDisplayFormat shows the value in the same layout when the editor is
                    // not being edited.
                    dtpNetworthDt.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                    dtpNetworthDt.Mask = "dd/MM/yyyy";
                    dtpNetworthDt.MaskUseAsDisplayFormat = true;
                    dtpNetworthDt.SetToolTip(" Second  Holder  Networth Date");

                    dtsIpvDate.Cursor = Cursors.Hand;
                    dtsIpvDate.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                    dtsIpvDate.Mask = "dd/MM/yyyy";
                    dtsIpvDate.MaskUseAsDisplayFormat = true;
                    dtsIpvDate.SetToolTip(" Second  Holder In Person Verification");

                    dtsCorrProofDt.Cursor = Cursors.Hand;
                    dtsCorrProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                    dtsCorrProofDt.Mask = "dd/MM/yyyy";
                    dtsCorrProofDt.MaskUseAsDisplayFormat = true;
                    dtsCorrProofDt.SetToolTip(" Second  Holder  Corressponence Proof Date");

                    dtpsPerProofDt.Cursor = Cursors.Hand;
                    dtpsPerProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.DateTime;
                    dtpsPerProofDt.Mask = "dd/MM/yyyy";
                    dtpsPerProofDt.MaskUseAsDisplayFormat = true;
                    dtpsPerProofDt.SetToolTip(" Second  Holder  Permanent Proof Date");

                    // NullText is the placeholder shown while the editor is empty, and
                    // AllowNullInput lets the user leave the field empty despite the mask.
                    txtsCorrRefID.NullText = "Reference ID";
                    txtsCorrRefID.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // This mask accepts 1 to 20 upper-case letters or digits: "AB12" fits, while a
                    // lower-case letter or a 21st character is refused.
                    txtsCorrRefID.Mask = "[A-Z0-9]{1,20}";
                    txtsCorrRefID.AllowNullInput = true;
                    txtsCorrRefID.MaskUseAsDisplayFormat = true;
                    txtsCorrRefID.SetToolTip(" Second  Holder Correspondence Reference ID");
                    txtsCorrRefID.Cursor = Cursors.Hand;

                    txtsPerRefId.NullText = "Reference ID";
                    txtsPerRefId.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtsPerRefId.Mask = "[A-Z0-9]{1,20}";
                    txtsPerRefId.AllowNullInput = true;
                    txtsPerRefId.MaskUseAsDisplayFormat = true;
                    txtsPerRefId.SetToolTip(" Second  Holder Permanent Reference ID");
                    txtsPerRefId.Cursor = Cursors.Hand;

                    txtsISD.NullText = "ISD Details";
                    txtsISD.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // ISD and STD fields accept 2 to 4 digits, so "12" and "1234" fit, but a
                    // single digit does not complete the mask.
                    txtsISD.Mask = "\\d{2,4}";
                    txtsISD.AllowNullInput = true;
                    txtsISD.MaskUseAsDisplayFormat = true;
                    txtsISD.SetToolTip(" Second  Holder Permanent ISD ID");
                    txtsISD.Cursor = Cursors.Hand;

                    txstsSTD.NullText = "STD Details";
                    txstsSTD.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txstsSTD.Mask = "\\d{2,4}";
                    txstsSTD.AllowNullInput = true;
                    txstsSTD.MaskUseAsDisplayFormat = true;
                    txstsSTD.SetToolTip(" Second  Holder Permanent STD Details");
                    txstsSTD.Cursor = Cursors.Hand;

                    txtpUIDNo.NullText = "UID Details";
                    txtpUIDNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The UID field requires exactly 12 digits; an entry of 11 digits does not
                    // complete the mask.
                    txtpUIDNo.Mask = "\\d{12}";
                    txtpUIDNo.AllowNullInput = true;
                    txtpUIDNo.MaskUseAsDisplayFormat = true;
                    txtpUIDNo.SetToolTip(" Second  Holder Permanent UID Details");
                    txtpUIDNo.Cursor = Cursors.Hand;

                    txtsResi.NullText = "Residence Number";
                    txtsResi.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Residence, office and fax numbers share an exact 8-digit mask; the mobile
                    // mask below needs exactly 10 digits.
                    txtsResi.Mask = "\\d{8}";
                    txtsResi.AllowNullInput = true;
                    txtsResi.MaskUseAsDisplayFormat = true;
                    txtsResi.SetToolTip(" Second  Holder Residence No");
                    txtsResi.Cursor = Cursors.Hand;

                    txtsOfficeNo.NullText = "Office Number";
                    txtsOfficeNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtsOfficeNo.Mask = "\\d{8}";
                    txtsOfficeNo.AllowNullInput = true;
                    txtsOfficeNo.MaskUseAsDisplayFormat = true;
                    txtsOfficeNo.SetToolTip(" Second  Holder Office No");
                    txtsOfficeNo.Cursor = Cursors.Hand;

                    txtsMobile.NullText = "Mobile Number";
                    txtsMobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtsMobile.Mask = "\\d{10}";
                    txtsMobile.AllowNullInput = true;
                    txtsMobile.MaskUseAsDisplayFormat = true;
                    txtsMobile.SetToolTip(" Second  Holder Mobile Details");
                    txtsMobile.Cursor = Cursors.Hand;

                    txtsFax.NullText = "Fax Number";
                    txtsFax.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtsFax.Mask = "\\d{8}";
                    txtsFax.AllowNullInput = true;
                    txtsFax.MaskUseAsDisplayFormat = true;
                    txtsFax.SetToolTip(" Second  Holder Fax No");
                    txtsFax.Cursor = Cursors.Hand;                   

                    txtsRegNo.NullText = "Registration No.";
                    txtsRegNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The registration number takes 1 to 50 upper-case letters or digits, with no
                    // spaces.
                    txtsRegNo.Mask = "[A-Z0-9]{1,50}";
                    txtsRegNo.AllowNullInput = true;
                    txtsRegNo.MaskUseAsDisplayFormat = true;
                    txtsRegNo.SetToolTip(" Second  Holder Registration No");
                    txtsRegNo.Cursor = Cursors.Hand;                   

                    txtsFatherName.NullText = "Father's Name";
                    txtsFatherName.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Father's name and other occupation allow only upper-case letters and spaces,
                    // up to 50 and 40 characters respectively; digits are refused.
                    txtsFatherName.Mask = "[A-Z ]{1,50}";
                    txtsFatherName.AllowNullInput = true;
                    txtsFatherName.MaskUseAsDisplayFormat = true;
                    txtsFatherName.SetToolTip(" Second  Holder Father Name");
                    txtsFatherName.Cursor = Cursors.Hand;                   

                    txtsOccuOther.NullText = "Occupation Other";
                    txtsOccuOther.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtsOccuOther.Mask = "[A-Z ]{1,40}";
                    txtsOccuOther.AllowNullInput = true;
                    txtsOccuOther.MaskUseAsDisplayFormat = true;
                    txtsOccuOther.SetToolTip(" Second  Holder Other Occupation ");
                    txtsOccuOther.Cursor = Cursors.Hand;                   

                    txtpNetworth.NullText = "Networth Details";
                    txtpNetworth.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Net worth takes 1 to 28 digits with no decimal point or separators, so a
                    // value such as "1500.50" cannot be typed.
                    txtpNetworth.Mask = "\\d{1,28}";
                    txtpNetworth.AllowNullInput = true;
                    txtpNetworth.MaskUseAsDisplayFormat = true;
                    txtpNetworth.SetToolTip(" Second  Holder Networth");
                    txtpNetworth.Cursor = Cursors.Hand;                   

                    txtsCorrOthState.NullText = "Other State";
                    txtsCorrOthState.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The other-state fields allow only upper-case letters, with no spaces, up to
                    // 20 characters; ReadOnlyFalse keeps them locked in every mode.
                    txtsCorrOthState.Mask = "[A-Z]{1,20}";
                    txtsCorrOthState.AllowNullInput = true;
                    txtsCorrOthState.MaskUseAsDisplayFormat = true;
                    txtsCorrOthState.SetToolTip(" Second  Holder Other State Details");
                    txtsCorrOthState.Cursor = Cursors.Hand;                   

                    txtsPerOthState.NullText = "Other State";
                    txtsPerOthState.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtsPerOthState.Mask = "[A-Z]{1,20}";
                    txtsPerOthState.AllowNullInput = true;
                    txtsPerOthState.MaskUseAsDisplayFormat = true;
                    txtsPerOthState.SetToolTip(" Second  Holder Permanent State Details");
                    txtsPerOthState.Cursor = Cursors.Hand;                   

                    txtsIPVNameofPerson.NullText = "Name of Person";
                    txtsIPVNameofPerson.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The three verification fields get masks even though ReadOnlyFalse locks
                    // them. Designation allows no spaces, name allows letters and spaces up to 30,
                    // and organization also allows digits, up to 70 characters.
                    txtsIPVNameofPerson.Mask = "[A-Z ]{1,30}";
                    txtsIPVNameofPerson.AllowNullInput = true;
                    txtsIPVNameofPerson.MaskUseAsDisplayFormat = true;
                    txtsIPVNameofPerson.SetToolTip("Name of Person doing In Person Verification");
                    txtsIPVNameofPerson.Cursor = Cursors.Hand;                   

                    txtsIPVDesignation.NullText = "Designation";
                    txtsIPVDesignation.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtsIPVDesignation.Mask = "[A-Z]{1,20}";
                    txtsIPVDesignation.AllowNullInput = true;
                    txtsIPVDesignation.MaskUseAsDisplayFormat = true;
                    txtsIPVDesignation.SetToolTip(" Designaton of Person doing In Person Verification");
                    txtsIPVDesignation.Cursor = Cursors.Hand;                   

                    txtsIPVOrgName.NullText = "Org. Name";
                    txtsIPVOrgName.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtsIPVOrgName.Mask = "[A-Z0-9 ]{1,70}";
                    txtsIPVOrgName.AllowNullInput = true;
                    txtsIPVOrgName.MaskUseAsDisplayFormat = true;
                    txtsIPVOrgName.SetToolTip(" Name of the Organization where In Person Verification is done");
                    txtsIPVOrgName.Cursor = Cursors.Hand;                   

                    txtsKRABirthPlace.NullText = "Place of Birth";
                    txtsKRABirthPlace.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // Birth place allows upper-case letters, spaces and digits, up to 50
                    // characters.
                    txtsKRABirthPlace.Mask = "[A-Z 0-9]{1,50}";
                    txtsKRABirthPlace.AllowNullInput = true;
                    txtsKRABirthPlace.MaskUseAsDisplayFormat = true;
                    txtsKRABirthPlace.SetToolTip(" KRA 2nd Holder Place of Birth");
                    txtsKRABirthPlace.Cursor = Cursors.Hand;

                }
                else
                {
                    // Outside mode "I", every placeholder is emptied, so an empty editor shows
                    // nothing at all.
                    cbosCorrAddProofID.NullText = "";
                    cbosCorrCountry.NullText = "";
                    cbosCorrState.NullText = "";
                    cbosPerAddProofId.NullText = "";
                    cbosPerCountry.NullText = "";
                    cbosPerState.NullText = "";
                    cbosResiStatus.NullText = "";
                    cbosResiProof.NullText = "";
                    cbosIPVDet.NullText = "";
                    cbosPanCopyAttch.NullText = "";
                    cbosIDProof.NullText = "";
                    cbosPanExempted.NullText = "";
                    cbosPanExemptCategory.NullText = "";
                    cbosNationality.NullText = "";
                    cbosOtherNationality.NullText = "";
                    cbopAnnualIncome.NullText = "";
                    cbopMaritalStatus.NullText = "";
                    cbopPoliticalStatus.NullText = "";
                    cbopDocumentSubmitted.NullText = "";
                    cbosGender.NullText = "";
                    cbosOccupation.NullText = "";

                    dtpNetworthDt.NullText = "";
                    dtsIpvDate.NullText = "";
                    dtsCorrProofDt.NullText = "";
                    dtpsPerProofDt.NullText = "";

                    txtsCorrRefID.NullText = "";
                    txtsPerRefId.NullText = "";
                    txtsISD.NullText = "";
                    txstsSTD.NullText = "";

                    txtpUIDNo.NullText = "";
                    txtsResi.NullText = "";
                    txtsOfficeNo.NullText = "";
                    txtsMobile.NullText = "";
                    txtsFax.NullText = "";
                    txtsRegNo.NullText = "";
                    txtsFatherName.NullText = "";
                    txtsOccuOther.NullText = "";
                    txtpNetworth.NullText = "";

                    txtsCorrOthState.NullText = "";
                    txtsPerOthState.NullText = "";
                    txtsPerOthState.NullText = "";
                    txtsIPVNameofPerson.NullText = "";
                    txtsIPVDesignation.NullText = "";
                    txtsIPVOrgName.NullText = "";
                    txtsKRABirthPlace.NullText = "";

                    // Mask placeholder characters are hidden for every editor before the masks
                    // themselves are switched off below.
                    cbosCorrAddProofID.MaskShowPlaceHolders = false;
                    cbosCorrCountry.MaskShowPlaceHolders = false;
                    cbosCorrState.MaskShowPlaceHolders = false;
                    cbosPerAddProofId.MaskShowPlaceHolders = false;
                    cbosPerCountry.MaskShowPlaceHolders = false;
                    cbosPerState.MaskShowPlaceHolders = false;
                    cbosResiStatus.MaskShowPlaceHolders = false;
                    cbosResiProof.MaskShowPlaceHolders = false;
                    cbosIPVDet.MaskShowPlaceHolders = false;
                    cbosPanCopyAttch.MaskShowPlaceHolders = false;
                    cbosIDProof.MaskShowPlaceHolders = false;
                    cbosPanExempted.MaskShowPlaceHolders = false;
                    cbosPanExemptCategory.MaskShowPlaceHolders = false;
                    cbosNationality.MaskShowPlaceHolders = false;
                    cbosOtherNationality.MaskShowPlaceHolders = false;
                    cbopAnnualIncome.MaskShowPlaceHolders = false;
                    cbopMaritalStatus.MaskShowPlaceHolders = false;
                    cbopPoliticalStatus.MaskShowPlaceHolders = false;
                    cbopDocumentSubmitted.MaskShowPlaceHolders = false;
                    cbosGender.MaskShowPlaceHolders = false;
                    cbosOccupation.MaskShowPlaceHolders = false;
                    dtpNetworthDt.MaskShowPlaceHolders = false;
                    dtsIpvDate.MaskShowPlaceHolders = false;
                    dtsCorrProofDt.MaskShowPlaceHolders = false;
                    dtpsPerProofDt.MaskShowPlaceHolders = false;
                    txtsCorrRefID.MaskShowPlaceHolders = false;
                    txtsPerRefId.MaskShowPlaceHolders = false;
                    txtsISD.MaskShowPlaceHolders = false;
                    txstsSTD.MaskShowPlaceHolders = false;
                    txtpUIDNo.MaskShowPlaceHolders = false;
                    txtsResi.MaskShowPlaceHolders = false;
                    txtsOfficeNo.MaskShowPlaceHolders = false;
                    txtsMobile.MaskShowPlaceHolders = false;
                    txtsFax.MaskShowPlaceHolders = false;
                    txtsRegNo.MaskShowPlaceHolders = false;
                    txtsFatherName.MaskShowPlaceHolders = false;
                    txtsOccuOther.MaskShowPlaceHolders = false;
                    txtpNetworth.MaskShowPlaceHolders = false;
                    txtsCorrOthState.MaskShowPlaceHolders = false;
                    txtsPerOthState.MaskShowPlaceHolders = false;
                    txtsPerOthState.MaskShowPlaceHolders = false;
                    txtsIPVNameofPerson.MaskShowPlaceHolders = false;
                    txtsIPVDesignation.MaskShowPlaceHolders = false;
                    txtsIPVOrgName.MaskShowPlaceHolders = false;
                    txtsKRABirthPlace.MaskShowPlaceHolders = false;


                    // MaskType None removes the input restrictions, so these editors show and
                    // accept text without any mask formatting.
                    cbosCorrAddProofID.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosCorrCountry.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosCorrState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosPerAddProofId.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosPerCountry.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosPerState.MaskType =DevExpress.Xpf.Editors.MaskType.None;
                    cbosResiStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosResiProof.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosIPVDet.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosPanCopyAttch.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosIDProof.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosPanExempted.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosPanExemptCategory.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosNationality.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosOtherNationality.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbopAnnualIncome.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbopMaritalStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbopPoliticalStatus.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbopDocumentSubmitted.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosGender.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    cbosOccupation.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpNetworthDt.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtsIpvDate.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtsCorrProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    dtpsPerProofDt.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsCorrRefID.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsPerRefId.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsISD.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txstsSTD.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtpUIDNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsResi.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsOfficeNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsMobile.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsFax.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsRegNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsFatherName.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsOccuOther.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtpNetworth.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsCorrOthState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsPerOthState.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsIPVNameofPerson.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsIPVDesignation.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsIPVOrgName.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtsKRABirthPlace.MaskType = DevExpress.Xpf.Editors.MaskType.None;

                }

            }
            catch (Exception ex)
            {
                // Logs and swallows the error; editors after the failing one keep their earlier
                // mask and placeholder settings.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }



        #region IBaseControl Members

        /// <summary>
        /// Part of IBaseControl; this control always reports an empty title.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        /// <summary>
        /// This control names no control for initial focus; the property always returns null.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Releases nothing; the service clients created in FillDetails and ReadOnlyFalse are local
        /// variables and are not kept by this class.
        /// </summary>
        public void Dispose()
        {

        }

        #endregion
    }
}
