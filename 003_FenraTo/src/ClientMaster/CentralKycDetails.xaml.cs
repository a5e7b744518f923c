/*
 * Keeps a CentralKycDetailsSC model in step with a form that has account-level editors and paired
 * FH and SH editors. One asynchronous master-details call fills the lookup editors, and a second
 * call loads one client's record into the model held as LayoutRoot's DataContext. While the shared
 * UserAction.CrudState is Inserted or Updated, selection and popup-close handlers copy codes from
 * the editors into the model; combo text is mapped to fixed codes by the Return* methods. Date and
 * UID handlers clear bad input and show a message. Dispose detaches handlers and nulls the
 * editors, so it must be the last call.
 */
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using System.Globalization;

namespace FenraTo.ClientMaster
{
    [DataContract]
    public partial class CentralKycDetails : BaseControl, IBaseControl
    {
        #region Property
        /// <summary>
        /// The model the whole form edits. It lives in LayoutRoot's DataContext rather than a
        /// field, so assigning a new model rebinds every editor under LayoutRoot at once. Every
        /// handler below reads and writes through this property, and getRecord replaces it
        /// wholesale.
        /// </summary>
        public Model.CentralKycDetailsSC CentralKycDetailContext
        {
            // The getter casts, so it returns null while the DataContext is null and throws
            // InvalidCastException if LayoutRoot.DataContext holds any other type.
            get { return (Model.CentralKycDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// The running application object, read once when the control is built; the constructor
        /// compares its lcLicVal to decide whether the UID editors get a digits-only mask.
        /// </summary>
        private App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Holds the most recently created service client. FillDetails and getRecord each put a new
        /// client here, and Dispose aborts and detaches whichever client is held at that moment.
        /// </summary>
        private MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Helper for combo box sources and popup behaviour; PopupOpenedEvent forwards popup-opened
        /// events to it.
        /// </summary>
        private StaticCollection _static = new Helper.StaticCollection();
        #endregion
        #region Constructor

        /// <summary>
        /// Builds the editors and installs an empty model so bindings have a target. It masks the
        /// UID editors unless the license value matches one fixed string. It starts loading the
        /// lookup lists only when no CRUD state is set; otherwise AddClick loads them later.
        /// </summary>
        public CentralKycDetails()
        {

            InitializeComponent();
            // The empty model is set before the mask setup and before any service call, so
            // bindings and handlers already have an object to work on when the first reply
            // arrives.
            CentralKycDetailContext = new Model.CentralKycDetailsSC();
            // For every license value except this one string, both UID editors get the
            // regular-expression mask below. For that one value, the editors keep the mask
            // settings they already have.
            if (app.lcLicVal != "DRAMENO-000001")
            {
                txtUidAadharFH.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                // The pattern accepts zero to twelve digits, so letters and a thirteenth digit
                // cannot be typed. An entry such as 12345 still passes the mask, which is why
                // Text_Validate checks for exactly twelve on losing focus.
                txtUidAadharFH.Mask = "\\d{0,12}";
                // "n" is the standard .NET numeric format string, so the value is shown as a
                // formatted number while the editor is not being edited.
                txtUidAadharFH.DisplayFormatString = "n";
                txtUidAadharSH.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                txtUidAadharSH.Mask = "\\d{0,12}";
                txtUidAadharSH.DisplayFormatString = "n";
            }            
            // With no CRUD state the lookups are fetched right away. During an insert or update,
            // AddClick fetches them instead if the country-of-incorporation editor is still empty.
            if (UserAction.CrudState == null)
                FillDetails();
        }
        /// <summary>
        /// Requests all lookup lists in one asynchronous call. The lookup editors stay empty until
        /// _MasterProxy_getMasterDetailsCompleted runs with the reply.
        /// </summary>
        public void FillDetails()
        {
            // A fresh client is created on every call and replaces whatever _MasterProxy held
            // before.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // The completion handler is attached before the asynchronous call starts, so the reply
            // cannot arrive before anything is listening for it.
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            // The argument 37 and a null user state are passed unchanged. The reply is a
            // compressed collection of ListContainer entries that the handler reads by position.
            _MasterProxy.getMasterDetailsAsync(37, null);
        }
        /// <summary>
        /// Prepares the form for the toolbar action named by the UserAction string parameter, which
        /// shadows the static UserAction class inside this method. Insert and update both make the
        /// model editable; insert also creates a model when none exists and the hosting tab is
        /// inactive.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // Lookups are loaded here when the country-of-incorporation editor has no items, which
            // happens when the constructor skipped FillDetails because a CRUD state was set. For
            // example, "Inserted" with an empty list triggers one FillDetails; a later AddClick
            // after the reply finds items and skips the call.
            if(leCountryIncorp.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();
            // Only the first character selects the branch. "Inserted", or any string starting with
            // I, takes the insert path and "Updated" takes the update path. Any other first letter
            // leaves IsReadOnly untouched.
            if (UserAction.Substring(0, 1) == "I")
            {
                // A new model is created only when the tab is inactive and no model exists; with
                // the tab active, the existing model is used as it is.
                if (!_TabContainer.TabActive)
                {
                    if (CentralKycDetailContext == null)
                        CentralKycDetailContext = new Model.CentralKycDetailsSC();
                }
                // This line runs whether or not the tab is active, so in the active-tab case the
                // model must already exist.
                CentralKycDetailContext.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // An update keeps the loaded record and only unlocks it for editing.
                CentralKycDetailContext.IsReadOnly = false;
            }
        }
        /// <summary>
        /// Fills the lookup editors from the master-details reply. Each editor gets an ItemsSource,
        /// a ValueMember naming the property stored as its edit value, and a DisplayMember naming
        /// the property shown. The positions read from ListCollection (33, 39, 14, 17, 29, 18, 20)
        /// must match the order in which the service returns its ListContainer entries.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> ListCollection = null;
            // Loading is marked finished as soon as any reply arrives, successful or not, so a
            // failed call does not leave the busy state on.
            IsLoading = false;
            // The call's error goes to DeCompressor.ErrorHandle, and the editors are filled only
            // when it returns true.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // Execute unpacks e.Result into ListCollection; when it returns false, the editors
                // keep whatever items they had.
                if (DeCompressor.Execute(e.Result, out ListCollection))
                {
                    // The list at position 33 serves three editors: country of incorporation,
                    // country of residence and TIN issuing country. Execute is called on it once
                    // per editor. All three store Ccountry as the value and show Cdescription.
                    leCountryIncorp.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(ListCollection[33].ListItem);
                    leCountryIncorp.ValueMember = "Ccountry";
                    leCountryIncorp.DisplayMember = "Cdescription";

                    // Uses the same source list and member names as leCountryIncorp, so both
                    // country fields are stored with the same code set.
                    leCountryResidence.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(ListCollection[33].ListItem);
                    leCountryResidence.ValueMember = "Ccountry";
                    leCountryResidence.DisplayMember = "Cdescription";

                    leTinIssuingCountry.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(ListCollection[33].ListItem);
                    leTinIssuingCountry.ValueMember = "Ccountry";
                    leTinIssuingCountry.DisplayMember = "Cdescription";

                    // Position 39 supplies holder types. Choldertypecode is the value that
                    // leAccountHolderType_SelectedIndexChanged later copies into
                    // CActHolderTypeCode.
                    leAccountHolderType.ItemsSource = DeCompressor.Execute<List<getHolderTypeSC>>(ListCollection[39].ListItem);
                    leAccountHolderType.ValueMember = "Choldertypecode";
                    leAccountHolderType.DisplayMember = "Choldertypedesc";

                    // Position 14 fills both holders' residence-status editors. The FH and SH
                    // handlers write the Cresdstatuscode value into CresdstatuscodeFH and
                    // CresdstatuscodeSH.
                    leResiStatusFH.ItemsSource = DeCompressor.Execute<List<getResidenceStatusSC>>(ListCollection[14].ListItem);
                    leResiStatusFH.DisplayMember = "Cresdstatusdesc";
                    leResiStatusFH.ValueMember = "Cresdstatuscode";

                    leResiStatusSH.ItemsSource = DeCompressor.Execute<List<getResidenceStatusSC>>(ListCollection[14].ListItem);
                    leResiStatusSH.DisplayMember = "Cresdstatusdesc";
                    leResiStatusSH.ValueMember = "Cresdstatuscode";

                    // Position 17 supplies the address-proof list for both holders; position 29
                    // below supplies the separate CCor address-proof list.
                    leAddressProofFH.ItemsSource = DeCompressor.Execute<List<getKraAddressProofSC>>(ListCollection[17].ListItem);
                    leAddressProofFH.DisplayMember = "Caddressproofdesc";
                    leAddressProofFH.ValueMember = "Caddressproofcode";

                    leAddressProofSH.ItemsSource = DeCompressor.Execute<List<getKraAddressProofSC>>(ListCollection[17].ListItem);
                    leAddressProofSH.DisplayMember = "Caddressproofdesc";
                    leAddressProofSH.ValueMember = "Caddressproofcode";

                    // These member names begin with CCor and must match the property names of
                    // getKraCorAddressProofSC exactly, because the editor resolves DisplayMember
                    // and ValueMember by name at run time.
                    leCorrAddressProofFH.ItemsSource = DeCompressor.Execute<List<getKraCorAddressProofSC>>(ListCollection[29].ListItem);
                    leCorrAddressProofFH.DisplayMember = "CCoraddressproofdesc";
                    leCorrAddressProofFH.ValueMember = "CCoraddressproofcode";

                    leCorrAddressProofSH.ItemsSource = DeCompressor.Execute<List<getKraCorAddressProofSC>>(ListCollection[29].ListItem);
                    leCorrAddressProofSH.DisplayMember = "CCoraddressproofdesc";
                    leCorrAddressProofSH.ValueMember = "CCoraddressproofcode";

                    // Occupations are unpacked once and then sorted twice, so each holder's editor
                    // gets its own alphabetical list created by ToList.
                    List<getKraOccupationSC> listOccupation = DeCompressor.Execute<List<getKraOccupationSC>>(ListCollection[18].ListItem);
                    // OrderBy sorts on Coccupationdesc with the default string comparer. For
                    // example, descriptions Service, Business, Others come out as Business,
                    // Others, Service.
                    leOccupationFH.ItemsSource = listOccupation.OrderBy(i => i.Coccupationdesc).ToList();
                    leOccupationFH.DisplayMember = "Coccupationdesc";
                    leOccupationFH.ValueMember = "Coccupationcode";

                    leOccupationSH.ItemsSource = listOccupation.OrderBy(i => i.Coccupationdesc).ToList();
                    leOccupationSH.DisplayMember = "Coccupationdesc";
                    leOccupationSH.ValueMember = "Coccupationcode";

                    // Position 20 fills both document-submission editors, each storing
                    // Cdocsubmissioncode.
                    leDocSubmissionFH.ItemsSource = DeCompressor.Execute<List<getKraDocSubmissionSC>>(ListCollection[20].ListItem);
                    leDocSubmissionFH.DisplayMember = "Cdocsubmissiondesc";
                    leDocSubmissionFH.ValueMember = "Cdocsubmissioncode";

                    leDocSubmissionSH.ItemsSource = DeCompressor.Execute<List<getKraDocSubmissionSC>>(ListCollection[20].ListItem);
                    leDocSubmissionSH.DisplayMember = "Cdocsubmissiondesc";
                    leDocSubmissionSH.ValueMember = "Cdocsubmissioncode";
                }
            }
        }
        /// <summary>
        /// Loads one client's record. A null or empty Clientcode does nothing and leaves the
        /// current model in place. Otherwise the model is cleared at once and refilled when
        /// _MasterProxy_getCentralKycDetailsCompleted runs.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The busy indicator is raised only while the hosting tab is inactive; the
                // completion handler clears it in either case.
                if (!_TabContainer.TabActive)
                    IsLoading = true;
                // The model is replaced before the request is sent, so the form shows empty fields
                // while waiting. It stays empty if the service returns no rows.
                CentralKycDetailContext = new Model.CentralKycDetailsSC();
                _MasterProxy = ServiceFactory.CreateMasterClient();
                // As in FillDetails, a new client replaces _MasterProxy and the handler is
                // attached before the call starts.
                _MasterProxy.getCentralKycDetailsCompleted += new EventHandler<getCentralKycDetailsCompletedEventArgs>(_MasterProxy_getCentralKycDetailsCompleted);
                _MasterProxy.getCentralKycDetailsAsync(RecordNo, Clientcode, null);
            }
        }

        /// <summary>
        /// Installs the first returned record as the model and then sets its editability from the
        /// current CRUD state.
        /// </summary>
        private void _MasterProxy_getCentralKycDetailsCompleted(object sender, getCentralKycDetailsCompletedEventArgs e)
        {
            List<CentralKycDetailsSC> CollData = null;
            // IsLoading is cleared before the error check, so an error reply also ends the busy
            // state.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out CollData))
                {
                    // Only the first row is used. With zero rows, the empty model set in getRecord
                    // remains and still gets IsReadOnly set below.
                    if (CollData.Count > 0)
                        CentralKycDetailContext = CollData[0];
                    // Only "Updated" unlocks the record; "Inserted", null or any other state shows
                    // it read-only. For example, loading a record while CrudState is null gives
                    // IsReadOnly true.
                    if (UserAction.CrudState == "Updated")
                    {
                        CentralKycDetailContext.IsReadOnly = false;
                    }
                    else
                    {
                        CentralKycDetailContext.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Locks the current model for editing. The model must not be null when this is called.
        /// </summary>
        public void IsReadOnly()
        {
            CentralKycDetailContext.IsReadOnly = true;
        }
        #endregion

        #region Popup Event
        /// <summary>
        /// Forwards a popup-opened event to the shared StaticCollection helper unchanged.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        /// <summary>
        /// Turns the visible text of the account-type flag combo into a code with
        /// ReturnHolderTypeFlagCode and stores it in CActHolderTypeFlagCode. Like the other combo
        /// handlers, it acts only when CrudState is Inserted or Updated and a model exists.
        /// </summary>
        private void cbcAccountTypeFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.HolderTypeFlag;

                        // The mapping uses the combo's Text, not its selected item. "US
                        // Reportable" becomes "01" and "Other Reportable" becomes "02". Any other
                        // text, including an empty combo, stores an empty string.
                        CentralKycDetailContext.CActHolderTypeFlagCode = ReturnHolderTypeFlagCode(cbcAccountTypeFlag.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Stores the account-type code from ReturnAccountTypeHolder in CAccountTypeCode; for
        /// example, "Small" becomes "02".
        /// </summary>
        private void cbcAccountType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.AccountTypeHolder;

                        CentralKycDetailContext.CAccountTypeCode = ReturnAccountTypeHolder(cbcAccountType.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Maps the cbcCorAddressType text with ReturnAddressCode into cCorAddressTypeCode; for
        /// example, "Registered Office" becomes "04".
        /// </summary>
        private void cbcCorAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.AddressType;
                        CentralKycDetailContext.cCorAddressTypeCode = ReturnAddressCode(cbcCorAddressType.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Counterpart for cbcPerAddressType, written to cPerAddressTypeCode; for example,
        /// "Residential" becomes "02".
        /// </summary>
        private void cbcPerAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.AddressType;

                        CentralKycDetailContext.cPerAddressTypeCode = ReturnAddressCode(cbcPerAddressType.Text);
                    }
                }
            }
        }
        /// <summary>
        /// Unlike the text-mapped combos, the identification type stores the selected item's
        /// CValueMember directly. Its codes therefore come from the combo's item list rather than
        /// from a switch in this class.
        /// </summary>
        private void cbcIdentificationType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        // With no selection nothing is written, so clearing the combo keeps the
                        // previous code in the model.
                        if (cbcIdentificationType.SelectedItem != null)
                        {
                            // Items in this combo must be ComboBoxData for this read to yield a
                            // code.
                            string SourceText = (cbcIdentificationType.SelectedItem as ComboBoxData).CValueMember;
                            CentralKycDetailContext.cIdentificationTypeCode = SourceText;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Risk category text is mapped by ReturnRiskCategoryCode into cRiskCategoryCode: High
        /// gives "01", Medium "02" and Low "03".
        /// </summary>
        private void cbcRiskCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.RiskCategory;

                        CentralKycDetailContext.cRiskCategoryCode = ReturnRiskCategoryCode(cbcRiskCategory.Text);
                    }
                }
            }
        }
        /// <summary>
        /// Copies the Choldertypecode of the selected holder type into CActHolderTypeCode. The row
        /// is read from the sender rather than from the named field.
        /// </summary>
        private void leAccountHolderType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {

                    if (CentralKycDetailContext != null)
                    {
                        LookUpEdit _Source = sender as LookUpEdit;
                        String _text = string.Empty;
                        // When nothing is selected, _text stays empty, and the whitespace test
                        // below then skips the write, leaving the previous code in the model.
                        if (leAccountHolderType != null && _Source.SelectedItem != null)
                            _text = (_Source.SelectedItem as getHolderTypeSC).Choldertypecode;

                        if (CentralKycDetailContext != null || _text != null)
                        {
                            // Blank or whitespace codes are not written, so a blank row in the
                            // list cannot erase an existing value.
                            if (!string.IsNullOrWhiteSpace(_text))
                                CentralKycDetailContext.CActHolderTypeCode = _text;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as the holder-type handler, taking Ccountry from the selected country row
        /// into cCountryofIncorpCode.
        /// </summary>
        private void leCountryIncorp_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {

                    if (CentralKycDetailContext != null)
                    {
                        LookUpEdit _Source = sender as LookUpEdit;
                        String _text = string.Empty;
                        if (leCountryIncorp != null && _Source.SelectedItem != null)
                            _text = (_Source.SelectedItem as getKraCityStateLookupSC).Ccountry;

                        if (CentralKycDetailContext != null || _text != null)
                        {
                            if (!string.IsNullOrWhiteSpace(_text))
                                CentralKycDetailContext.cCountryofIncorpCode = _text;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Writes the selected row's Ccountry into cCountryofResiCode. No selection, or a blank
        /// code, leaves the field unchanged.
        /// </summary>
        private void leCountryResidence_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        LookUpEdit _Source = sender as LookUpEdit;
                        String _text = string.Empty;
                        if (leCountryResidence != null && _Source.SelectedItem != null)
                            _text = (_Source.SelectedItem as getKraCityStateLookupSC).Ccountry;

                        if (CentralKycDetailContext != null || _text != null)
                        {
                            if (!string.IsNullOrWhiteSpace(_text))
                                CentralKycDetailContext.cCountryofResiCode = _text;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Writes the selected row's Ccountry into cTinIssuingCountryCode under the same rules.
        /// </summary>
        private void leTinIssuingCountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        LookUpEdit _Source = sender as LookUpEdit;
                        String _text = string.Empty;
                        if (leTinIssuingCountry != null && _Source.SelectedItem != null)
                            _text = (_Source.SelectedItem as getKraCityStateLookupSC).Ccountry;

                        if (CentralKycDetailContext != null || _text != null)
                        {
                            if (!string.IsNullOrWhiteSpace(_text))
                                CentralKycDetailContext.cTinIssuingCountryCode = _text;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Copies the first holder's residence status from the selected row into CresdstatuscodeFH.
        /// The model is used without a null check here, so it relies on the model set in the
        /// constructor or by getRecord.
        /// </summary>
        private void leResiStatusFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _Source = sender as LookUpEdit;
                    // A cleared selection writes nothing; the popup-close handler below also
                    // writes values picked through the popup.
                    if (_Source.SelectedItem != null)
                    {
                        CentralKycDetailContext.CresdstatuscodeFH = (_Source.SelectedItem as getResidenceStatusSC).Cresdstatuscode;
                    }
                }
            }
        }

        /// <summary>
        /// Copies the edit value into CresdstatuscodeFH when the popup closes. The gate here is any
        /// non-blank CrudState, not only Inserted or Updated, so this handler also writes in other
        /// named states.
        /// </summary>
        private void leResiStatusFH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Closing the popup with no value returns at once and leaves the model as it was.
            if (e.EditValue == null)
                return;
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    // A whitespace edit value is stored as an empty string. Otherwise its ToString
                    // form is stored, which for a lookup with ValueMember set is the member value
                    // of the chosen row.
                    if (e.EditValue != null)
                        CentralKycDetailContext.CresdstatuscodeFH = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        /// <summary>
        /// Popup-close path for the first holder's occupation. Only the Inserted or Updated state
        /// writes CoccupationcodeFH, and a whitespace value is stored as empty.
        /// </summary>
        private void leOccupationFH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue == null)
                return;
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        CentralKycDetailContext.CoccupationcodeFH = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        /// <summary>
        /// Selection path for the same field, copying Coccupationcode from the selected row. One
        /// choice can fire both paths, and each writes the same code.
        /// </summary>
        private void leOccupationFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _Source = sender as LookUpEdit;
                    if (_Source.SelectedItem != null)
                    {
                        CentralKycDetailContext.CoccupationcodeFH = (_Source.SelectedItem as getKraOccupationSC).Coccupationcode;
                    }
                }
            }
        }
        /// <summary>
        /// First holder account type through ReturnAccountTypeHolder into CAccountTypecodeFH.
        /// "Simplified (for low risk customers)" must match character for character to give "03".
        /// </summary>
        private void cbcAccountTypeFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.AccountTypeHolder;
                        CentralKycDetailContext.CAccountTypecodeFH = ReturnAccountTypeHolder(cbcAccountTypeFH.Text);
                    }
                }
            }
        }
        /// <summary>
        /// First holder father/spouse flag: ReturnNumFatherSpouseCode turns "Father" into "1" and
        /// "Spouse" into "2". These are single characters, unlike the other codes.
        /// </summary>
        private void cbcFatherSpouseFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.FatherSpouseFlag;
                        // Any other text, including an empty combo, stores an empty string in
                        // CFatherSpousecodeFH.
                        CentralKycDetailContext.CFatherSpousecodeFH = ReturnNumFatherSpouseCode(cbcFatherSpouseFH.Text);
                    }
                }
            }
        }
        /// <summary>
        /// First holder name prefix, taken from the selected ComboBoxData's CValueMember in the
        /// same way as the identification type.
        /// </summary>
        private void cbcPreFixFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.FatherSpousePrefix;
                        if (cbcPreFixFH.SelectedItem != null)
                        {
                            string SourceText = (cbcPreFixFH.SelectedItem as ComboBoxData).CValueMember;
                            CentralKycDetailContext.CPreFixFH = SourceText;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// First holder cbcPerAddressTypeFH text, mapped by ReturnAddressCode into
        /// cPerAddressTypecodeFH; for example, "Unspecified" becomes "05".
        /// </summary>
        private void cbcPerAddressTypeFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.AddressType;

                        CentralKycDetailContext.cPerAddressTypecodeFH = ReturnAddressCode(cbcPerAddressTypeFH.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Same mapping for the first holder's Cor address type, into cCorAddressTypecodeFH.
        /// </summary>
        private void cbcCorAddressTypeFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.AddressType;
                        CentralKycDetailContext.cCorAddressTypecodeFH = ReturnAddressCode(cbcCorAddressTypeFH.Text);
                    }
                }
            }
        }
        /// <summary>
        /// Popup-close path for the first holder's document submission code, gated on Inserted or
        /// Updated.
        /// </summary>
        private void leDocSubmissionFH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue == null)
                return;
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        CentralKycDetailContext.CdocsubmissioncodeFH = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        /// <summary>
        /// Selection path for CdocsubmissioncodeFH, copying Cdocsubmissioncode from the selected
        /// getKraDocSubmissionSC row.
        /// </summary>
        private void leDocSubmissionFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _Source = sender as LookUpEdit;
                    if (_Source.SelectedItem != null)
                    {
                        CentralKycDetailContext.CdocsubmissioncodeFH = (_Source.SelectedItem as getKraDocSubmissionSC).Cdocsubmissioncode;
                    }
                }
            }
        }
        /// <summary>
        /// Popup-close path for CCoraddressproofcodeFH. All guards, including a null check on the
        /// model, are folded into one condition.
        /// </summary>
        private void leCorrAddressProofFH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue == null)
                return;
            if (UserAction.CrudState != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated") && CentralKycDetailContext != null && e.EditValue != null)
            {
                CentralKycDetailContext.CCoraddressproofcodeFH = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
            }
        }
        /// <summary>
        /// Selection path for CCoraddressproofcodeFH; the selected item must be a
        /// getKraCorAddressProofSC.
        /// </summary>
        private void leCorrAddressProofFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _Source = sender as LookUpEdit;
                    if (_Source.SelectedItem != null)
                    {
                        CentralKycDetailContext.CCoraddressproofcodeFH = (_Source.SelectedItem as getKraCorAddressProofSC).CCoraddressproofcode;
                    }
                }
            }
        }
        /// <summary>
        /// Popup-close path for the first holder's address proof, CaddressproofcodeFH.
        /// </summary>
        private void leAddressProofFH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue == null)
                return;
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        CentralKycDetailContext.CaddressproofcodeFH = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        /// <summary>
        /// Selection path for the same field, reading Caddressproofcode from the
        /// getKraAddressProofSC row.
        /// </summary>
        private void leAddressProofFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _Source = sender as LookUpEdit;
                    if (_Source.SelectedItem != null)
                    {
                        CentralKycDetailContext.CaddressproofcodeFH = (_Source.SelectedItem as getKraAddressProofSC).Caddressproofcode;
                    }
                }
            }
        }
        /// <summary>
        /// Second holder counterpart of leResiStatusFH_PopupClosed, with the same broader gate of
        /// any non-blank CrudState.
        /// </summary>
        private void leResiStatusSH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue == null)
                return;
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (e.EditValue != null)
                        CentralKycDetailContext.CresdstatuscodeSH = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        /// <summary>
        /// Second holder residence status, copied from the selected row into CresdstatuscodeSH.
        /// </summary>
        private void leResiStatusSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _Source = sender as LookUpEdit;
                    if (_Source.SelectedItem != null)
                    {
                        CentralKycDetailContext.CresdstatuscodeSH = (_Source.SelectedItem as getResidenceStatusSC).Cresdstatuscode;
                    }
                }
            }
        }
        /// <summary>
        /// Popup-close path for CoccupationcodeSH. The SH occupation editor uses its own sorted
        /// list built by the lookup loader.
        /// </summary>
        private void leOccupationSH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue == null)
                return;
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        CentralKycDetailContext.CoccupationcodeSH = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        /// <summary>
        /// Selection path for CoccupationcodeSH.
        /// </summary>
        private void leOccupationSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _Source = sender as LookUpEdit;
                    if (_Source.SelectedItem != null)
                    {
                        CentralKycDetailContext.CoccupationcodeSH = (_Source.SelectedItem as getKraOccupationSC).Coccupationcode;
                    }
                }
            }
        }
        /// <summary>
        /// Second holder account type through ReturnAccountTypeHolder into CAccountTypecodeSH.
        /// </summary>
        private void cbcAccountTypeSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.AccountTypeHolder;
                        CentralKycDetailContext.CAccountTypecodeSH = ReturnAccountTypeHolder(cbcAccountTypeSH.Text);
                    }
                }
            }
        }
        /// <summary>
        /// Second holder father/spouse flag: "1", "2", or empty for any other text.
        /// </summary>
        private void cbcFatherSpouseSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.FatherSpouseFlag;
                        CentralKycDetailContext.CFatherSpousecodeSH = ReturnNumFatherSpouseCode(cbcFatherSpouseSH.Text);
                    }
                }
            }
        }
        /// <summary>
        /// Second holder prefix from the selected item's CValueMember; no selection leaves
        /// CPreFixSH unchanged.
        /// </summary>
        private void cbcPreFixSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.FatherSpousePrefix;
                        if (cbcPreFixSH.SelectedItem != null)
                        {
                            string SourceText = (cbcPreFixSH.SelectedItem as ComboBoxData).CValueMember;
                            CentralKycDetailContext.CPreFixSH = SourceText;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Second holder Per address type into cPerAddressTypecodeSH; for example, "Residential or
        /// Business" becomes "01".
        /// </summary>
        private void cbcPerAddressTypeSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.AddressType;

                        CentralKycDetailContext.cPerAddressTypecodeSH = ReturnAddressCode(cbcPerAddressTypeSH.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Second holder Cor address type into cCorAddressTypecodeSH.
        /// </summary>
        private void cbcCorAddressTypeSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        ComboBoxSource _Source = _static.AddressType;
                        CentralKycDetailContext.cCorAddressTypecodeSH = ReturnAddressCode(cbcCorAddressTypeSH.Text);
                    }
                }
            }
        }
        /// <summary>
        /// Selection path for CdocsubmissioncodeSH.
        /// </summary>
        private void leDocSubmissionSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _Source = sender as LookUpEdit;
                    if (_Source.SelectedItem != null)
                    {
                        CentralKycDetailContext.CdocsubmissioncodeSH = (_Source.SelectedItem as getKraDocSubmissionSC).Cdocsubmissioncode;
                    }
                }
            }
        }
        /// <summary>
        /// Popup-close path for CdocsubmissioncodeSH, gated on Inserted or Updated.
        /// </summary>
        private void leDocSubmissionSH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue == null)
                return;
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        CentralKycDetailContext.CdocsubmissioncodeSH = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        /// <summary>
        /// Second holder Cor address proof at popup close, with the model null check folded into
        /// the single condition.
        /// </summary>
        private void leCorrAddressProofSH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue == null)
                return;
            if (UserAction.CrudState != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated") && CentralKycDetailContext != null && e.EditValue != null)
            {
                CentralKycDetailContext.CCoraddressproofcodeSH = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
            }
        }
        /// <summary>
        /// Selection path for CCoraddressproofcodeSH.
        /// </summary>
        private void leCorrAddressProofSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _Source = sender as LookUpEdit;
                    if (_Source.SelectedItem != null)
                    {
                        CentralKycDetailContext.CCoraddressproofcodeSH = (_Source.SelectedItem as getKraCorAddressProofSC).CCoraddressproofcode;
                    }
                }
            }
        }
        /// <summary>
        /// Popup-close path for CaddressproofcodeSH.
        /// </summary>
        private void leAddressProofSH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue == null)
                return;
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        CentralKycDetailContext.CaddressproofcodeSH = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        /// <summary>
        /// Selection path for CaddressproofcodeSH, reading Caddressproofcode from the selected row.
        /// </summary>
        private void leAddressProofSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _Source = sender as LookUpEdit;
                    if (_Source.SelectedItem != null)
                    {
                        CentralKycDetailContext.CaddressproofcodeSH = (_Source.SelectedItem as getKraAddressProofSC).Caddressproofcode;
                    }
                }
            }
        }
        /// <summary>
        /// Maps address-type text shown in a combo to its two-digit code. Matching is exact and
        /// case-sensitive, so "business" or "Business " falls through every case. It then returns
        /// the empty string, which the handlers store as it is.
        /// </summary>
        public string ReturnAddressCode(string Value)
        {
            string rvalue = string.Empty;
            switch (Value)
            {
                case "Residential or Business":
                    rvalue = "01";
                    break;
                case "Residential":
                    rvalue = "02";
                    break;
                case "Business":
                    rvalue = "03";
                    break;
                case "Registered Office":
                    rvalue = "04";
                    break;
                case "Unspecified":
                    rvalue = "05";
                    break;
            }
            return rvalue;
        }
        /// <summary>
        /// Two-case mapping for the account-type flag; any text outside the two cases gives an
        /// empty string.
        /// </summary>
        public string ReturnHolderTypeFlagCode(string Value)
        {
            string rvalue = string.Empty;
            switch (Value)
            {
                case "US Reportable":
                    rvalue = "01";
                    break;
                case "Other Reportable":
                    rvalue = "02";
                    break;
            }
            return rvalue;
        }
        /// <summary>
        /// Maps account-type text to "01" through "03". The third label must include its wording in
        /// parentheses, so a shortened label returns empty.
        /// </summary>
        public string ReturnAccountTypeHolder(string Value)
        {
            string rvalue = string.Empty;
            switch (Value)
            {
                case "Normal":
                    rvalue = "01";
                    break;
                case "Small":
                    rvalue = "02";
                    break;
                case "Simplified (for low risk customers)":
                    rvalue = "03";
                    break;
            }
            return rvalue;
        }
        /// <summary>
        /// Risk category text to code, with the highest risk first: "High" is "01" and "Low" is
        /// "03".
        /// </summary>
        public string ReturnRiskCategoryCode(string Value)
        {
            string rvalue = string.Empty;
            switch (Value)
            {
                case "High":
                    rvalue = "01";
                    break;
                case "Medium":
                    rvalue = "02";
                    break;
                case "Low":
                    rvalue = "03";
                    break;
            }
            return rvalue;
        }
        /// <summary>
        /// Returns a one-character code, unlike the two-character codes of the other mappers.
        /// </summary>
        public string ReturnNumFatherSpouseCode(string Value)
        {
            string rvalue = string.Empty;
            switch (Value)
            {
                case "Father":
                    rvalue = "1";
                    break;
                case "Spouse":
                    rvalue = "2";
                    break;
            }
            return rvalue;
        }
        /// <summary>
        /// Rejects a dtdeclaration date of today or later by clearing the editor and showing a
        /// message. It checks only while some CRUD state is set.
        /// </summary>
        private void dtdeclaration_Validate(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // An empty display text skips the check, so a cleared date is accepted.
                if (dtdeclaration.DisplayText != null && dtdeclaration.DisplayText != "")
                {
                    // The text passes through FenraTo.Helper.year4Dig and must then match
                    // dd/MM/yyyy exactly under en-GB. Text in any other shape makes ParseExact
                    // throw FormatException.
                    DateTime DeclarationDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtdeclaration.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // DateTime.Today carries a midnight time, so a date equal to today also fails
                    // the check; today's date is rejected and yesterday's is accepted.
                    if (DeclarationDate >= DateTime.Today)
                    {
                        // The text is cleared before the message, so the rejected date does not
                        // stay in the editor.
                        dtdeclaration.Text = "";
                        MessageHelper.Show("Declaration Date cannot be Future date or Current Date", "Message Box", dtdeclaration);
                        return;
                    }
                }
            }           
        }
        /// <summary>
        /// Same rule for the second holder's declaration date, applied when the editor loses focus.
        /// </summary>
        private void dtdeclarationSH_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (dtdeclarationSH.DisplayText != null && dtdeclarationSH.DisplayText != "")
                {
                    DateTime DeclarationDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtdeclarationSH.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (DeclarationDate >= DateTime.Today)
                    {
                        dtdeclarationSH.Text = "";
                        MessageHelper.Show("Second Holder Declaration Date cannot be Future date or Current Date ", "Message Box", dtdeclarationSH);
                        return;
                    }
                }
            }            
        }

        /// <summary>
        /// Same rule for the first holder's declaration date; Dispose detaches this method from
        /// that editor's Validate event.
        /// </summary>
        private void dtdeclarationFH_Lostfocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (dtdeclarationFH.DisplayText != null && dtdeclarationFH.DisplayText != "")
                {
                    DateTime DeclarationDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtdeclarationFH.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (DeclarationDate >= DateTime.Today)
                    {
                        dtdeclarationFH.Text = "";
                        MessageHelper.Show("First Holder Declaration Date cannot be Future date or Current Date ", "Message Box", dtdeclarationFH);
                        return;
                    }
                }
            }
        }        

        /// <summary>
        /// Validates the two UID editors on losing focus and accepts exactly twelve digits. A
        /// non-digit entry, or one of another length, clears the editor and shows a message. A
        /// valid value is written to UidaadharFH or UidaadharSH.
        /// </summary>
        private void Text_Validate(object sender, ValidationEventArgs e)
        {
            // Runs only while a non-empty CRUD state is set, so values shown with no action in
            // progress are not checked.
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                Control _sender = (Control)sender;
                // Only validation raised by losing focus is handled; validation from any other
                // source passes through untouched.
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && e.UpdateSource.ToString() == "LostFocus")
                {
                    // A null value is left alone, so an editor with no value raises no message.
                    if(e.Value != null)
                    {
                        if (_sender is TextEdit)
                        {
                            TextEdit _tb = (TextEdit)_sender;
                            // The editor is identified by its Name, so this branch depends on the
                            // markup keeping the name txtUidAadharFH.
                            if (_tb.Name == "txtUidAadharFH")
                            {
                                // All(Char.IsDigit) is true for an empty string, so "" passes here
                                // and then fails the length test. "12a4" fails here and returns
                                // before the length test.
                                if (!e.Value.ToString().All(Char.IsDigit))
                                {
                                    MessageHelper.Show("Enter Valid UID", "Error", txtUidAadharFH);
                                    txtUidAadharFH.Text = "";
                                    return;
                                }

                                // The length must be exactly 12: "123456789012" is stored and
                                // "12345" clears the field with a message.
                                if (e.Value.ToString().Length == 12)
                                {
                                    // The model is written only when this comparison finds the
                                    // stored value and the entered value different.
                                    if (CentralKycDetailContext.UidaadharFH != e.Value)
                                    {
                                        CentralKycDetailContext.UidaadharFH = e.Value.ToString();
                                    }
                                }
                                else
                                {
                                    MessageHelper.Show("UID must be 12 digit", "Error", txtUidAadharFH);
                                    txtUidAadharFH.Text = "";
                                }
                            }
                            else if(_tb.Name == "txtUidAadharSH")
                            {
                                // Second holder branch with the same rules, writing UidaadharSH.
                                if (!e.Value.ToString().All(Char.IsDigit))
                                {
                                    MessageHelper.Show("Enter Valid UID", "Error", txtUidAadharSH);
                                    txtUidAadharSH.Text = "";
                                    return;
                                }

                                if (e.Value.ToString().Length == 12)
                                {
                                    if (CentralKycDetailContext.UidaadharSH != e.Value)
                                    {
                                        CentralKycDetailContext.UidaadharSH = e.Value.ToString();
                                    }
                                }
                                else
                                {
                                    MessageHelper.Show("UID must be 12 digit", "Error", txtUidAadharSH);
                                    txtUidAadharSH.Text = "";
                                }
                            }
                        }
                    }
                }
            }
        }
        #endregion
        #region IBaseControl

        /// <summary>
        /// Returns the fixed title this control reports through IBaseControl.
        /// </summary>
        public string GetTitle()
        {
            return "Central Kyc Details";
        }

        /// <summary>
        /// Returns null, so this control names no editor to receive focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Tears the control down. The current service client is aborted and its completion
        /// handlers removed first. Event handlers are then detached from the editors. Finally
        /// templates, tooltips, data contexts, member names, item sources, values, masks and texts
        /// are cleared, and the editor fields and LayoutRoot are set to null. No other member of
        /// this control may be used afterwards.
        /// </summary>
        public void Dispose()
        {
            // When no client has been created yet, the abort step is skipped.
            if (_MasterProxy != null)
            {
                // Abort ends the WCF client without a graceful close. Removing the two handlers
                // means a reply that still arrives no longer reaches this control's methods.
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getCentralKycDetailsCompleted -= new EventHandler<getCentralKycDetailsCompletedEventArgs>(_MasterProxy_getCentralKycDetailsCompleted);
                _MasterProxy = null;
            }
            // Each line removes one handler from one editor event. Removing a delegate that is not
            // attached leaves a .NET event unchanged, so these lines do not fail if the markup
            // wired an event differently.
            dtdeclarationFH.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtdeclarationFH_Lostfocus);
            dtdeclarationSH.LostFocus -= new RoutedEventHandler(this.dtdeclarationSH_LostFocus);
            dtdeclaration.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtdeclaration_Validate);
            // PopupOpenedEvent is shared by many editors, so it is removed from each editor one by
            // one.
            cbcAccountTypeFlag.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcAccountTypeFlag.SelectedIndexChanged -= new RoutedEventHandler(this.cbcAccountTypeFlag_SelectedIndexChanged);
            leAccountHolderType.SelectedIndexChanged -= new RoutedEventHandler(this.leAccountHolderType_SelectedIndexChanged);
            leAccountHolderType.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcAccountType.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcAccountType.SelectedIndexChanged -= new RoutedEventHandler(this.cbcAccountType_SelectedIndexChanged);
            leCountryIncorp.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leCountryIncorp.SelectedIndexChanged -= new RoutedEventHandler(this.leCountryIncorp_SelectedIndexChanged);
            leCountryResidence.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leCountryResidence.SelectedIndexChanged -= new RoutedEventHandler(this.leCountryResidence_SelectedIndexChanged);
            cbcCorAddressType.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcCorAddressType.SelectedIndexChanged -= new RoutedEventHandler(this.cbcCorAddressType_SelectedIndexChanged);
            cbcPerAddressType.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcPerAddressType.SelectedIndexChanged -= new RoutedEventHandler(this.cbcPerAddressType_SelectedIndexChanged);
            cbcIdentificationType.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcIdentificationType.SelectedIndexChanged -= new RoutedEventHandler(this.cbcIdentificationType_SelectedIndexChanged);
            leTinIssuingCountry.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leTinIssuingCountry.SelectedIndexChanged -= new RoutedEventHandler(this.leTinIssuingCountry_SelectedIndexChanged);
            cbcRiskCategory.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcRiskCategory.SelectedIndexChanged -= new RoutedEventHandler(this.cbcRiskCategory_SelectedIndexChanged);
            dtdeclaration.LostFocus -= new RoutedEventHandler(this.dtdeclaration_Validate);
            leResiStatusFH.PopupClosed -= new ClosePopupEventHandler(this.leResiStatusFH_PopupClosed);
            leResiStatusFH.SelectedIndexChanged -= new RoutedEventHandler(this.leResiStatusFH_SelectedIndexChanged);
            leResiStatusFH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leOccupationFH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leOccupationFH.SelectedIndexChanged -= new RoutedEventHandler(this.leOccupationFH_SelectedIndexChanged);
            leOccupationFH.PopupClosed -= new ClosePopupEventHandler(this.leOccupationFH_PopupClosed);
            cbcAccountTypeFH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcAccountTypeFH.SelectedIndexChanged -= new RoutedEventHandler(this.cbcAccountTypeFH_SelectedIndexChanged);
            leDocSubmissionFH.PopupClosed -= new ClosePopupEventHandler(this.leDocSubmissionFH_PopupClosed);
            leDocSubmissionFH.SelectedIndexChanged -= new RoutedEventHandler(this.leDocSubmissionFH_SelectedIndexChanged);
            leDocSubmissionFH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcFatherSpouseFH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcFatherSpouseFH.SelectedIndexChanged -= new RoutedEventHandler(this.cbcFatherSpouseFH_SelectedIndexChanged);
            cbcPreFixFH.SelectedIndexChanged -= new RoutedEventHandler(this.cbcPreFixFH_SelectedIndexChanged);
            cbcPreFixFH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcCorAddressTypeFH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcCorAddressTypeFH.SelectedIndexChanged -= new RoutedEventHandler(this.cbcCorAddressTypeFH_SelectedIndexChanged);
            cbcPerAddressTypeFH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcPerAddressTypeFH.SelectedIndexChanged -= new RoutedEventHandler(this.cbcPerAddressType_SelectedIndexChanged);
            leCorrAddressProofFH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leCorrAddressProofFH.PopupClosed -= new ClosePopupEventHandler(this.leCorrAddressProofFH_PopupClosed);
            leCorrAddressProofFH.SelectedIndexChanged -= new RoutedEventHandler(this.leCorrAddressProofFH_SelectedIndexChanged);
            leAddressProofFH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leAddressProofFH.SelectedIndexChanged -= new RoutedEventHandler(this.leAddressProofFH_SelectedIndexChanged);
            leAddressProofFH.PopupClosed -= new ClosePopupEventHandler(this.leAddressProofFH_PopupClosed);
            leResiStatusSH.PopupClosed -= new ClosePopupEventHandler(this.leResiStatusSH_PopupClosed);
            leResiStatusSH.SelectedIndexChanged -= new RoutedEventHandler(this.leResiStatusSH_SelectedIndexChanged);
            leResiStatusSH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leOccupationSH.PopupClosed -= new ClosePopupEventHandler(this.leOccupationSH_PopupClosed);
            leOccupationSH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leOccupationSH.SelectedIndexChanged -= new RoutedEventHandler(this.leOccupationSH_SelectedIndexChanged);
            cbcAccountTypeSH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcAccountTypeSH.SelectedIndexChanged -= new RoutedEventHandler(this.cbcAccountTypeSH_SelectedIndexChanged);
            leDocSubmissionSH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leDocSubmissionSH.SelectedIndexChanged -= new RoutedEventHandler(this.leDocSubmissionSH_SelectedIndexChanged);
            cbcFatherSpouseSH.SelectedIndexChanged -= new RoutedEventHandler(this.cbcFatherSpouseSH_SelectedIndexChanged);
            cbcPreFixSH.SelectedIndexChanged -= new RoutedEventHandler(this.cbcPreFixSH_SelectedIndexChanged);
            cbcPerAddressTypeSH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcPerAddressTypeSH.SelectedIndexChanged -= new RoutedEventHandler(this.cbcPerAddressTypeSH_SelectedIndexChanged);
            cbcCorAddressTypeSH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcCorAddressTypeSH.SelectedIndexChanged -= new RoutedEventHandler(this.cbcCorAddressTypeSH_SelectedIndexChanged);
            leCorrAddressProofSH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leCorrAddressProofSH.PopupClosed -= new ClosePopupEventHandler(this.leCorrAddressProofSH_PopupClosed);
            leCorrAddressProofSH.SelectedIndexChanged -= new RoutedEventHandler(this.leCorrAddressProofSH_SelectedIndexChanged);
            leAddressProofSH.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            leAddressProofSH.PopupClosed -= new ClosePopupEventHandler(this.leAddressProofSH_PopupClosed);
            leAddressProofSH.SelectedIndexChanged -= new RoutedEventHandler(this.leAddressProofSH_SelectedIndexChanged);
            txtUidAadharFH.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.Text_Validate);
            txtUidAadharSH.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.Text_Validate);

            // Popup templates of the lookup editors are set to null; the nested assignment writes
            // the same property twice and leaves it null.
            leDocSubmissionFH.PopupContentTemplate = (this.leDocSubmissionFH.PopupContentTemplate = (ControlTemplate)null);
            leOccupationFH.PopupContentTemplate = (this.leOccupationFH.PopupContentTemplate = (ControlTemplate)null);
            leResiStatusFH.PopupContentTemplate = (this.leResiStatusFH.PopupContentTemplate = (ControlTemplate)null);
            leTinIssuingCountry.PopupContentTemplate = (this.leTinIssuingCountry.PopupContentTemplate = (ControlTemplate)null);
            leCountryResidence.PopupContentTemplate = (this.leCountryResidence.PopupContentTemplate = (ControlTemplate)null);
            leCountryIncorp.PopupContentTemplate = (this.leCountryIncorp.PopupContentTemplate = (ControlTemplate)null);
            leAccountHolderType.PopupContentTemplate = (this.leAccountHolderType.PopupContentTemplate = (ControlTemplate)null);
            leCorrAddressProofFH.PopupContentTemplate = (this.leCorrAddressProofFH.PopupContentTemplate = (ControlTemplate)null);
            leAddressProofFH.PopupContentTemplate = (this.leAddressProofFH.PopupContentTemplate = (ControlTemplate)null);
            leResiStatusSH.PopupContentTemplate = (this.leResiStatusSH.PopupContentTemplate = (ControlTemplate)null);
            leOccupationSH.PopupContentTemplate = (this.leOccupationSH.PopupContentTemplate = (ControlTemplate)null);
            leDocSubmissionSH.PopupContentTemplate = (this.leDocSubmissionSH.PopupContentTemplate = (ControlTemplate)null);
            leCorrAddressProofSH.PopupContentTemplate = (this.leCorrAddressProofSH.PopupContentTemplate = (ControlTemplate)null);
            leAddressProofSH.PopupContentTemplate = (this.leAddressProofSH.PopupContentTemplate = (ControlTemplate)null);
            // Tooltips are cleared on the combo and lookup editors.
            cbcAccountTypeFlag.ToolTip = (this.cbcAccountTypeFlag.ToolTip = null);
            leAccountHolderType.ToolTip = (this.leAccountHolderType.ToolTip = null);
            cbcAccountType.ToolTip = (this.cbcAccountType.ToolTip = null);
            leCountryIncorp.ToolTip = (this.leCountryIncorp.ToolTip = null);
            leCountryResidence.ToolTip = (this.leCountryResidence.ToolTip = null);
            cbcCorAddressType.ToolTip = (this.cbcCorAddressType.ToolTip = null);
            cbcPerAddressType.ToolTip = (this.cbcPerAddressType.ToolTip = null);
            cbcIdentificationType.ToolTip = (this.cbcIdentificationType.ToolTip = null);
            leTinIssuingCountry.ToolTip = (this.leTinIssuingCountry.ToolTip = null);
            cbcRiskCategory.ToolTip = (this.cbcRiskCategory.ToolTip = null);
            leResiStatusFH.ToolTip = (this.leResiStatusFH.ToolTip = null);
            leResiStatusSH.ToolTip = (this.leResiStatusSH.ToolTip = null);
            leOccupationFH.ToolTip = (this.leOccupationFH.ToolTip = null);
            cbcAccountTypeFH.ToolTip = (this.cbcAccountTypeFH.ToolTip = null);
            cbcAccountTypeFH.ToolTip = (this.cbcAccountTypeFH.ToolTip = null);
            leDocSubmissionFH.ToolTip = (this.leDocSubmissionFH.ToolTip = null);
            cbcFatherSpouseFH.ToolTip = (this.cbcFatherSpouseFH.ToolTip = null);
            cbcCorAddressTypeFH.ToolTip = (this.cbcCorAddressTypeFH.ToolTip = null);
            cbcPerAddressTypeFH.ToolTip = (this.cbcPerAddressTypeFH.ToolTip = null);
            leCorrAddressProofFH.ToolTip = (this.leCorrAddressProofFH.ToolTip = null);
            leAddressProofFH.ToolTip = (this.leAddressProofFH.ToolTip = null);
            leOccupationSH.ToolTip = (this.leOccupationSH.ToolTip = null);
            cbcAccountTypeSH.ToolTip = (this.cbcAccountTypeSH.ToolTip = null);
            leDocSubmissionSH.ToolTip = (this.leDocSubmissionSH.ToolTip = null);
            cbcFatherSpouseSH.ToolTip = (this.cbcFatherSpouseSH.ToolTip = null);
            cbcPreFixSH.ToolTip = (this.cbcPreFixSH.ToolTip = null);
            cbcPerAddressTypeSH.ToolTip = (this.cbcPerAddressTypeSH.ToolTip = null);
            cbcCorAddressTypeSH.ToolTip = (this.cbcCorAddressTypeSH.ToolTip = null);
            leCorrAddressProofSH.ToolTip = (this.leCorrAddressProofSH.ToolTip = null);
            leAddressProofSH.ToolTip = (this.leAddressProofSH.ToolTip = null);
            // Each editor's own DataContext is cleared here, before the fields are nulled further
            // down.
            cbcAccountTypeFlag.DataContext = (this.cbcAccountTypeFlag.DataContext = null);
            leAccountHolderType.DataContext = (this.leAccountHolderType.DataContext = null);
            cbcAccountType.DataContext = (this.cbcAccountType.DataContext = null);
            leCountryIncorp.DataContext = (this.leCountryIncorp.DataContext = null);
            leCountryResidence.DataContext = (this.leCountryResidence.DataContext = null);
            cbcCorAddressType.DataContext = (this.cbcCorAddressType.DataContext = null);
            cbcPerAddressType.DataContext = (this.cbcPerAddressType.DataContext = null);
            cbcIdentificationType.DataContext = (this.cbcIdentificationType.DataContext = null);
            leTinIssuingCountry.DataContext = (this.leTinIssuingCountry.DataContext = null);
            cbcRiskCategory.DataContext = (this.cbcRiskCategory.DataContext = null);
            leResiStatusFH.DataContext = (this.leResiStatusFH.DataContext = null);
            leResiStatusSH.DataContext = (this.leResiStatusSH.DataContext = null);
            leOccupationFH.DataContext = (this.leOccupationFH.DataContext = null);
            cbcAccountTypeFH.DataContext = (this.cbcAccountTypeFH.DataContext = null);
            cbcAccountTypeFH.DataContext = (this.cbcAccountTypeFH.DataContext = null);
            leDocSubmissionFH.DataContext = (this.leDocSubmissionFH.DataContext = null);
            cbcFatherSpouseFH.DataContext = (this.cbcFatherSpouseFH.DataContext = null);
            cbcCorAddressTypeFH.DataContext = (this.cbcCorAddressTypeFH.DataContext = null);
            cbcPerAddressTypeFH.DataContext = (this.cbcPerAddressTypeFH.DataContext = null);
            leCorrAddressProofFH.DataContext = (this.leCorrAddressProofFH.DataContext = null);
            leAddressProofFH.DataContext = (this.leAddressProofFH.DataContext = null);
            leOccupationSH.DataContext = (this.leOccupationSH.DataContext = null);
            cbcAccountTypeSH.DataContext = (this.cbcAccountTypeSH.DataContext = null);
            leDocSubmissionSH.DataContext = (this.leDocSubmissionSH.DataContext = null);
            cbcFatherSpouseSH.DataContext = (this.cbcFatherSpouseSH.DataContext = null);
            cbcPreFixSH.DataContext = (this.cbcPreFixSH.DataContext = null);
            cbcPerAddressTypeSH.DataContext = (this.cbcPerAddressTypeSH.DataContext = null);
            cbcCorAddressTypeSH.DataContext = (this.cbcCorAddressTypeSH.DataContext = null);
            leCorrAddressProofSH.DataContext = (this.leCorrAddressProofSH.DataContext = null);
            leAddressProofSH.DataContext = (this.leAddressProofSH.DataContext = null);
            // Display and value member names are cleared before the item sources.
            cbcAccountTypeFlag.DisplayMember = (this.cbcAccountTypeFlag.DisplayMember = (string)null);
            leAccountHolderType.DisplayMember = (this.leAccountHolderType.DisplayMember = (string)null);
            cbcAccountType.DisplayMember = (this.cbcAccountType.DisplayMember = (string)null);
            leCountryIncorp.DisplayMember = (this.leCountryIncorp.DisplayMember = (string)null);
            leCountryResidence.DisplayMember = (this.leCountryResidence.DisplayMember = (string)null);
            cbcCorAddressType.DisplayMember = (this.cbcCorAddressType.DisplayMember = (string)null);
            cbcPerAddressType.DisplayMember = (this.cbcPerAddressType.DisplayMember = (string)null);
            cbcIdentificationType.DisplayMember = (this.cbcIdentificationType.DisplayMember = (string)null);
            leTinIssuingCountry.DisplayMember = (this.leTinIssuingCountry.DisplayMember = (string)null);
            cbcRiskCategory.DisplayMember = (this.cbcRiskCategory.DisplayMember = (string)null);
            leResiStatusFH.DisplayMember = (this.leResiStatusFH.DisplayMember = (string)null);
            leResiStatusSH.DisplayMember = (this.leResiStatusSH.DisplayMember = (string)null);
            leOccupationFH.DisplayMember = (this.leOccupationFH.DisplayMember = (string)null);
            cbcAccountTypeFH.DisplayMember = (this.cbcAccountTypeFH.DisplayMember = (string)null);
            cbcAccountTypeFH.DisplayMember = (this.cbcAccountTypeFH.DisplayMember = (string)null);
            leDocSubmissionFH.DisplayMember = (this.leDocSubmissionFH.DisplayMember = (string)null);
            cbcFatherSpouseFH.DisplayMember = (this.cbcFatherSpouseFH.DisplayMember = (string)null);
            cbcCorAddressTypeFH.DisplayMember = (this.cbcCorAddressTypeFH.DisplayMember = (string)null);
            cbcPerAddressTypeFH.DisplayMember = (this.cbcPerAddressTypeFH.DisplayMember = (string)null);
            leCorrAddressProofFH.DisplayMember = (this.leCorrAddressProofFH.DisplayMember = (string)null);
            leAddressProofFH.DisplayMember = (this.leAddressProofFH.DisplayMember = (string)null);
            leOccupationSH.DisplayMember = (this.leOccupationSH.DisplayMember = (string)null);
            cbcAccountTypeSH.DisplayMember = (this.cbcAccountTypeSH.DisplayMember = (string)null);
            leDocSubmissionSH.DisplayMember = (this.leDocSubmissionSH.DisplayMember = (string)null);
            cbcFatherSpouseSH.DisplayMember = (this.cbcFatherSpouseSH.DisplayMember = (string)null);
            cbcPreFixSH.DisplayMember = (this.cbcPreFixSH.DisplayMember = (string)null);
            cbcPerAddressTypeSH.DisplayMember = (this.cbcPerAddressTypeSH.DisplayMember = (string)null);
            cbcCorAddressTypeSH.DisplayMember = (this.cbcCorAddressTypeSH.DisplayMember = (string)null);
            leCorrAddressProofSH.DisplayMember = (this.leCorrAddressProofSH.DisplayMember = (string)null);
            leAddressProofSH.DisplayMember = (this.leAddressProofSH.DisplayMember = (string)null);
            // Value members are cleared the same way, so no editor still resolves a property name
            // after teardown.
            cbcAccountTypeFlag.ValueMember = (this.cbcAccountTypeFlag.ValueMember = (string)null);
            leAccountHolderType.ValueMember = (this.leAccountHolderType.ValueMember = (string)null);
            cbcAccountType.ValueMember = (this.cbcAccountType.ValueMember = (string)null);
            leCountryIncorp.ValueMember = (this.leCountryIncorp.ValueMember = (string)null);
            leCountryResidence.ValueMember = (this.leCountryResidence.ValueMember = (string)null);
            cbcCorAddressType.ValueMember = (this.cbcCorAddressType.ValueMember = (string)null);
            cbcPerAddressType.ValueMember = (this.cbcPerAddressType.ValueMember = (string)null);
            cbcIdentificationType.ValueMember = (this.cbcIdentificationType.ValueMember = (string)null);
            leTinIssuingCountry.ValueMember = (this.leTinIssuingCountry.ValueMember = (string)null);
            cbcRiskCategory.ValueMember = (this.cbcRiskCategory.ValueMember = (string)null);
            leResiStatusFH.ValueMember = (this.leResiStatusFH.ValueMember = (string)null);
            leResiStatusSH.ValueMember = (this.leResiStatusSH.ValueMember = (string)null);
            leOccupationFH.ValueMember = (this.leOccupationFH.ValueMember = (string)null);
            cbcAccountTypeFH.ValueMember = (this.cbcAccountTypeFH.ValueMember = (string)null);
            cbcAccountTypeFH.ValueMember = (this.cbcAccountTypeFH.ValueMember = (string)null);
            leDocSubmissionFH.ValueMember = (this.leDocSubmissionFH.ValueMember = (string)null);
            cbcFatherSpouseFH.ValueMember = (this.cbcFatherSpouseFH.ValueMember = (string)null);
            cbcCorAddressTypeFH.ValueMember = (this.cbcCorAddressTypeFH.ValueMember = (string)null);
            cbcPerAddressTypeFH.ValueMember = (this.cbcPerAddressTypeFH.ValueMember = (string)null);
            leCorrAddressProofFH.ValueMember = (this.leCorrAddressProofFH.ValueMember = (string)null);
            leAddressProofFH.ValueMember = (this.leAddressProofFH.ValueMember = (string)null);
            leOccupationSH.ValueMember = (this.leOccupationSH.ValueMember = (string)null);
            cbcAccountTypeSH.ValueMember = (this.cbcAccountTypeSH.ValueMember = (string)null);
            leDocSubmissionSH.ValueMember = (this.leDocSubmissionSH.ValueMember = (string)null);
            cbcFatherSpouseSH.ValueMember = (this.cbcFatherSpouseSH.ValueMember = (string)null);
            cbcPreFixSH.ValueMember = (this.cbcPreFixSH.ValueMember = (string)null);
            cbcPerAddressTypeSH.ValueMember = (this.cbcPerAddressTypeSH.ValueMember = (string)null);
            cbcCorAddressTypeSH.ValueMember = (this.cbcCorAddressTypeSH.ValueMember = (string)null);
            leCorrAddressProofSH.ValueMember = (this.leCorrAddressProofSH.ValueMember = (string)null);
            leAddressProofSH.ValueMember = (this.leAddressProofSH.ValueMember = (string)null);
            // Item sources are set to null: first for the lookup editors filled from the service
            // reply, then for all the combo and lookup editors again.
            leDocSubmissionFH.ItemsSource = (this.leDocSubmissionFH.ItemsSource = (System.Collections.IEnumerable)null);
            leOccupationFH.ItemsSource = (this.leOccupationFH.ItemsSource = (System.Collections.IEnumerable)null);
            leResiStatusFH.ItemsSource = (this.leResiStatusFH.ItemsSource = (System.Collections.IEnumerable)null);
            leTinIssuingCountry.ItemsSource = (this.leTinIssuingCountry.ItemsSource = (System.Collections.IEnumerable)null);
            leCountryResidence.ItemsSource = (this.leCountryResidence.ItemsSource = (System.Collections.IEnumerable)null);
            leCountryIncorp.ItemsSource = (this.leCountryIncorp.ItemsSource = (System.Collections.IEnumerable)null);
            leAccountHolderType.ItemsSource = (this.leAccountHolderType.ItemsSource = (System.Collections.IEnumerable)null);
            leCorrAddressProofFH.ItemsSource = (this.leCorrAddressProofFH.ItemsSource = (System.Collections.IEnumerable)null);
            leAddressProofFH.ItemsSource = (this.leAddressProofFH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcAccountTypeFlag.ItemsSource = (this.cbcAccountTypeFlag.ItemsSource = (System.Collections.IEnumerable)null);
            leAccountHolderType.ItemsSource = (this.leAccountHolderType.ItemsSource = (System.Collections.IEnumerable)null);
            cbcAccountType.ItemsSource = (this.cbcAccountType.ItemsSource = (System.Collections.IEnumerable)null);
            leCountryIncorp.ItemsSource = (this.leCountryIncorp.ItemsSource = (System.Collections.IEnumerable)null);
            leCountryResidence.ItemsSource = (this.leCountryResidence.ItemsSource = (System.Collections.IEnumerable)null);
            cbcCorAddressType.ItemsSource = (this.cbcCorAddressType.ItemsSource = (System.Collections.IEnumerable)null);
            cbcPerAddressType.ItemsSource = (this.cbcPerAddressType.ItemsSource = (System.Collections.IEnumerable)null);
            cbcIdentificationType.ItemsSource = (this.cbcIdentificationType.ItemsSource = (System.Collections.IEnumerable)null);
            leTinIssuingCountry.ItemsSource = (this.leTinIssuingCountry.ItemsSource = (System.Collections.IEnumerable)null);
            cbcRiskCategory.ItemsSource = (this.cbcRiskCategory.ItemsSource = (System.Collections.IEnumerable)null);
            leResiStatusFH.ItemsSource = (this.leResiStatusFH.ItemsSource = (System.Collections.IEnumerable)null);
            leResiStatusSH.ItemsSource = (this.leResiStatusSH.ItemsSource = (System.Collections.IEnumerable)null);
            leOccupationFH.ItemsSource = (this.leOccupationFH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcAccountTypeFH.ItemsSource = (this.cbcAccountTypeFH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcAccountTypeFH.ItemsSource = (this.cbcAccountTypeFH.ItemsSource = (System.Collections.IEnumerable)null);
            leDocSubmissionFH.ItemsSource = (this.leDocSubmissionFH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcFatherSpouseFH.ItemsSource = (this.cbcFatherSpouseFH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcCorAddressTypeFH.ItemsSource = (this.cbcCorAddressTypeFH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcPerAddressTypeFH.ItemsSource = (this.cbcPerAddressTypeFH.ItemsSource = (System.Collections.IEnumerable)null);
            leCorrAddressProofFH.ItemsSource = (this.leCorrAddressProofFH.ItemsSource = (System.Collections.IEnumerable)null);
            leAddressProofFH.ItemsSource = (this.leAddressProofFH.ItemsSource = (System.Collections.IEnumerable)null);
            leOccupationSH.ItemsSource = (this.leOccupationSH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcAccountTypeSH.ItemsSource = (this.cbcAccountTypeSH.ItemsSource = (System.Collections.IEnumerable)null);
            leDocSubmissionSH.ItemsSource = (this.leDocSubmissionSH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcFatherSpouseSH.ItemsSource = (this.cbcFatherSpouseSH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcPreFixSH.ItemsSource = (this.cbcPreFixSH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcPerAddressTypeSH.ItemsSource = (this.cbcPerAddressTypeSH.ItemsSource = (System.Collections.IEnumerable)null);
            cbcCorAddressTypeSH.ItemsSource = (this.cbcCorAddressTypeSH.ItemsSource = (System.Collections.IEnumerable)null);
            leCorrAddressProofSH.ItemsSource = (this.leCorrAddressProofSH.ItemsSource = (System.Collections.IEnumerable)null);
            leAddressProofSH.ItemsSource = (this.leAddressProofSH.ItemsSource = (System.Collections.IEnumerable)null);
            // From here the editor fields themselves are nulled, so any code that reaches them
            // afterwards finds null.
            cbcAccountTypeFlag = null;
            cbcAccountType = null;
            cbcCorAddressType = null;
            cbcPerAddressType = null;
            cbcIdentificationType = null;
            cbcRiskCategory = null;
            cbcAccountTypeFH = null;
            cbcFatherSpouseFH = null;
            cbcCorAddressTypeFH = null;
            cbcPerAddressTypeFH = null;
            cbcAccountTypeSH = null;
            cbcFatherSpouseSH = null;
            cbcPreFixSH = null;
            cbcPerAddressTypeSH = null;
            cbcCorAddressTypeSH = null;
            leAccountHolderType = null;
            leDocSubmissionFH = null;
            leResiStatusFH = null;
            leResiStatusSH = null;
            leOccupationFH = null;
            leCountryIncorp = null;
            leCountryResidence = null;
            leTinIssuingCountry = null;
            leCorrAddressProofFH = null;
            leAddressProofFH = null;
            leOccupationSH = null;
            leDocSubmissionSH = null;
            leCorrAddressProofSH = null;
            leAddressProofSH = null;
            // The date editors' values are cleared before their fields are nulled.
            dtdeclaration.EditValue = (this.dtdeclaration.EditValue = null);
            dtIPVDateFH.EditValue = (this.dtIPVDateFH.EditValue = null);
            dtIPVDateSH.EditValue = (this.dtIPVDateSH.EditValue = null);
            dtdeclarationFH.EditValue = (this.dtdeclarationFH.EditValue = null);
            dtdeclarationSH.EditValue = (this.dtdeclarationSH.EditValue = null);
            dtdeclarationFH = (AppControls.MyDateEdit)null;
            dtdeclarationSH = (AppControls.MyDateEdit)null;
            dtIPVDateSH = (AppControls.MyDateEdit)null;
            dtIPVDateFH = (AppControls.MyDateEdit)null;
            dtdeclaration = (AppControls.MyDateEdit)null;
            // The text editors go through the same sequence: tooltips, then masks, then texts, and
            // then the fields are nulled.
            txtMothersMaidenName.ToolTip = (this.txtMothersMaidenName.ToolTip = null);
            txtIdentificationNumber.ToolTip = (this.txtIdentificationNumber.ToolTip = null);
            txtKycVerificationBranch.ToolTip = (this.txtKycVerificationBranch.ToolTip = null);
            txtKycVerificationEmpCode.ToolTip = (this.txtKycVerificationEmpCode.ToolTip = null);
            txtDeclarationPlace.ToolTip = (this.txtDeclarationPlace.ToolTip = null);
            txtfathernameFH.ToolTip = (this.txtfathernameFH.ToolTip = null);
            txtMothersMaidenNameFH.ToolTip = (this.txtMothersMaidenNameFH.ToolTip = null);
            txtpersonivpFH.ToolTip = (this.txtpersonivpFH.ToolTip = null);
            txtivppersondesigFH.ToolTip = (this.txtivppersondesigFH.ToolTip = null);
            txtivporgnameFH.ToolTip = (this.txtivporgnameFH.ToolTip = null);
            txtKycVerificationBranchFH.ToolTip = (this.txtKycVerificationBranchFH.ToolTip = null);
            txtKycVerificationEmpCodeFH.ToolTip = (this.txtKycVerificationEmpCodeFH.ToolTip = null);
            txtDeclarationPlaceFH.ToolTip = (this.txtDeclarationPlaceFH.ToolTip = null);
            txtUidAadharFH.ToolTip = (this.txtUidAadharFH.ToolTip = null);
            txtfathernameSH.ToolTip = (this.txtfathernameSH.ToolTip = null);
            txtMothersMaidenNameSH.ToolTip = (this.txtMothersMaidenNameSH.ToolTip = null);
            txtpersonivpSH.ToolTip = (this.txtpersonivpSH.ToolTip = null);
            txtivppersondesigSH.ToolTip = (this.txtivppersondesigSH.ToolTip = null);
            txtivporgnameSH.ToolTip = (this.txtivporgnameSH.ToolTip = null);
            txtKycVerificationBranchSH.ToolTip = (this.txtKycVerificationBranchSH.ToolTip = null);
            txtKycVerificationEmpCodeSH.ToolTip = (this.txtKycVerificationEmpCodeSH.ToolTip = null);
            txtDeclarationPlaceSH.ToolTip = (this.txtDeclarationPlaceSH.ToolTip = null);
            txtUidAadharSH.ToolTip = (this.txtUidAadharSH.ToolTip = null);
            // Clearing masks here also removes the regex masks the constructor may have set on the
            // UID editors.
            txtMothersMaidenName.Mask = (this.txtMothersMaidenName.Mask = (string)null);
            txtIdentificationNumber.Mask = (this.txtIdentificationNumber.Mask = (string)null);
            txtKycVerificationBranch.Mask = (this.txtKycVerificationBranch.Mask = (string)null);
            txtKycVerificationEmpCode.Mask = (this.txtKycVerificationEmpCode.Mask = (string)null);
            txtDeclarationPlace.Mask = (this.txtDeclarationPlace.Mask = (string)null);
            txtfathernameFH.Mask = (this.txtfathernameFH.Mask = (string)null);
            txtMothersMaidenNameFH.Mask = (this.txtMothersMaidenNameFH.Mask = (string)null);
            txtpersonivpFH.Mask = (this.txtpersonivpFH.Mask = (string)null);
            txtivppersondesigFH.Mask = (this.txtivppersondesigFH.Mask = (string)null);
            txtivporgnameFH.Mask = (this.txtivporgnameFH.Mask = (string)null);
            txtKycVerificationBranchFH.Mask = (this.txtKycVerificationBranchFH.Mask = (string)null);
            txtKycVerificationEmpCodeFH.Mask = (this.txtKycVerificationEmpCodeFH.Mask = (string)null);
            txtDeclarationPlaceFH.Mask = (this.txtDeclarationPlaceFH.Mask = (string)null);
            txtUidAadharFH.Mask = (this.txtUidAadharFH.Mask = (string)null);
            txtfathernameSH.Mask = (this.txtfathernameSH.Mask = (string)null);
            txtMothersMaidenNameSH.Mask = (this.txtMothersMaidenNameSH.Mask = (string)null);
            txtpersonivpSH.Mask = (this.txtpersonivpSH.Mask = (string)null);
            txtivppersondesigSH.Mask = (this.txtivppersondesigSH.Mask = (string)null);
            txtivporgnameSH.Mask = (this.txtivporgnameSH.Mask = (string)null);
            txtKycVerificationBranchSH.Mask = (this.txtKycVerificationBranchSH.Mask = (string)null);
            txtKycVerificationEmpCodeSH.Mask = (this.txtKycVerificationEmpCodeSH.Mask = (string)null);
            txtDeclarationPlaceSH.Mask = (this.txtDeclarationPlaceSH.Mask = (string)null);
            txtUidAadharSH.Mask = (this.txtUidAadharSH.Mask = (string)null);
            // Texts are cleared after the masks, so the UID editors are no longer limited by the
            // digit pattern when they are emptied.
            txtMothersMaidenName.Text = (this.txtMothersMaidenName.Text = (string)null);
            txtIdentificationNumber.Text = (this.txtIdentificationNumber.Text = (string)null);
            txtKycVerificationBranch.Text = (this.txtKycVerificationBranch.Text = (string)null);
            txtKycVerificationEmpCode.Text = (this.txtKycVerificationEmpCode.Text = (string)null);
            txtDeclarationPlace.Text = (this.txtDeclarationPlace.Text = (string)null);
            txtfathernameFH.Text = (this.txtfathernameFH.Text = (string)null);
            txtMothersMaidenNameFH.Text = (this.txtMothersMaidenNameFH.Text = (string)null);
            txtpersonivpFH.Text = (this.txtpersonivpFH.Text = (string)null);
            txtivppersondesigFH.Text = (this.txtivppersondesigFH.Text = (string)null);
            txtivporgnameFH.Text = (this.txtivporgnameFH.Text = (string)null);
            txtKycVerificationBranchFH.Text = (this.txtKycVerificationBranchFH.Text = (string)null);
            txtKycVerificationEmpCodeFH.Text = (this.txtKycVerificationEmpCodeFH.Text = (string)null);
            txtDeclarationPlaceFH.Text = (this.txtDeclarationPlaceFH.Text = (string)null);
            txtUidAadharFH.Text = (this.txtUidAadharFH.Text = (string)null);
            txtfathernameSH.Text = (this.txtfathernameSH.Text = (string)null);
            txtMothersMaidenNameSH.Text = (this.txtMothersMaidenNameSH.Text = (string)null);
            txtpersonivpSH.Text = (this.txtpersonivpSH.Text = (string)null);
            txtivppersondesigSH.Text = (this.txtivppersondesigSH.Text = (string)null);
            txtivporgnameSH.Text = (this.txtivporgnameSH.Text = (string)null);
            txtKycVerificationBranchSH.Text = (this.txtKycVerificationBranchSH.Text = (string)null);
            txtKycVerificationEmpCodeSH.Text = (this.txtKycVerificationEmpCodeSH.Text = (string)null);
            txtDeclarationPlaceSH.Text = (this.txtDeclarationPlaceSH.Text = (string)null);
            txtUidAadharSH.Text = (this.txtUidAadharSH.Text = (string)null);
            txtMothersMaidenName = null;
            txtIdentificationNumber = null;
            txtKycVerificationBranch = null;
            txtKycVerificationEmpCode = null;
            txtDeclarationPlace = null;
            txtfathernameFH = null;
            txtMothersMaidenNameFH = null;
            txtpersonivpFH = null;
            txtivppersondesigFH = null;
            txtivporgnameFH = null;
            txtKycVerificationBranchFH = null;
            txtKycVerificationEmpCodeFH = null;
            txtDeclarationPlaceFH = null;
            txtUidAadharFH = null;
            txtfathernameSH = null;
            txtMothersMaidenNameSH = null;
            txtpersonivpSH = null;
            txtivppersondesigSH = null;
            txtivporgnameSH = null;
            txtKycVerificationBranchSH = null;
            txtKycVerificationEmpCodeSH = null;
            txtDeclarationPlaceSH = null;
            txtUidAadharSH = null;
            ((ContentControl)this).Content = (base.Content = null);
            // LayoutRoot goes last. After this, CentralKycDetailContext cannot be read, because
            // its getter goes through LayoutRoot.
            this.LayoutRoot = (DevExpress.Xpf.LayoutControl.LayoutControl)null;
        }
        #endregion

        public void IntializeCRUD()
        {
            
        }
    }
}
