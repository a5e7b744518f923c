/*
 * Code-behind for a form that edits one client's KraClientDetailsSC record, which it holds as
 * LayoutRoot's data context. FillDetails binds the flag combos and asks the master service for
 * lookup lists, and that request's completion handler fills the lookup editors. getRecord asks for
 * the saved record; its handler replaces the context and narrows four lookups to the saved entry.
 * The PopupClosed, SelectedIndexChanged and EditValueChanged handlers copy the user's choices back
 * into the context, and most of them act only while UserAction.CrudState reads "Inserted" or
 * "Updated". Dispose aborts the shared proxy, detaches the handlers and clears the controls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;
using Model;
using System.Runtime.Serialization;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for KRADetailsI.xaml
    /// </summary>
    [DataContract]
    public partial class KRADetailsI : BaseControl, IBaseControl
    {
        #region "KRADetailsIContext"

        /// <summary>
        /// The record lives in LayoutRoot.DataContext, so every XAML binding under LayoutRoot reads
        /// and writes this same object. The getter casts, so a DataContext of another type would
        /// throw InvalidCastException, and a null DataContext returns null.
        /// </summary>
        public KraClientDetailsSC KRADetails1Context
        {
            get { return (KraClientDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }

        #endregion "KRADetailsIContext"

        #region Property

        /// <summary>
        /// Cast once from Application.Current. getRecord's completion handler and Text_Validate
        /// compare its lcLicVal with a fixed literal to decide whether proof-id masking and UID
        /// checks apply.
        /// </summary>
        private App app = (App)Application.Current;

        #endregion Property

        #region Variable

        /// <summary>
        /// One client field serves both the lookup request from FillDetails and the record request
        /// from getRecord. Each of those methods overwrites the field with a new client from
        /// ServiceFactory. Each completion handler unsubscribes from whatever client the field
        /// holds when it runs.
        /// </summary>
        private MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the Flag, FatherSpouseFlag and FatherSpousePrefix lists and the shared
        /// popup-opened behaviour.
        /// </summary>
        StaticCollection _static = new StaticCollection();

        DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings lcdpidcond = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();

        #endregion Variable

        #region ConstructorDeclaration

        public KRADetailsI()
        {
            InitializeComponent();
            // An empty record is attached at once so the bindings have a target before FillDetails
            // or getRecord supplies data.
            KRADetails1Context = new KraClientDetailsSC();
        }

        #endregion ConstructorDeclaration

        #region FillRecord

        /// <summary>
        /// Binds the four yes/no combos to the same Flag list, then starts the asynchronous lookup
        /// request; the lookup editors stay empty until _MasterProxy_getMasterDetailsCompleted
        /// runs. AddClick calls this again on each Inserted or Updated action, which reloads the
        /// lists and replaces any single-entry lists left by the record handler.
        /// </summary>
        public void FillDetails()
        {
            cbcPanExempt.ItemsSource = _static.Flag;
            cbcPanExempt.DisplayMember = "DisplayMember";
            cbcPanExempt.ValueMember = "CValueMember";
            cbcPanCopy.ItemsSource = _static.Flag;
            cbcPanCopy.DisplayMember = "DisplayMember";
            cbcPanCopy.ValueMember = "CValueMember";
            cbcPoliticalExposed.ItemsSource = _static.Flag;
            cbcPoliticalExposed.DisplayMember = "DisplayMember";
            cbcPoliticalExposed.ValueMember = "CValueMember";
            cbcCorpCinFlag.ItemsSource = _static.Flag;
            cbcCorpCinFlag.DisplayMember = "DisplayMember";
            cbcCorpCinFlag.ValueMember = "CValueMember";
            cbcCorpCinFlag.SelectedIndex = 1;//('I') NA
            // A blank political exposure flag becomes "N", so that combo starts on a value instead
            // of empty; an existing value is kept.
            if (KRADetails1Context != null && string.IsNullOrWhiteSpace(KRADetails1Context.CPoliticalExposed)) KRADetails1Context.CPoliticalExposed = "N";
            // The handler is attached before the call starts, and it detaches itself on
            // completion, so repeated calls do not stack handlers on one client.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            // The argument 33 is passed to the service as given. The completion handler reads up
            // to index 46 of the reply, so the reply must hold at least 47 entries.
            _MasterProxy.getMasterDetailsAsync(33, null);
        }
        /// <summary>
        /// To Display AddClick
        /// </summary>
        public void AddClick(string UserAction)
        {
            // An Inserted or Updated action reloads the lookup lists first. The first letter of
            // UserAction then picks the branch: any action beginning with "I" takes the insert
            // path, and any action beginning with "U" takes the update path. A null or empty
            // action returns at the next check, before Substring is reached.
            if (UserAction != null)
                if (UserAction == "Inserted" || UserAction == "Updated")
                    FillDetails();

            if (string.IsNullOrEmpty(UserAction)) return;
            if (UserAction.Substring(0, 1) == "I")
            {
                // On insert, the editors' enabled state is adjusted only when the tab container is
                // not active, but the record is made editable either way.
                if (!_TabContainer.TabActive)
                {
                    if (KRADetails1Context == null) KRADetails1Context = new KraClientDetailsSC();
                    // The exemption category is usable unless the record's Cpanexempted is exactly
                    // "N"; null or any other value enables it.
                    if (KRADetails1Context.Cpanexempted == "N")
                    {
                        leExemptCat.IsEnabled = false;
                    }
                    else
                    {
                        leExemptCat.IsEnabled = true;
                    }
                    // Only an exact "OTHERS" nationality description unlocks txtOther here.
                    // leNationality_PopupClosed compares the upper-cased text instead, so a
                    // mixed-case description unlocks it there but not here.
                    if (KRADetails1Context.Cnationalitydesc == "OTHERS")
                    {
                        txtOther.IsReadOnly = false;
                        txtOther.IsEnabled = true;
                    }
                    else
                    {
                        txtOther.IsReadOnly = true;
                        txtOther.IsEnabled = false;
                    }
                }
                KRADetails1Context.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // The update branch applies the same enable rules without the tab check and
                // without creating a missing context.
                if (KRADetails1Context.Cpanexempted == "N")
                {
                    leExemptCat.IsEnabled = false;
                }
                else
                {
                    leExemptCat.IsEnabled = true;
                }
                if (KRADetails1Context.Cnationalitydesc == "OTHERS")
                {
                    txtOther.IsReadOnly = false;
                    txtOther.IsEnabled = true;
                }
                else
                {
                    txtOther.IsReadOnly = true;
                    txtOther.IsEnabled = false;
                }
                KRADetails1Context.IsReadOnly = false;
                // An update defaults political exposure to "N" only when the loaded record holds
                // no value.
                if (string.IsNullOrWhiteSpace(KRADetails1Context.CPoliticalExposed))
                    KRADetails1Context.CPoliticalExposed = "N";
            }
        }

        /// <summary>
        /// Runs when the lookup request completes. It detaches itself and binds the lookups only
        /// when DeCompressor reports no error and unpacks the reply into a list; otherwise each
        /// editor keeps its current items. Every editor reads a fixed index in that list, so the
        /// server must keep the same order.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            List<ListContainer> objCollection = null;
            // The loading state is cleared before the error check, so a failed request also clears
            // it.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null)
                && DeCompressor.Execute<List<ListContainer>>(e.Result, out objCollection, false))
            {
                // For each lookup, DisplayMember and ValueMember name the description and code
                // properties of its item type. A code already held in the record therefore selects
                // the matching row once the list is bound.
                leExemptCat.ItemsSource = DeCompressor.Execute<List<getKraPanExemptSC>>(objCollection[13].ListItem);
                leExemptCat.DisplayMember = "Cpanexemptdesc";
                leExemptCat.ValueMember = "Cpanexemptcode";

                leResiStatus.ItemsSource = DeCompressor.Execute<List<getResidenceStatusSC>>(objCollection[14].ListItem);
                leResiStatus.DisplayMember = "Cresdstatusdesc";
                leResiStatus.ValueMember = "Cresdstatuscode";

                leNationality.ItemsSource = DeCompressor.Execute<List<getNationilitylookupSC>>(objCollection[15].ListItem);
                leNationality.DisplayMember = "Cnationalitydesc";
                leNationality.ValueMember = "Cnationalitycode";

                leNriAddProof.ItemsSource = DeCompressor.Execute<List<getKraNriProofSC>>(objCollection[16].ListItem);
                leNriAddProof.DisplayMember = "Cnriproofdesc";
                leNriAddProof.ValueMember = "Cnriproofcode";

                leAddressProof.ItemsSource = DeCompressor.Execute<List<getKraAddressProofSC>>(objCollection[17].ListItem);
                leAddressProof.DisplayMember = "Caddressproofdesc";
                leAddressProof.ValueMember = "Caddressproofcode";

                leCorrAddressProof.ItemsSource = DeCompressor.Execute<List<getKraCorAddressProofSC>>(objCollection[29].ListItem);
                leCorrAddressProof.DisplayMember = "CCoraddressproofdesc";
                leCorrAddressProof.ValueMember = "CCoraddressproofcode";

                List<getKraOccupationSC> Occupation = DeCompressor.Execute<List<getKraOccupationSC>>(objCollection[18].ListItem);
                // Occupations are sorted by description so the dropdown lists them alphabetically;
                // the other lists keep the server's order.
                leOccupation.ItemsSource = Occupation.OrderBy(i => i.Coccupationdesc).ToList();
                leOccupation.DisplayMember = "Coccupationdesc";
                leOccupation.ValueMember = "Coccupationcode";

                lePolitical.ItemsSource = DeCompressor.Execute<List<getKraPepStatusSC>>(objCollection[19].ListItem);
                lePolitical.DisplayMember = "Cpepstatusdesc";
                lePolitical.ValueMember = "Cpepstatuscode";

                leDocSubmission.ItemsSource = DeCompressor.Execute<List<getKraDocSubmissionSC>>(objCollection[20].ListItem);
                leDocSubmission.DisplayMember = "Cdocsubmissiondesc";
                leDocSubmission.ValueMember = "Cdocsubmissioncode";

                leCompanyStatus.ItemsSource = DeCompressor.Execute<List<getKraCompanyStatusSC>>(objCollection[21].ListItem);
                leCompanyStatus.ValueMember = "Ccompanycode";
                leCompanyStatus.DisplayMember = "Ccompanydesc";


                lePanRelation.ItemsSource = DeCompressor.Execute<List<getKraPanRelationSC>>(objCollection[22].ListItem);
                lePanRelation.DisplayMember = "Crelationshipdesc";
                // The relationship lookup uses Nrelationshipcode as its value, and
                // lePanRelation_SelectedIndexChanged copies that same property into
                // Cmasterrelatioshipcode.
                lePanRelation.ValueMember = "Nrelationshipcode";


                leIDProof.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(objCollection[24].ListItem);
                leIDProof.DisplayMember = "Cidproofdesc";
                leIDProof.ValueMember = "Cidproofcode";


                // txtOther is a lookup editor too. Its items carry a Ccountry code, which
                // txtOther_PopupClosed stores in Cothercountrycode.
                txtOther.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(objCollection[33].ListItem);
                txtOther.ValueMember = "Ccountry";
                txtOther.DisplayMember = "Cdescription";

                leKRAStatus.ItemsSource = DeCompressor.Execute<List<getKRAStatusSC>>(objCollection[46].ListItem);
                leKRAStatus.DisplayMember = "cKRAstatusdesc";
                leKRAStatus.ValueMember = "cKRAstatuscode";
            }
        }
        #endregion FillDetails

        #region getRecord

        /// <summary>
        /// Loads one saved record for a client; a null or empty Clientcode does nothing. The
        /// context is reset to an empty record before the request, so the form shows blank fields
        /// until the reply arrives, not the previous client's data.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The loading indicator is raised only when the tab container is not active, but
                // the handler clears it either way.
                if (!_TabContainer.TabActive) IsLoading = true;
                KRADetails1Context = new KraClientDetailsSC();
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getKRADetailsICompleted += new EventHandler<getKRADetailsICompletedEventArgs>(_MasterProxy_getKRADetailsICompleted);
                _MasterProxy.getKRADetailsIAsync(RecordNo, Clientcode, null);
            }
        }

        /// <summary>
        /// Completion of getRecord's request. With at least one row, it takes the first row as the
        /// context, masks proof ids when the licence literal matches, and narrows four lookups to
        /// the saved entry. With no rows, the empty record set by getRecord stays. In both cases,
        /// once the reply decodes, the political display text and the read-only state are set.
        /// </summary>
        void _MasterProxy_getKRADetailsICompleted(object sender, getKRADetailsICompletedEventArgs e)
        {
            List<KraClientDetailsSC> objKRADetails1 = null;
            IsLoading = false;
            _MasterProxy.getKRADetailsICompleted -= new EventHandler<getKRADetailsICompletedEventArgs>(_MasterProxy_getKRADetailsICompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null)
                && DeCompressor.Execute<List<KraClientDetailsSC>>(e.Result, out objKRADetails1))
            {
                if (objKRADetails1 != null && objKRADetails1.Count > 0)
                {
                    if (app.lcLicVal == "UTI-000001")
                    {
                        // For proof code "31", the reference id is masked for display. A value
                        // that is 12 characters after trimming keeps its first 2 and last 4
                        // characters: "123456789012" gives "12" padded to "12******" plus "9012",
                        // so "12******9012". A null or empty id shows a single space, and any
                        // other length is shown unmasked.
                        if (objKRADetails1[0].Caddressproofcode == "31") objKRADetails1[0].Maskedaddressproofrefid = string.IsNullOrEmpty(objKRADetails1[0].Caddressproofrefid) ? " " : objKRADetails1[0].Caddressproofrefid.Trim().Length == 12 ? objKRADetails1[0].Caddressproofrefid.Substring(0, 2).PadRight(8, '*') + objKRADetails1[0].Caddressproofrefid.Substring(8, 4) : objKRADetails1[0].Caddressproofrefid;
                        // The same masking applies to the second proof id: it is keyed on
                        // Cperaddressproofcode and reads Cpfraddressproofrefid.
                        if (objKRADetails1[0].Cperaddressproofcode == "31") objKRADetails1[0].Maskedpfraddressproofrefid = string.IsNullOrEmpty(objKRADetails1[0].Cpfraddressproofrefid) ? " " : objKRADetails1[0].Cpfraddressproofrefid.Trim().Length == 12 ? objKRADetails1[0].Cpfraddressproofrefid.Substring(0, 2).PadRight(8, '*') + objKRADetails1[0].Cpfraddressproofrefid.Substring(8, 4) : objKRADetails1[0].Cpfraddressproofrefid;
                    }

                    // From here the bindings show the loaded row, and the Masked fields set above
                    // travel with it.
                    KRADetails1Context = objKRADetails1[0];

                    // Each of these four lookups gets a one-item list built from the record's own
                    // code and description, so the saved value displays. This replaces the full
                    // list bound by the lookup handler, and the full choices return only when
                    // FillDetails runs again.
                    List<getKraCorAddressProofSC> objProof = new List<getKraCorAddressProofSC>();
                    objProof.Add(new getKraCorAddressProofSC
                    {
                        CCoraddressproofdesc = objKRADetails1[0].CCoraddressproofdesc,
                        CCoraddressproofcode = objKRADetails1[0].CCoraddressproofcode
                    });
                    leCorrAddressProof.ItemsSource = objProof;

                    List<getKraAddressProofSC> objProof1 = new List<getKraAddressProofSC>();
                    objProof1.Add(new getKraAddressProofSC
                    {
                        Caddressproofdesc = objKRADetails1[0].Caddressproofdesc,
                        Caddressproofcode = objKRADetails1[0].Caddressproofcode
                    });
                    leAddressProof.ItemsSource = objProof1;

                    List<getKraOccupationSC> objoccu1 = new List<getKraOccupationSC>();
                    objoccu1.Add(new getKraOccupationSC
                    {
                        Coccupationdesc = objKRADetails1[0].Coccupationdesc,
                        Coccupationcode = objKRADetails1[0].Coccupationcode
                    });
                    leOccupation.ItemsSource = objoccu1;
                    KRADetails1Context.Ccompanycode = objKRADetails1[0].Ccompanycode;

                    List<getResidenceStatusSC> res = new List<getResidenceStatusSC>();
                    res.Add(new getResidenceStatusSC
                    {
                        Cresdstatuscode = objKRADetails1[0].Cresdstatuscode,
                        Cresdstatusdesc = objKRADetails1[0].Cresdstatusdesc
                    });
                    leResiStatus.ItemsSource = res;
                }

                // The political status text comes from two flags. CPoliticalRelation false gives
                // "NA". If it is true, CPoliticalExposed "N" gives "PEP", and any other value,
                // including null, gives "RPEP".
                if (!KRADetails1Context.CPoliticalRelation) lePolitical.Text = "NA";
                else
                {
                    if (KRADetails1Context.CPoliticalExposed == "N") lePolitical.Text = "PEP";
                    else lePolitical.Text = "RPEP";
                }

                // Only an Updated state leaves the loaded record editable; every other state,
                // including Inserted and null, makes it read-only.
                if (UserAction.CrudState == "Updated") KRADetails1Context.IsReadOnly = false;
                else KRADetails1Context.IsReadOnly = true;
            }
        }

        #endregion getRecord

        #region IReadOnly

        /// <summary>
        /// Puts the form into view mode: the record's read-only flag, the free-text occupation, the
        /// exemption category and the other-country editor are all locked. AddClick clears the flag
        /// and recomputes the exemption and other-country states, but it does not unlock the
        /// free-text occupation.
        /// </summary>
        public void IsReadOnly()
        {
            KRADetails1Context.IsReadOnly = true;
            cbcoccupatioothers.IsReadOnly = true;
            leExemptCat.IsEnabled = false;
            txtOther.IsReadOnly = true;
            txtOther.IsEnabled = false;
        }
        #endregion IReadOnly

        #region Methods

        #region PopupOpenedEvent

        /// <summary>
        /// Dropdowns hooked to this handler forward the event to _static.PopupOpened.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        #endregion

        #region Complany Status_>Popup closed
        /// <summary>
        /// Stores the chosen company code; a blank choice becomes an empty string, and a null
        /// EditValue leaves the code unchanged. This handler does not check the CRUD state.
        /// </summary>
        private void leCompanyStatus_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
                KRADetails1Context.Ccompanycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
        }
        #endregion Complany Status_>Popup closed

        #region leResiStatus_PopupClosed
        /// <summary>
        /// The residence code is stored whatever the CRUD state. The NRI proof editor is toggled
        /// only when a non-blank state is set: a chosen code "R" disables it, and any other code
        /// enables it.
        /// </summary>
        private void leResiStatus_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
                KRADetails1Context.Cresdstatuscode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (e.EditValue != null)
                    {
                        if (e.EditValue.ToString() == "R")
                            leNriAddProof.IsEnabled = false;
                        else
                            leNriAddProof.IsEnabled = true;
                    }
                }
            }
        }
        #endregion leResiStatus_PopupClosed

        #region cbcPoliticalExposed_SelectedIndexChanged
        /// <summary>
        /// Compares the combo's displayed text, not its value, with "Y". "Y" enables the political
        /// status lookup, any other text disables it, and a blank CRUD state changes nothing.
        /// </summary>
        private void cbcPoliticalExposed_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            string cbcPem = cbcPoliticalExposed.Text;
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (cbcPem != null)
                    {
                        if (cbcPem == "Y")
                            lePolitical.IsEnabled = true;
                        else
                            lePolitical.IsEnabled = false;
                    }
                }
            }
        }
        #endregion cbcPoliticalExposed_SelectedIndexChanged

        #region cbcPanExempt_EditValueChanged
        /// <summary>
        /// The exemption category follows the displayed PAN-exempt text: "Y" enables it, anything
        /// else disables it, and nothing happens without a CRUD state.
        /// </summary>
        private void cbcPanExempt_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            string cPEX = cbcPanExempt.Text;
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (cPEX != null)
                    {
                        if (cPEX == "Y")
                            leExemptCat.IsEnabled = true;
                        else
                            leExemptCat.IsEnabled = false;
                    }
                }
            }
        }
        #endregion cbcPanExempt_EditValueChanged

        #region cbcPanCopy_EditValueChanged
        /// <summary>
        /// A "Y" PAN copy rules out exemption: the exempt combo is disabled, Cpanexempted is forced
        /// to "N", and the category lookup is disabled. Any other text re-enables both editors but
        /// does not restore the previous exempt value.
        /// </summary>
        private void cbcPanCopy_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    string cPem = cbcPanCopy.Text;
                    if (cPem != null)
                    {
                        if (cPem == "Y")
                        {
                            cbcPanExempt.IsEnabled = false;
                            KRADetails1Context.Cpanexempted = "N";
                            leExemptCat.IsEnabled = false;
                        }
                        else
                        {
                            cbcPanExempt.IsEnabled = true;
                            leExemptCat.IsEnabled = true;
                        }
                    }
                }
            }
        }
        #endregion cbcPanCopy_EditValueChanged

        #region leCorrAddressProof_PopupClosed
        /// <summary>
        /// Stores the chosen correspondence proof code and copies it into Caddressproofcode, so
        /// both proofs carry one code. The matching description, found in the lookup's current
        /// items, is shown in leAddressProof. With no match, that text stays unchanged, but the
        /// code is still copied.
        /// </summary>
        private void leCorrAddressProof_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                if (KRADetails1Context != null && e.EditValue != null)
                {
                    KRADetails1Context.CCoraddressproofcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    if (leCorrAddressProof != null)
                    {
                        // Both the lookup handler and the record handler assign a
                        // List<getKraCorAddressProofSC> here, which this cast depends on.
                        var corpproof = leCorrAddressProof.ItemsSource as List<getKraCorAddressProofSC>;
                        var BankStatus = corpproof.Where(j => j.CCoraddressproofcode == e.EditValue.ToString()).FirstOrDefault();
                        if (BankStatus != null)
                            leAddressProof.Text = BankStatus.CCoraddressproofdesc;
                        KRADetails1Context.Caddressproofcode = KRADetails1Context.CCoraddressproofcode;
                    }
                }
            }
        }
        #endregion leCorrAddressProof_PopupClosed

        #region txtcorraddproof_EditValueChanged
        /// <summary>
        /// Keeps the two address proof ids in step. The typed value is mirrored into cperproofdesc
        /// and written to both Caddressproofrefid and Cpfraddressproofrefid, with blank text stored
        /// as an empty string.
        /// </summary>
        private void txtcorraddproof_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (KRADetails1Context != null)
                    {
                        cperproofdesc.Text = string.IsNullOrWhiteSpace(txtcorraddproof.Text) ? string.Empty : txtcorraddproof.Text;
                        KRADetails1Context.Caddressproofrefid = string.IsNullOrWhiteSpace(txtcorraddproof.Text) ? string.Empty : txtcorraddproof.Text;
                        KRADetails1Context.Cpfraddressproofrefid = (KRADetails1Context.Caddressproofrefid);
                    }
                }
            }
        }
        #endregion txtcorraddproof_EditValueChanged

        #region dtaddressproofdate_EditValueChanged
        /// <summary>
        /// Mirrors the typed address proof date into dtproofdate as text; blank input becomes an
        /// empty string.
        /// </summary>
        private void dtaddressproofdate_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (KRADetails1Context != null)
                        dtproofdate.Text = string.IsNullOrWhiteSpace(dtaddressproofdate.Text) ? string.Empty : dtaddressproofdate.Text;
                }
            }
        }
        #endregion dtaddressproofdate_EditValueChanged

        #region leAddressProof_PopupClosed
        /// <summary>
        /// Stores the chosen address proof code. The non-short-circuit | in the state test
        /// evaluates both comparisons but gives the same result as ||.
        /// </summary>
        private void leAddressProof_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        KRADetails1Context.Caddressproofcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        #endregion leAddressProof_PopupClosed

        #region leOccupation_PopupClosed
        /// <summary>
        /// Stores the displayed occupation description, not the code;
        /// leOccupation_SelectedIndexChanged stores the code.
        /// </summary>
        private void leOccupation_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        KRADetails1Context.Coccupationdesc = leOccupation.Text;
                    // Occupation code "99" unlocks the free-text occupation field. A null
                    // EditValue locks it.
                    if (e.EditValue != null && e.EditValue.ToString() == "99")
                        cbcoccupatioothers.IsReadOnly = false;
                    else
                        cbcoccupatioothers.IsReadOnly = true;
                }
            }
        }
        #endregion leOccupation_PopupClosed

        #region leNationality_PopupClosed
        /// <summary>
        /// Stores the nationality code, then compares the upper-cased displayed text with "OTHERS".
        /// A match unlocks txtOther. Any other nationality clears txtOther's text and locks it, so
        /// a stale other-country entry does not stay visible.
        /// </summary>
        private void leNationality_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        KRADetails1Context.Cnationalitycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    if (leNationality.Text.ToUpper() == "OTHERS")
                    {
                        txtOther.IsReadOnly = false;
                        txtOther.IsEnabled = true;
                    }
                    else
                    {
                        txtOther.Text = string.Empty;
                        txtOther.IsReadOnly = true;
                        txtOther.IsEnabled = false;
                    }

                }
            }
        }
        #endregion leNationality_PopupClosed

        #region txtpanclientcode_LostFocus
        /// <summary>
        /// Runs on validation but acts only when the value is committed by losing focus. The
        /// relationship lookup opens only for text exactly 10 characters long: "ABCDE1234F" unlocks
        /// it, while 9 or 11 characters lock it.
        /// </summary>
        private void txtpanclientcode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        if (txtpanclientcode.Text.Length == 10) lePanRelation.IsReadOnly = false;
                        else lePanRelation.IsReadOnly = true;
                    }
                }
            }
        }
        #endregion txtpanclientcode_LostFocus

        #region txtentitycode_LostFocus
        /// <summary>
        /// Shows an alert for any typed code other than "I" or "N", then overrides the code from
        /// Clientcode.PanDetail. Its fourth character (index 3) being "P", in either case, gives
        /// "I"; any other character gives "N"; a blank PanDetail gives "I". For "ABCPE1234F", index
        /// 3 is 'P', so the code becomes "I".
        /// </summary>
        private void txtentitycode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        string value = txtentitycode.Text;
                        if (value != null)
                        {
                            if (value != "I" && value != "N")
                                MessageHelper.Show("Invalid Entity Code", "Alert", txtentitycode);
                            if (!string.IsNullOrWhiteSpace(Clientcode.PanDetail))
                            {
                                string pandetail5edt = !string.IsNullOrWhiteSpace(Clientcode.PanDetail) ? Clientcode.PanDetail.Substring(3, 1) : string.Empty;
                                if (pandetail5edt.ToUpper() == "P") KRADetails1Context.Centitycode = "I";
                                else KRADetails1Context.Centitycode = "N";
                            }
                            else KRADetails1Context.Centitycode = "I";
                        }
                    }
                }
            }
        }
        #endregion txtentitycode_LostFocus

        #region leExemptCat_PopupClosed
        /// <summary>
        /// Stores the chosen exemption category. leExemptCat_SelectedIndexChanged writes the same
        /// field from the selected item, so whichever handler runs last sets the value.
        /// </summary>
        private void leExemptCat_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        KRADetails1Context.Cpanexemptcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        #endregion leExemptCat_PopupClosed

        #region leDocSubmission_PopupClosed
        /// <summary>
        /// Stores the chosen document submission code; a blank choice is stored as empty, and a
        /// null EditValue leaves the field unchanged.
        /// </summary>
        private void leDocSubmission_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        KRADetails1Context.Cdocsubmissioncode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        #endregion leDocSubmission_PopupClosed

        #region leIDProof_PopupClosed
        /// <summary>
        /// Stores the chosen ID proof code under the same blank and null rules.
        /// </summary>
        private void leIDProof_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        KRADetails1Context.Cidproofcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        #endregion leIDProof_PopupClosed

        #region lePanRelation_PopupClosed
        /// <summary>
        /// Stores the relationship code. This handler tests IsNullOrEmpty, so a whitespace-only
        /// value is stored as it is, not as an empty string.
        /// </summary>
        private void lePanRelation_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    if (e.EditValue != null)
                        KRADetails1Context.Cmasterrelatioshipcode = !string.IsNullOrEmpty(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
            }
        }
        #endregion lePanRelation_PopupClosed

        #region txtOther_PopupClosed
        /// <summary>
        /// Stores the country code chosen from txtOther's list in Cothercountrycode.
        /// </summary>
        private void txtOther_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    if (e.EditValue != null)
                        KRADetails1Context.Cothercountrycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
        }
        #endregion txtOther_PopupClosed

        #region lePolitical_PopupClosed
        /// <summary>
        /// Stores the chosen political status code; the display text set by the record handler is
        /// not recalculated here.
        /// </summary>
        private void lePolitical_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        KRADetails1Context.Cpepstatuscode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        #endregion lePolitical_PopupClosed

        #region leNriAddProof_PopupClosed
        /// <summary>
        /// Stores the chosen NRI proof code under the usual blank and null rules.
        /// </summary>
        private void leNriAddProof_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        KRADetails1Context.Cnriproofcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        #endregion leNriAddProof_PopupClosed

        #region leExemptCat_SelectedIndexChanged
        /// <summary>
        /// The SelectedIndexChanged handlers share one pattern: the sender is taken as a
        /// LookUpEdit, and when an item is selected, its code property is written to the record. A
        /// selection changed by keyboard or by code therefore also reaches the record. The item is
        /// cast with as to the type bound in the lookup handler.
        /// </summary>
        private void leExemptCat_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Cpanexemptcode = (jk.SelectedItem as getKraPanExemptSC).Cpanexemptcode;
                }
            }
        }
        #endregion leExemptCat_SelectedIndexChanged

        #region leResiStatus_SelectedIndexChanged
        /// <summary>
        /// Writes the residence code from the selected item; unlike leResiStatus_PopupClosed, it
        /// does not toggle the NRI proof editor.
        /// </summary>
        private void leResiStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Cresdstatuscode = (jk.SelectedItem as getResidenceStatusSC).Cresdstatuscode;
                }
            }
        }
        #endregion leResiStatus_SelectedIndexChanged

        #region leNriAddProof_SelectedIndexChanged
        /// <summary>
        /// Writes the NRI proof code from the selected getKraNriProofSC item.
        /// </summary>
        private void leNriAddProof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Cnriproofcode = (jk.SelectedItem as getKraNriProofSC).Cnriproofcode;
                }
            }
        }
        #endregion leNriAddProof_SelectedIndexChanged

        #region leNationality_SelectedIndexChanged
        /// <summary>
        /// Writes the nationality code; the txtOther lock is set only in leNationality_PopupClosed
        /// and AddClick.
        /// </summary>
        private void leNationality_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Cnationalitycode = (jk.SelectedItem as getNationilitylookupSC).Cnationalitycode;
                }
            }
        }
        #endregion leNationality_SelectedIndexChanged

        #region leCompanyStatus_SelectedIndexChanged
        /// <summary>
        /// Writes the company code; leCompanyStatus_PopupClosed writes the same field without a
        /// CRUD-state check.
        /// </summary>
        private void leCompanyStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Ccompanycode = (jk.SelectedItem as getKraCompanyStatusSC).Ccompanycode;
                }
            }
        }
        #endregion leCompanyStatus_SelectedIndexChanged

        #region leIDProof_SelectedIndexChanged
        /// <summary>
        /// Writes the ID proof code from the selected getKraIDProofSC item.
        /// </summary>
        private void leIDProof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Cidproofcode = (jk.SelectedItem as getKraIDProofSC).Cidproofcode;
                }
            }
        }
        #endregion leIDProof_SelectedIndexChanged

        #region leCorrAddressProof_SelectedIndexChanged
        /// <summary>
        /// Writes only the correspondence proof code; the copy into Caddressproofcode happens in
        /// leCorrAddressProof_PopupClosed.
        /// </summary>
        private void leCorrAddressProof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.CCoraddressproofcode = (jk.SelectedItem as getKraCorAddressProofSC).CCoraddressproofcode;
                }
            }
        }
        #endregion leCorrAddressProof_SelectedIndexChanged
        
        #region leAddressProof_SelectedIndexChanged
        /// <summary>
        /// Writes the address proof code, which the correspondence proof popup can also overwrite.
        /// </summary>
        private void leAddressProof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Caddressproofcode = (jk.SelectedItem as getKraAddressProofSC).Caddressproofcode;
                }
            }
        }
        #endregion leAddressProof_SelectedIndexChanged
        
        #region leOccupation_SelectedIndexChanged
        /// <summary>
        /// Writes the occupation code; the description and the free-text rule come from
        /// leOccupation_PopupClosed.
        /// </summary>
        private void leOccupation_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Coccupationcode = (jk.SelectedItem as getKraOccupationSC).Coccupationcode;
                }
            }
        }
        #endregion leOccupation_SelectedIndexChanged
        
        #region leDocSubmission_SelectedIndexChanged
        /// <summary>
        /// Writes the document submission code from the selected item.
        /// </summary>
        private void leDocSubmission_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Cdocsubmissioncode = (jk.SelectedItem as getKraDocSubmissionSC).Cdocsubmissioncode;
                }
            }
        }
        #endregion leDocSubmission_SelectedIndexChanged
        
        #region lePolitical_SelectedIndexChanged
        /// <summary>
        /// Writes the political status code from the selected getKraPepStatusSC item.
        /// </summary>
        private void lePolitical_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Cpepstatuscode = (jk.SelectedItem as getKraPepStatusSC).Cpepstatuscode;
                }
            }
        }
        #endregion lePolitical_SelectedIndexChanged

        #region lePanRelation_SelectedIndexChanged
        /// <summary>
        /// Copies Nrelationshipcode into Cmasterrelatioshipcode, the same property the lookup binds
        /// as its value.
        /// </summary>
        private void lePanRelation_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var jk = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (jk.SelectedItem != null)
                        KRADetails1Context.Cmasterrelatioshipcode = (jk.SelectedItem as getKraPanRelationSC).Nrelationshipcode;
                }
            }
        }

        #endregion lePanRelation_SelectedIndexChanged
      
        #region cbcFatherSpouse_SelectedIndexChanged
        /// <summary>
        /// Turns the displayed father/spouse choice into its stored code through
        /// ReturnNumFatherSpouseCode; a missing context skips the write.
        /// </summary>
        private void cbcFatherSpouse_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (KRADetails1Context != null)
                    {
                        ComboBoxSource FatherSpouseFlag = _static.FatherSpouseFlag;
                        KRADetails1Context.CFatherSpouseCode = ReturnNumFatherSpouseCode(cbcFatherSpouse.Text);
                    }
                }
            }
        }
        #endregion cbcFatherSpouse_SelectedIndexChanged

        #region cbcPreFix_SelectedIndexChanged
        /// <summary>
        /// Stores the selected prefix's CValueMember, not its displayed text; with no selection,
        /// CPreFix stays unchanged.
        /// </summary>
        private void cbcPreFix_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (KRADetails1Context != null)
                    {
                        ComboBoxSource FatherSpousePrefix = _static.FatherSpousePrefix;
                        if (cbcPreFix.SelectedItem != null)
                        {
                            string edittext = ((ComboBoxData)(cbcPreFix.SelectedItem)).CValueMember;
                            KRADetails1Context.CPreFix = edittext;
                        }
                    }
                }
            }
        }
        #endregion cbcPreFix_SelectedIndexChanged

        #region ReturnNumFatherSpouseCode
        /// <summary>
        /// Maps the exact text "Father" to "1" and "Spouse" to "2". Any other text, including a
        /// different case or null, gives an empty string.
        /// </summary>
        public string ReturnNumFatherSpouseCode(string Value)
        {
            string strCode = string.Empty;
            switch (Value)
            {
                case "Father":
                    strCode = "1";
                    break;
                case "Spouse":
                    strCode = "2";
                    break;
            }
            return strCode;
        }
        #endregion ReturnNumFatherSpouseCode

        #region UID Validation
        /// <summary>
        /// UID check for the two address proof id editors. It applies only with a non-empty CRUD
        /// state, a matching licence literal and a lost-focus commit. For the editor whose proof
        /// code is "31", the value must be all digits and exactly 12 long to be stored; otherwise
        /// an error is shown and the editor is cleared.
        /// </summary>
        private void Text_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                var txtbox = (System.Windows.Controls.Control)sender;
                if (app.lcLicVal == "UTI-000001" && e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && e.UpdateSource.ToString() == "LostFocus")
                {
                    if (e.Value != null)
                    {
                        if ((txtbox) is DevExpress.Xpf.Editors.TextEdit)
                        {
                            var WhicTxt = (DevExpress.Xpf.Editors.TextEdit)txtbox;
                            if (WhicTxt.Name == "txtcorraddproof")
                            {
                                if (KRADetails1Context.Caddressproofcode == "31")
                                {
                                    // A value with any non-digit, such as "1234-5678-9012", fails
                                    // here. An empty string passes this test, because All is true
                                    // when there are no characters, and is then rejected by the
                                    // length check.
                                    if (!e.Value.ToString().All(char.IsDigit))
                                    {
                                        MessageHelper.Show("Enter Valid UID", "Error", txtcorraddproof);
                                        txtcorraddproof.Text = "";
                                    }
                                    else
                                    {
                                        // Eleven digits, such as "12345678901", fail here and
                                        // clear the editor; twelve digits are stored.
                                        if (e.Value.ToString().Length == 12)
                                        {
                                            // ReferenceEquals compares object identity, so the
                                            // value is stored unless the record already holds that
                                            // very string instance.
                                            if (!ReferenceEquals(KRADetails1Context.Caddressproofrefid, e.Value))
                                                KRADetails1Context.Caddressproofrefid = e.Value.ToString();
                                        }
                                        else
                                        {
                                            MessageHelper.Show("UID must be 12 digit", "Error", txtcorraddproof);
                                            txtcorraddproof.Text = "";
                                        }
                                    }
                                }
                            }
                            else if (WhicTxt.Name == "cperproofdesc")
                            {
                                // The second editor follows the same rules, keyed on
                                // Cperaddressproofcode and writing Cpfraddressproofrefid.
                                if (KRADetails1Context.Cperaddressproofcode == "31")
                                {
                                    if (!e.Value.ToString().All(char.IsDigit))
                                    {
                                        MessageHelper.Show("Enter Valid UID", "Error", cperproofdesc);
                                        cperproofdesc.Text = "";
                                    }
                                    else
                                    {
                                        if (e.Value.ToString().Length == 12)
                                        {
                                            if (!ReferenceEquals(KRADetails1Context.Cpfraddressproofrefid, e.Value))
                                                KRADetails1Context.Cpfraddressproofrefid = e.Value.ToString();
                                        }
                                        else
                                        {
                                            MessageHelper.Show("UID must be 12 digit", "Error", cperproofdesc);
                                            cperproofdesc.Text = "";
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }
        #endregion UID Validation

        #endregion Methods

        #region IBaseControl Members

        /// <summary>
        /// Title reported through IBaseControl.
        /// </summary>
        public string GetTitle()
        {
            return "KRA Details I";
        }

        /// <summary>
        /// The entity code editor receives default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return txtentitycode; }
        }

        /// <summary>
        /// Last call on the control. It aborts the shared client, detaches the handlers, clears
        /// bindings, masks, tooltips, texts and item sources, and drops the control references.
        /// KRADetails1Context reads LayoutRoot, which is nulled at the end, so the control cannot
        /// be used afterwards.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // Abort ends any outstanding request, and removing both completion handlers keeps
                // a late completion from reaching this control through the client.
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getKRADetailsICompleted -= new EventHandler<getKRADetailsICompletedEventArgs>(_MasterProxy_getKRADetailsICompleted);
                _MasterProxy = null;
            }
            // Removing a handler that is no longer attached does nothing, so the lines that remove
            // the same handler twice have no further effect.
            leCompanyStatus.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leCompanyStatus_PopupClosed);
            leCorrAddressProof.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leCorrAddressProof_PopupClosed);
            leResiStatus.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leResiStatus_PopupClosed);
            cbcPoliticalExposed.SelectedIndexChanged -= new RoutedEventHandler(cbcPoliticalExposed_SelectedIndexChanged);
            txtentitycode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtentitycode_LostFocus);
            cbcPanCopy.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(cbcPanCopy_EditValueChanged);
            leExemptCat.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leExemptCat_PopupClosed);
            leExemptCat.SelectedIndexChanged -= new RoutedEventHandler(leExemptCat_SelectedIndexChanged);
            leResiStatus.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leResiStatus_PopupClosed);
            leResiStatus.SelectedIndexChanged -= new RoutedEventHandler(leResiStatus_SelectedIndexChanged);
            leNriAddProof.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leNriAddProof_PopupClosed);
            leNriAddProof.SelectedIndexChanged -= new RoutedEventHandler(leNriAddProof_SelectedIndexChanged);
            cbcFatherSpouse.SelectedIndexChanged -= new RoutedEventHandler(cbcFatherSpouse_SelectedIndexChanged);
            cbcPreFix.SelectedIndexChanged -= new RoutedEventHandler(cbcPreFix_SelectedIndexChanged);
            leNationality.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leNationality_PopupClosed);
            leNationality.SelectedIndexChanged -= new RoutedEventHandler(leNationality_SelectedIndexChanged);
            txtOther.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(txtOther_PopupClosed);
            leCompanyStatus.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leCompanyStatus_PopupClosed);
            leCompanyStatus.SelectedIndexChanged -= new RoutedEventHandler(leCompanyStatus_SelectedIndexChanged);
            leIDProof.SelectedIndexChanged -= new RoutedEventHandler(leIDProof_SelectedIndexChanged);
            leIDProof.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leIDProof_PopupClosed);
            leCorrAddressProof.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leCorrAddressProof_PopupClosed);
            leCorrAddressProof.SelectedIndexChanged -= new RoutedEventHandler(leCorrAddressProof_SelectedIndexChanged);
            txtcorraddproof.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(txtcorraddproof_EditValueChanged);
            dtaddressproofdate.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(dtaddressproofdate_EditValueChanged);
            leAddressProof.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leAddressProof_PopupClosed);
            leAddressProof.SelectedIndexChanged -= new RoutedEventHandler(leAddressProof_SelectedIndexChanged);
            leOccupation.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leOccupation_PopupClosed);
            leOccupation.SelectedIndexChanged -= new RoutedEventHandler(leOccupation_SelectedIndexChanged);
            leDocSubmission.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leDocSubmission_PopupClosed);
            leDocSubmission.SelectedIndexChanged -= new RoutedEventHandler(leDocSubmission_SelectedIndexChanged);
            cbcPoliticalExposed.SelectedIndexChanged -= new RoutedEventHandler(cbcPoliticalExposed_SelectedIndexChanged);
            lePolitical.SelectedIndexChanged -= new RoutedEventHandler(lePolitical_SelectedIndexChanged);
            lePolitical.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lePolitical_PopupClosed);
            txtpanclientcode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtpanclientcode_LostFocus);
            lePanRelation.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lePanRelation_PopupClosed);
            lePanRelation.SelectedIndexChanged -= new RoutedEventHandler(lePanRelation_SelectedIndexChanged);
            cbcPanCopy.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leExemptCat.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leResiStatus.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leNriAddProof.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leNationality.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leCompanyStatus.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leIDProof.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcamlcategory.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leCorrAddressProof.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leAddressProof.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leOccupation.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leDocSubmission.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcPoliticalExposed.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            lePolitical.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcCorpCinFlag.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            lePanRelation.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);

            // Each chained assignment dereferences the controls, so these properties are cleared
            // before the fields are nulled further down.
            txtentitycode.Mask = txtapplicatonno.Mask = txtfathername.Mask = txtOther.Mask = txtothernationality.Mask =
                txtcorraddproof.Mask = cperproofdesc.Mask = cbcoccupatioothers.Mask = txtincorplace.Mask = cbccorpcinno.Mask =
                txtpersonivp.Mask = txtivppersondesig.Mask = txtivporgname.Mask = txtpanclientcode.Mask =
                txtCanyotherinformation.Mask = txtNameasperPan.Mask = null;

            cbcPanCopy.ToolTip = txtentitycode.ToolTip = txtapplicatonno.ToolTip = txtfathername.ToolTip = txtOther.ToolTip =
                txtothernationality.ToolTip = txtcorraddproof.ToolTip = cperproofdesc.ToolTip = cbcoccupatioothers.ToolTip =
                txtincorplace.ToolTip = cbccorpcinno.ToolTip = txtpersonivp.ToolTip = txtivppersondesig.ToolTip =
                txtivporgname.ToolTip = txtpanclientcode.ToolTip = txtCanyotherinformation.ToolTip = txtNameasperPan.ToolTip = null;

            txtentitycode.Text = txtapplicatonno.Text = txtfathername.Text = txtOther.Text = txtothernationality.Text =
                txtcorraddproof.Text = cperproofdesc.Text = cbcoccupatioothers.Text = txtincorplace.Text = cbccorpcinno.Text =
                txtpersonivp.Text = txtivppersondesig.Text = txtivporgname.Text = txtpanclientcode.Text =
                txtCanyotherinformation.Text = txtNameasperPan.Text = null;

            // From here the control fields themselves are released; later lines touch only editors
            // not yet nulled.
            txtentitycode = txtfathername = txtothernationality = txtcorraddproof = cperproofdesc = cbcoccupatioothers =
                txtincorplace = cbccorpcinno = txtpersonivp = txtivppersondesig = txtivporgname = txtpanclientcode =
                txtCanyotherinformation = txtNameasperPan = null;

            leExemptCat.PopupContentTemplate = leResiStatus.PopupContentTemplate = leNriAddProof.PopupContentTemplate =
                leNationality.PopupContentTemplate = leCompanyStatus.PopupContentTemplate = leCorrAddressProof.PopupContentTemplate =
                leAddressProof.PopupContentTemplate = leOccupation.PopupContentTemplate = leDocSubmission.PopupContentTemplate =
                lePolitical.PopupContentTemplate = lePanRelation.PopupContentTemplate = null;

            cbcPanCopy.DataContext = cbcPanExempt.DataContext = leExemptCat.DataContext = leResiStatus.DataContext =
                leNriAddProof.DataContext = cbcFatherSpouse.DataContext = cbcPreFix.DataContext = leNationality.DataContext =
                leCompanyStatus.DataContext = leIDProof.DataContext = cbcamlcategory.DataContext = leCorrAddressProof.DataContext =
                leAddressProof.DataContext = leOccupation.DataContext = leDocSubmission.DataContext = cbcPoliticalExposed.DataContext =
                lePolitical.DataContext = cbcCorpCinFlag.DataContext = lePanRelation.DataContext = null;

            cbcPanCopy.DisplayMember = cbcPanExempt.DisplayMember = leExemptCat.DisplayMember = leResiStatus.DisplayMember =
                leNriAddProof.DisplayMember = cbcFatherSpouse.DisplayMember = cbcPreFix.DisplayMember = leNationality.DisplayMember =
                leCompanyStatus.DisplayMember = leIDProof.DisplayMember = cbcamlcategory.DisplayMember = leCorrAddressProof.DisplayMember =
                leAddressProof.DisplayMember = leOccupation.DisplayMember = leDocSubmission.DisplayMember = cbcPoliticalExposed.DisplayMember =
                lePolitical.DisplayMember = cbcCorpCinFlag.DisplayMember = lePanRelation.DisplayMember = null;

            cbcPanCopy.ValueMember = cbcPanExempt.ValueMember = leExemptCat.ValueMember = leResiStatus.ValueMember =
                leNriAddProof.ValueMember = cbcFatherSpouse.ValueMember = cbcPreFix.ValueMember = leNationality.ValueMember =
                leCompanyStatus.ValueMember = leIDProof.ValueMember = cbcamlcategory.ValueMember = leCorrAddressProof.ValueMember =
                leAddressProof.ValueMember = leOccupation.ValueMember = leDocSubmission.ValueMember = cbcPoliticalExposed.ValueMember =
                lePolitical.ValueMember = cbcCorpCinFlag.ValueMember = lePanRelation.ValueMember = null;

            cbcPanCopy.ItemsSource = cbcPanExempt.ItemsSource = leExemptCat.ItemsSource = leResiStatus.ItemsSource =
                leNriAddProof.ItemsSource = cbcFatherSpouse.ItemsSource = cbcPreFix.ItemsSource = leNationality.ItemsSource =
                leCompanyStatus.ItemsSource = leIDProof.ItemsSource = cbcamlcategory.ItemsSource = leCorrAddressProof.ItemsSource =
                leAddressProof.ItemsSource = leOccupation.ItemsSource = leDocSubmission.ItemsSource = cbcPoliticalExposed.ItemsSource =
                lePolitical.ItemsSource = cbcCorpCinFlag.ItemsSource = lePanRelation.ItemsSource = null;

            cbcPanCopy = cbcPanExempt = cbcFatherSpouse = cbcPreFix = cbcCorpCinFlag = txtOther = null;

            leExemptCat = leResiStatus = leNriAddProof = leNationality = leCompanyStatus = leIDProof = leAddressProof =
                leOccupation = leDocSubmission = lePolitical = lePanRelation = null;

            dtbusinessdt.EditValue = dtstatment.EditValue = dtaddressproofdate.EditValue = dtproofdate.EditValue = null;
            dtbusinessdt = dtstatment = null;
            dtaddressproofdate = dtproofdate = null;
            ChkPolitical = null;
            _static = null;
            lcdpidcond = null;
            // Resetting the generated _contentLoaded flag lets a later InitializeComponent call
            // load the XAML again instead of returning early.
            _contentLoaded = false;
            _CurrActionControl = null;
            _CurrActionControl1 = null;
            _CurrCRUDControl = null;
            // The data context is detached before LayoutRoot is released, which ends the bindings
            // to the record.
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
        }

        #endregion

        #region IBaseControl Members

        public void IntializeCRUD()
        {

        }
        #endregion IBaseControl Members
    }
}
