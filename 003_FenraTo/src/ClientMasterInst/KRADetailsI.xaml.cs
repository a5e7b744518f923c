/*
 * Drives a WPF form that edits one client's KRA record, held as a KraClientDetailsSC in
 * LayoutRoot's data context. FillDetails binds the yes/no combos to a shared flag list and asks
 * the master service for lookup lists, which the completion handler unpacks by fixed list position
 * into the lookup editors. getRecord fetches a stored record, and its handler swaps that record
 * into the data context. AddClick and IsReadOnly switch controls between editable and locked. Most
 * popup, selection and focus handlers copy codes into the record or toggle dependent controls only
 * while the shared UserAction.CrudState reads "Inserted" or "Updated", or for a few, any non-blank
 * state. Dispose aborts the service client and detaches handlers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using FenraTo.ClientMaster.Helper;
using AppControls;
using System.Linq;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Editors.Settings;


namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Client Master - Interactions logic class 
    /// </summary>
    [DataContract]
    public partial class KRADetailsI : BaseControl, IBaseControl
    {
        /// <summary>
        /// App instance
        /// </summary>
        App app = (App)Application.Current;

        /// <summary>
        /// Master proxy
        /// </summary>
        MasterServiceClient _MasterProxy = null;

        /// <summary>
        /// static class instance
        /// </summary>
        StaticCollection _static = new StaticCollection();

        /// <summary>
        /// Local variable
        /// </summary>
        ComboBoxEditSettings lcdpidcond = new ComboBoxEditSettings();

        /// <summary>
        /// Gets or sets the KRA details held by the layout's data context
        /// </summary>
        public KraClientDetailsSC KRADetails1Context
        {
            get
            {
                // The cast fails if the data context holds any other type, and the getter yields
                // null when nothing has been set or the context was cleared.
                return (KraClientDetailsSC)LayoutRoot.DataContext;
            }
            set
            {
                // Replacing the data context gives every control bound through LayoutRoot the new
                // record's values in one step, which is how a loaded record reaches the form.
                LayoutRoot.DataContext = value;
            }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="KRADetailsI" /> class
        /// </summary>
        public KRADetailsI()
        {
            // Must run before anything else, since LayoutRoot and the named editors only exist
            // once the XAML is loaded.
            InitializeComponent();
            // Starts with an empty record so handlers and FillDetails have something to write to
            // before a record is fetched.
            KRADetails1Context = new KraClientDetailsSC();
            // Lookups load up front only when no CRUD state is set yet. Otherwise AddClick loads
            // them on its first insert or update call, because leExemptCat then still has no items
            // source.
            if (UserAction.CrudState == null)
            {
                FillDetails();
            }
        }

        /// <summary>
        /// Fills the flag combos and requests the master lookup lists.
        /// </summary>
        public void FillDetails()
        {
            // The four yes/no combos share the same flag list, showing DisplayMember and storing
            // CValueMember. The handlers below compare the displayed text, so they depend on what
            // DisplayMember shows.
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
            // Only the corporate CIN flag gets its first entry preselected. The other three are
            // left without a selection here.
            cbcCorpCinFlag.SelectedIndex = 0;

            // A blank politically-exposed flag becomes "N", so a new record starts with "N" rather
            // than an empty value; an existing value is kept.
            if (KRADetails1Context != null && string.IsNullOrWhiteSpace(KRADetails1Context.CPoliticalExposed))
                KRADetails1Context.CPoliticalExposed = "N";

            // Each call builds a new client and stores it in _MasterProxy, replacing the one held
            // before. Dispose reaches only the client held at that time.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // The lookup lists arrive later in _MasterProxy_getMasterDetailsCompleted. Until then
            // the lookup editors have no items source, which is the condition AddClick tests
            // before calling this method again.
            _MasterProxy.getMasterDetailsAsync(33, "");
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
        }

        /// <summary>
        /// Prepares the controls for the given user action
        /// </summary>
        /// <param name="UserAction">User action value</param>
        public void AddClick(string UserAction)
        {
            // Here UserAction is the string parameter, which hides the UserAction type used
            // elsewhere for CrudState. A null leExemptCat source means the lookups were never
            // requested, so they are fetched for an insert or update.
            if ((leExemptCat.ItemsSource == null) && (UserAction != null) && ((UserAction == "Inserted") || (UserAction == "Updated"))) FillDetails();

            // The main-address checkbox is unlocked on every call, including an empty action,
            // because this runs before the early return.
            chkMainAddress.IsEnabled = true;

            if (string.IsNullOrEmpty(UserAction)) return;
            // Only the first character picks the branch: "Inserted" gives "I" and "Updated" gives
            // "U". Any other leading letter changes nothing beyond the checkbox.
            if (UserAction.Substring(0, 1) == "I")
            {
                // The exemption and nationality states are applied only when the tab container is
                // not active. The record's read-only flag is cleared either way.
                if (!(_TabContainer.TabActive))
                {
                    // Guards against a cleared data context, since the lines below dereference the
                    // record.
                    if (KRADetails1Context == null)
                        KRADetails1Context = new KraClientDetailsSC();

                    // The exemption category stays usable unless the record is explicitly "N".
                    // Blank, null or any other value enables it.
                    if (KRADetails1Context.Cpanexempted == "N")
                    {
                        this.leExemptCat.IsEnabled = false;
                    }
                    else
                    {                        
                        this.leExemptCat.IsEnabled = true;
                    }
                    // Free-text other-country entry opens only for the exact uppercase description
                    // "OTHERS". leNationality_PopupClosed applies the same rule after uppercasing
                    // the text.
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

                // Sets the record's own read-only flag. The control-level locks set above are
                // separate and are not touched by this line.
                KRADetails1Context.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {

                // Unlike the insert branch, this branch assumes a record is present and applies
                // the exemption and nationality rules regardless of tab state.
                if (KRADetails1Context.Cpanexempted == "N")
                {
                    this.leExemptCat.IsEnabled = false;
                }
                else
                {                    
                    this.leExemptCat.IsEnabled = true;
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

                // An update defaults the politically-exposed flag to "N" only when the loaded
                // record holds no value.
                if (string.IsNullOrWhiteSpace(KRADetails1Context.CPoliticalExposed))
                    KRADetails1Context.CPoliticalExposed = "N";

            }
        }


        /// <summary>
        /// On master details call completed event
        /// </summary>
        /// <param name="sender">sender information</param>
        /// <param name="e">Event arguments</param>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {           
            List<ListContainer> ListContainerObj = null;
            // The busy state is cleared as soon as the reply arrives, whether it succeeded or not.
            this.IsLoading = false;
            // Both checks must pass: ErrorHandle on the call error, then Execute decompressing the
            // result into the container list. If either fails, no lookup is rebound and the
            // editors keep their previous sources.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out ListContainerObj, false))
            {
                
                // Each editor reads one fixed position in the returned list; 13 to 22, 24, 29 and
                // 33 are used here. The reply must therefore hold at least 34 containers in the
                // order this code expects, or an editor gets the wrong list.
                this.leExemptCat.ItemsSource = DeCompressor.Execute<List<getKraPanExemptSC>>(ListContainerObj[13].ListItem);
                this.leExemptCat.DisplayMember = "Cpanexemptdesc";
                this.leExemptCat.ValueMember = "Cpanexemptcode";

                this.leResiStatus.ItemsSource = DeCompressor.Execute<List<getResidenceStatusSC>>(ListContainerObj[14].ListItem);
                this.leResiStatus.DisplayMember = "Cresdstatusdesc";
                this.leResiStatus.ValueMember = "Cresdstatuscode";

                this.leNationality.ItemsSource = DeCompressor.Execute<List<getNationilitylookupSC>>(ListContainerObj[15].ListItem);
                this.leNationality.DisplayMember = "Cnationalitydesc";
                this.leNationality.ValueMember = "Cnationalitycode";
                
                this.leNriAddProof.ItemsSource = DeCompressor.Execute<List<getKraNriProofSC>>(ListContainerObj[16].ListItem);
                this.leNriAddProof.DisplayMember = "Cnriproofdesc";
                this.leNriAddProof.ValueMember = "Cnriproofcode";

                this.leAddressProof.ItemsSource = DeCompressor.Execute<List<getKraAddressProofSC>>(ListContainerObj[17].ListItem);
                this.leAddressProof.DisplayMember = "Caddressproofdesc";
                this.leAddressProof.ValueMember = "Caddressproofcode";

                this.leCorrAddressProof.ItemsSource = DeCompressor.Execute<List<getKraCorAddressProofSC>>(ListContainerObj[29].ListItem);
                this.leCorrAddressProof.DisplayMember = "CCoraddressproofdesc";
                this.leCorrAddressProof.ValueMember = "CCoraddressproofcode";

                // Occupations are the only list sorted before binding. Ordering by description
                // makes the dropdown alphabetical whatever order the service sends.
                var occDesc = DeCompressor.Execute<List<getKraOccupationSC>>(ListContainerObj[18].ListItem);

                this.leOccupation.ItemsSource = occDesc.OrderBy(i => i.Coccupationdesc).ToList();
                this.leOccupation.DisplayMember = "Coccupationdesc";
                this.leOccupation.ValueMember = "Coccupationcode";

                this.lePolitical.ItemsSource = DeCompressor.Execute<List<getKraPepStatusSC>>(ListContainerObj[19].ListItem);
                this.lePolitical.DisplayMember = "Cpepstatusdesc";
                this.lePolitical.ValueMember = "Cpepstatuscode";

                this.leDocSubmission.ItemsSource = DeCompressor.Execute<List<getKraDocSubmissionSC>>(ListContainerObj[20].ListItem);
                this.leDocSubmission.DisplayMember = "Cdocsubmissiondesc";
                this.leDocSubmission.ValueMember = "Cdocsubmissioncode";

                this.leCompanyStatus.ItemsSource = DeCompressor.Execute<List<getKraCompanyStatusSC>>(ListContainerObj[21].ListItem);
                this.leCompanyStatus.ValueMember = "Ccompanycode";
                this.leCompanyStatus.DisplayMember = "Ccompanydesc";

                this.lePanRelation.ItemsSource = DeCompressor.Execute<List<getKraPanRelationSC>>(ListContainerObj[22].ListItem);
                this.lePanRelation.DisplayMember = "Crelationshipdesc";
                // The stored value is Nrelationshipcode, which the PAN relation handlers later
                // copy into Cmasterrelatioshipcode.
                this.lePanRelation.ValueMember = "Nrelationshipcode";

                this.leIDProof.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(ListContainerObj[24].ListItem);
                this.leIDProof.DisplayMember = "Cidproofdesc";
                this.leIDProof.ValueMember = "Cidproofcode";
               
                // txtOther is a lookup, not a plain text box. It lists city/state rows, shows
                // Cdescription and stores Ccountry, which txtOther_PopupClosed writes to
                // Cothercountrycode.
                this.txtOther.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(ListContainerObj[33].ListItem);
                this.txtOther.ValueMember = "Ccountry";
                this.txtOther.DisplayMember = "Cdescription";

            }
        }

        /// <summary>
        /// Get Records
        /// </summary>
        /// <param name="RecordNo">Record number</param>
        /// <param name="Clientcode">Client code</param>
        public void getRecord(int RecordNo, string Clientcode)
        {
            // The busy indicator is raised only when the tab container is not active. The
            // completion handler clears it in every case.
            if (!(_TabContainer.TabActive))
            {
                this.IsLoading = true;
            }

            // A fresh client is created for each fetch and replaces _MasterProxy, so only this
            // client is aborted and detached by a later Dispose.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // RecordNo and Clientcode go straight to the service, and the third argument is passed
            // as null.
            _MasterProxy.getKRADetailsIAsync(RecordNo, Clientcode, null);
            _MasterProxy.getKRADetailsICompleted += new EventHandler<getKRADetailsICompletedEventArgs>(_MasterProxy_getKRADetailsICompleted);
        }

        /// <summary>
        /// On KRA details # call complete completed event
        /// </summary>
        /// <param name="sender">Sender info</param>
        /// <param name="e">Event arguments</param>
        private void _MasterProxy_getKRADetailsICompleted(object sender, getKRADetailsICompletedEventArgs e)
        {
            List<KraClientDetailsSC> searchResults = null;
            // Loading ends before the result is checked, so a failed call still clears the busy
            // state.
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out searchResults, false))
            {
                // Only the first returned record is used, and any further entries are ignored.
                // Assigning it replaces the data context, so every bound control shows the loaded
                // values.
                KRADetails1Context = searchResults[0];
                KRADetails1Context.Ccompanycode = searchResults[0].Ccompanycode;

                // The PEP lookup text comes from two flags. No political relation gives "NA". A
                // relation with CPoliticalExposed "N" gives "PEP". A relation with any other
                // value, such as "Y" or blank, gives "RPEP".
                if (!KRADetails1Context.CPoliticalRelation)
                {
                    lePolitical.Text = "NA";
                }
                else
                if (KRADetails1Context.CPoliticalExposed == "N")
                {
                    lePolitical.Text = "PEP";
                }
                else
                    lePolitical.Text = "RPEP";

                // The loaded record is editable only when the shared state is exactly "Updated".
                // Any other state, including "Inserted" or null, locks it.
                if (UserAction.CrudState == "Updated")
                {
                     KRADetails1Context.IsReadOnly = false;
                }
                else
                {
                     KRADetails1Context.IsReadOnly = true;
                }
                    
            }
        }

        /// <summary>
        /// Sets the controls read only
        /// </summary>        
        public void IsReadOnly()
        {
            // Locks the record flag and the controls that AddClick and the handlers may have
            // unlocked: the occupation-others field, the exemption category, the other-country
            // lookup and the main-address checkbox.
            KRADetails1Context.IsReadOnly = true;
            cbcoccupatioothers.IsReadOnly = true;
            leExemptCat.IsEnabled = false;
            txtOther.IsReadOnly = true;
            txtOther.IsEnabled = false;
            this.chkMainAddress.IsEnabled = false;
        }


        /// <summary>
        /// Get Title For KRA Details I
        /// </summary>
        /// <returns>Kra details I</returns>
        public string GetTitle()
        {
            return "KRA Details I";
        }

        /// <summary>
        /// Gets the Default Editable Control
        /// </summary>
        /// <returns>Editable controls</returns>
        public Control DefaultFocusableControl
        {
            get
            {
                // Entity code receives initial focus. Its LostFocus handler validates the text and
                // then overwrites Centitycode from the PAN detail.
                return txtentitycode;
            }
        }

        /// <summary>
        /// Exit Control.
        /// </summary>
        public void Dispose()
        {
            // The client is aborted, and its completion handlers are detached, so a reply arriving
            // after disposal does not reach this control's handlers.
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                // Removing with a new delegate works because delegates for the same method and
                // target compare equal.
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getKRADetailsICompleted -= new EventHandler<getKRADetailsICompletedEventArgs>(_MasterProxy_getKRADetailsICompleted);
                _MasterProxy = null;
            }            
            
            // Only these four control events are detached here by name. The other handlers in this
            // class are not detached in this method.
            leCompanyStatus.PopupClosed -= new ClosePopupEventHandler(leCompanyStatus_PopupClosed);
            leCorrAddressProof.PopupClosed -= new ClosePopupEventHandler(leCorrAddressProof_PopupClosed);
            leResiStatus.PopupClosed-=new ClosePopupEventHandler(leResiStatus_PopupClosed);
            cbcPoliticalExposed.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(cbcPoliticalExposed_SelectedIndexChanged);

            // After this, _static is null, so FillDetails and PopupOpenedEvent must not run on a
            // disposed control.
            _static = null;
            lcdpidcond = null;
        }

        /// <summary>
        /// Intializes the CRUD action
        /// </summary>
        public void IntializeCRUD()
        {

        }

        /// <summary>
        /// Popup open event
        /// </summary>
        /// <param name="sender">sender information</param>
        /// <param name="e">Event arguments</param>
        private void PopupOpenedEvent(object sender, System.Windows.RoutedEventArgs e)
        {
            // Popup opening is handed to the shared StaticCollection helper used by the flag
            // combos.
            _static.PopupOpened(sender, e);
        }

        private void leCompanyStatus_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Unlike most handlers here, this one writes regardless of CRUD state. A null edit
            // value leaves the code unchanged, and a whitespace value stores an empty string.
            if (e.EditValue != null)
                KRADetails1Context.Ccompanycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;     
       
        }

        private void leResiStatus_PopupClosed(object sender, ClosePopupEventArgs e)
        {
          
            // The residence code is stored first regardless of CRUD state, using the same null and
            // whitespace rules as the company status handler.
            if (e.EditValue != null)
                KRADetails1Context.Cresdstatuscode =  !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

            // The NRI proof toggle runs for any non-blank state, not only insert or update. Value
            // "R" disables the NRI proof lookup, any other value enables it, and a null value
            // leaves it as it is.
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (e.EditValue != null)
                    {
                        if (e.EditValue.ToString() == "R")
                            this.leNriAddProof.IsEnabled = false;
                        else
                            this.leNriAddProof.IsEnabled = true;
                    }
                }
            }
        }

        private void cbcPoliticalExposed_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Compares the displayed text, not the stored value, so only text that is exactly "Y"
            // matches.
            string comboValue = cbcPoliticalExposed.Text;
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (comboValue != null)
                    {
                        // Any text other than "Y", including empty text, disables the PEP lookup.
                        // Nothing changes while no CRUD state is set.
                        if (comboValue == "Y")
                            this.lePolitical.IsEnabled = true;
                        else
                            this.lePolitical.IsEnabled = false;
                    }
                }
            }
        }

        private void cbcPanExempt_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Same rule as the politically-exposed combo: displayed "Y" enables the exemption
            // category, and anything else disables it.
            string comboValue = cbcPanExempt.Text;
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (comboValue != null)
                    {
                        if (comboValue == "Y")
                        {
                            this.leExemptCat.IsEnabled = true;
                        }
                        else
                        {
                            this.leExemptCat.IsEnabled = false;
                        }
                    }
                }
            }                    
        }

        private void cbcPanCopy_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {

                    string comboValue = cbcPanCopy.Text;
                    if (comboValue != null)
                    {
                        // A "Y" PAN copy forces the record to "N" for exemption and locks both
                        // exemption controls. Any other text unlocks both and leaves Cpanexempted
                        // as it was.
                        if (comboValue == "Y")
                        {
                            this.cbcPanExempt.IsEnabled = false;
                            this.KRADetails1Context.Cpanexempted = "N";
                            this.leExemptCat.IsEnabled = false;
                        }
                        else
                        {
                            this.cbcPanExempt.IsEnabled = true;
                            this.leExemptCat.IsEnabled = true;
                        }
                    }
                }
            }           
        }

        private void chkMainAddress_Checked(object sender, RoutedEventArgs e)
        {

            // IsChecked is a nullable bool, so an indeterminate (null) state matches neither
            // branch and changes nothing.
            if (this.chkMainAddress.IsChecked == true)
            {
                // Checking copies the correspondence address proof description, reference and date
                // into the permanent address fields of the same record.
                this.KRADetails1Context.Caddressproofdesc = this.KRADetails1Context.CCoraddressproofdesc;
                this.KRADetails1Context.Cpfraddressproofrefid = this.KRADetails1Context.Caddressproofrefid;
                this.KRADetails1Context.Dpfraddressproofdate = this.KRADetails1Context.Daddressproofdate;
            }
            else if (this.chkMainAddress.IsChecked == false)
            {
                // Unchecking clears the description and reference, but leaves Dpfraddressproofdate
                // as it was.
                this.KRADetails1Context.Caddressproofdesc = string.Empty;
                this.KRADetails1Context.Cpfraddressproofrefid = string.Empty;
            }
        }

        private void leCorrAddressProof_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // Runs only for "Inserted" or "Updated", and only when a record and an edit value
                // are present.
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (this.KRADetails1Context != null)
                    {
                        if (e.EditValue != null)
                        {
                            // Stores the correspondence code, then finds the row with that code to
                            // show its description in the address proof lookup. It also copies the
                            // same code into Caddressproofcode, so both proofs match.
                            this.KRADetails1Context.CCoraddressproofcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leCorrAddressProof != null)
                            {
                                // The cast expects the List<getKraCorAddressProofSC> bound in the
                                // master-details handler. The selected code must exist in that
                                // list for FirstOrDefault to return a row.
                                var corProof = this.leCorrAddressProof.ItemsSource as List<getKraCorAddressProofSC>;
                                var ca = corProof.Where(j => j.CCoraddressproofcode == e.EditValue.ToString());
                                leAddressProof.Text = ca.FirstOrDefault().CCoraddressproofdesc;
                                KRADetails1Context.Caddressproofcode = KRADetails1Context.CCoraddressproofcode;
                            }
                        }      
                    }
                }
            }
        }
        
        private void txtcorraddproof_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // The single | still evaluates both comparisons. The outcome is the same as ||
                // because neither side has side effects; the same holds in the handlers below.
                if ((UserAction.CrudState.ToString() == "Inserted")
                    | (UserAction.CrudState.ToString() == "Updated"))
                {
                    if (KRADetails1Context != null)
                    {

                        // The typed reference is mirrored into cperproofdesc's text and stored as
                        // Caddressproofrefid. A blank entry becomes an empty string in both.
                        this.cperproofdesc.Text = (string.IsNullOrWhiteSpace(txtcorraddproof.Text)) ? string.Empty : this.txtcorraddproof.Text;
                        this.KRADetails1Context.Caddressproofrefid = (string.IsNullOrWhiteSpace(txtcorraddproof.Text)) ? string.Empty : this.txtcorraddproof.Text;
                    }
                }
            }
        }

        private void dtaddressproofdate_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted")
                    | (UserAction.CrudState.ToString() == "Updated"))
                {
                    if (this.KRADetails1Context != null)
                    {                        
                        // Only the displayed date in dtproofdate is copied. No record field is
                        // written here.
                        this.dtproofdate.Text = (string.IsNullOrWhiteSpace(dtaddressproofdate.Text)) ? string.Empty : this.dtaddressproofdate.Text;
                    }
                }
            }
        }

        private void leAddressProof_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    // A null edit value keeps the current code, and whitespace stores an empty
                    // string. leAddressProof_SelectedIndexChanged writes the same field from the
                    // selected row.
                    if (e.EditValue != null)
                        KRADetails1Context.Caddressproofcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;   
                         
                }
            }
        }

        private void leOccupation_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                    {
                        // The description is taken from the lookup's current text.
                        // leOccupation_SelectedIndexChanged stores the matching code.
                        this.KRADetails1Context.Coccupationdesc = this.leOccupation.Text;
                        // Edit value "99" is the one case that makes the occupation-others field
                        // editable. Every other value locks it again.
                        if (e.EditValue.ToString() == "99")
                            this.cbcoccupatioothers.IsReadOnly = false;
                        else
                            this.cbcoccupatioothers.IsReadOnly = true;
                    }
                }
            }
        }

        private void leNationality_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    // The code is written only for a non-null edit value. The text check below
                    // runs even when the edit value is null.
                    if (e.EditValue != null)
                        this.KRADetails1Context.Cnationalitycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    // Uppercasing first means "Others" or "others" also unlock txtOther. Any other
                    // choice clears its text and locks it.
                    if (this.leNationality.Text.ToUpper() == "OTHERS")
                    {
                        this.txtOther.IsReadOnly = false;
                        this.txtOther.IsEnabled = true;
                    }
                    else
                    {
                        this.txtOther.Text = string.Empty;
                        this.txtOther.IsReadOnly = true;
                        this.txtOther.IsEnabled = false;
                    }
                }
            }
        }

        private void txtpanclientcode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted")
                    | (UserAction.CrudState.ToString() == "Updated"))
                {
                    // Only an entry of exactly 10 characters unlocks the PAN relation lookup. Nine
                    // or eleven characters lock it, and spaces count toward the length.
                    if ((this.txtpanclientcode.Text.Length == 10))
                        this.lePanRelation.IsReadOnly = false;
                    else
                        this.lePanRelation.IsReadOnly = true;
                }
            }
        }

        private void txtentitycode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted")
                    | (UserAction.CrudState.ToString() == "Updated"))
                {
                    string Value = this.txtentitycode.Text;
                    if (Value != null)
                    {
                        // Only "I" and "N" pass. Any other text, including empty text, shows an
                        // alert, but the steps below still run and overwrite Centitycode.
                        switch (Value)
                        {
                            case "I":
                                break;
                            case "N":
                                break;
                            default:
                                AppControls.MessageHelper.Show("Invalid Entity Code", "Alert", txtentitycode);
                                break;
                        }
                        // Centitycode is derived from Clientcode.PanDetail, not from the typed
                        // text. A fourth character of "P" gives "I", any other character gives
                        // "N", and a blank detail gives "I". For example, a detail of "ABCPX..."
                        // yields "I".
                        if (!string.IsNullOrWhiteSpace(Clientcode.PanDetail))
                        {
                            // Substring(3, 1) reads the fourth character, so a non-blank detail
                            // must have at least four characters.
                            string PanFourth = (string.IsNullOrWhiteSpace(Clientcode.PanDetail) ? string.Empty : Clientcode.PanDetail.Substring(3, 1));
                            if (PanFourth == "P")
                            {
                                this.KRADetails1Context.Centitycode = "I";
                            }
                            else
                            {
                                this.KRADetails1Context.Centitycode = "N";
                            }
                        }
                        else
                        {
                            this.KRADetails1Context.Centitycode = "I";
                        }
                    }
                }
            }
        }

        private void leExemptCat_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    // A null edit value keeps the current exemption code, and whitespace stores an
                    // empty string. leExemptCat_SelectedIndexChanged writes the same field.
                    if (e.EditValue != null)
                        this.KRADetails1Context.Cpanexemptcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        private void leDocSubmission_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    // Same null and whitespace rules as the other lookups; the selection handler
                    // below also writes Cdocsubmissioncode.
                    if (e.EditValue != null)
                        this.KRADetails1Context.Cdocsubmissioncode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        private void leIDProof_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    // Same pattern for the ID proof code, which leIDProof_SelectedIndexChanged
                    // also writes from the selected row.
                    if (e.EditValue != null)
                        this.KRADetails1Context.Cidproofcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        private void lePanRelation_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted")
                    | (UserAction.CrudState.ToString() == "Updated"))
                {
                    // The edit value is the row's Nrelationshipcode, which is stored in the master
                    // relationship field.
                    if (e.EditValue != null)
                        this.KRADetails1Context.Cmasterrelatioshipcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        private void txtOther_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted")
                    | (UserAction.CrudState.ToString() == "Updated"))
                {
                    // The edit value is the selected row's Ccountry, stored as the other-country
                    // code.
                    if (e.EditValue != null)
                        this.KRADetails1Context.Cothercountrycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        private void lePolitical_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    // Stores the PEP status code. The displayed text set in the record-load
                    // handler is not changed here.
                    if (e.EditValue != null)
                        this.KRADetails1Context.Cpepstatuscode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        private void leNriAddProof_PopupClosed(object sender, ClosePopupEventArgs e)
        {

            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        this.KRADetails1Context.Cnriproofcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                } 
            }
        }


        private void leExemptCat_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    // Selection changes write the same code as the popup handler, taken from the
                    // typed row. The sender must be a LookUpEdit whose items are getKraPanExemptSC
                    // rows.
                    LookUpEdit StatementType = sender as LookUpEdit;
                    if (StatementType.SelectedItem != null)
                    {
                        this.KRADetails1Context.Cpanexemptcode = (StatementType.SelectedItem as getKraPanExemptSC).Cpanexemptcode;
                    }
                }
            }
        }

        private void leResiStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit StatementType = sender as LookUpEdit;
                    if (StatementType.SelectedItem != null)
                    {
                        // Unlike leResiStatus_PopupClosed, this path does not toggle the NRI proof
                        // lookup; it only stores the code.
                        this.KRADetails1Context.Cresdstatuscode = (StatementType.SelectedItem as getResidenceStatusSC).Cresdstatuscode;
                    }
                }
            }
        }

        private void leNriAddProof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit StatementType = sender as LookUpEdit;
                    if (StatementType.SelectedItem != null)
                    {
                        // The selected item must be a getKraNriProofSC row, as bound from list
                        // position 16.
                        this.KRADetails1Context.Cnriproofcode = (StatementType.SelectedItem as getKraNriProofSC).Cnriproofcode;
                    }
                }
            }
        }

        private void leNationality_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit Nationality = sender as LookUpEdit;
                    if (Nationality.SelectedItem != null)
                    {
                        // Writes only the code. The other-country lock is handled by
                        // leNationality_PopupClosed.
                        this.KRADetails1Context.Cnationalitycode = (Nationality.SelectedItem as getNationilitylookupSC).Cnationalitycode;
                    }
                }
            }
        }

        private void leCompanyStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit Companystatus = sender as LookUpEdit;
                    if (Companystatus.SelectedItem != null)
                    {
                        // This handler and leCompanyStatus_PopupClosed both write Ccompanycode,
                        // but this one only during insert or update.
                        this.KRADetails1Context.Ccompanycode = (Companystatus.SelectedItem as getKraCompanyStatusSC).Ccompanycode;
                    }
                }
            }
        }

        private void leIDProof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit IDProof = sender as LookUpEdit;
                    if (IDProof.SelectedItem != null)
                    {
                        // The selected item must be a getKraIDProofSC row, as bound from list
                        // position 24.
                        this.KRADetails1Context.Cidproofcode = (IDProof.SelectedItem as getKraIDProofSC).Cidproofcode;
                    }
                }
            }
        }

        private void leCorrAddressProof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit CorrAddressProof = sender as LookUpEdit;
                    if (CorrAddressProof.SelectedItem != null)
                    {
                        // Writes only the correspondence code. The copy into Caddressproofcode
                        // happens in leCorrAddressProof_PopupClosed.
                        this.KRADetails1Context.CCoraddressproofcode = (CorrAddressProof.SelectedItem as getKraCorAddressProofSC).CCoraddressproofcode;
                    }
                }
            }
        }

        private void leAddressProof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit AddressProof = sender as LookUpEdit;
                    if (AddressProof.SelectedItem != null)
                    {
                        // A later change in leCorrAddressProof_PopupClosed overwrites this code
                        // with the correspondence code.
                        this.KRADetails1Context.Caddressproofcode = (AddressProof.SelectedItem as getKraAddressProofSC).Caddressproofcode;
                    }
                }
            }
        }


        private void leOccupation_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit Occupation = sender as LookUpEdit;
                    if (Occupation.SelectedItem != null)
                    {
                        // The code is stored here, while leOccupation_PopupClosed stores the
                        // description and unlocks the others field.
                        this.KRADetails1Context.Coccupationcode = (Occupation.SelectedItem as getKraOccupationSC).Coccupationcode;
                    }
                }
            }
        }

        private void leDocSubmission_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit DocSubmission = sender as LookUpEdit;
                    if (DocSubmission.SelectedItem != null)
                    {
                        this.KRADetails1Context.Cdocsubmissioncode = (DocSubmission.SelectedItem as getKraDocSubmissionSC).Cdocsubmissioncode;
                    }
                }
            }
        }

        private void lePolitical_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit Political = sender as LookUpEdit;
                    if (Political.SelectedItem != null)
                    {
                        // Stores the chosen PEP status code from the typed row.
                        this.KRADetails1Context.Cpepstatuscode = (Political.SelectedItem as getKraPepStatusSC).Cpepstatuscode;
                    }
                }
            }
        }

        private void lePanRelation_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit PanRelation = sender as LookUpEdit;
                    if (PanRelation.SelectedItem != null)
                    {
                        // The row's Nrelationshipcode goes into Cmasterrelatioshipcode, matching
                        // the value member set in the master-details handler.
                        this.KRADetails1Context.Cmasterrelatioshipcode = (PanRelation.SelectedItem as getKraPanRelationSC).Nrelationshipcode;
                    }
                }
            }
        }

        private void cbcFatherSpouse_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    if (KRADetails1Context != null)
                    {
                        // The combo's displayed text is turned into a numeric code by
                        // ReturnNumFatherSpouseCode. Unmatched text stores an empty string.
                        this.KRADetails1Context.CFatherSpouseCode = ReturnNumFatherSpouseCode(cbcFatherSpouse.Text);
                    }
                }
            }
        }

        private void cbcPreFix_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted"
                    | UserAction.CrudState.ToString() == "Updated")
                {
                    if (KRADetails1Context != null)
                    {
                        if (cbcPreFix.SelectedItem != null)
                        {
                            // Stores the value member of the chosen entry rather than its
                            // displayed text. The cast expects ComboBoxData items.
                            string value = ((ComboBoxData)cbcPreFix.SelectedItem).CValueMember;
                            this.KRADetails1Context.CPreFix = value;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Maps the exact text "Father" to "1" and "Spouse" to "2". Any other text, including a
        /// different case such as "father", or null returns an empty string.
        /// </summary>
        public string ReturnNumFatherSpouseCode(string Value)
        {
            string ReturnValue = string.Empty;
            string strValue = Value;

            switch (strValue)
            {

                case "Father":
                    ReturnValue = "1";
                    break;
                case "Spouse":
                    ReturnValue = "2";
                    break;
            }

            return ReturnValue;
        }
    }
}
