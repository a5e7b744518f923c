/*
 * Code-behind for a Central KYC details form that keeps one Model.CentralKycDetailsSC record as
 * the layout's data context and keeps that record in step with many lookup editors and combo
 * boxes. FillDetails asks the master service for lookup lists with request 37, and its completion
 * handler decompresses the reply and binds each list, by its position in the container list, to
 * one or more LookUpEdit controls. getRecord fetches one client's record, and its handler swaps
 * that record into the data context and sets its read-only flag from UserAction.CrudState.
 * AddClick handles insert and update actions: it makes the record editable and loads the lookups
 * if they are still missing. The selection and popup-closed handlers write codes back into the
 * record only in allowed CRUD states, either by reading the selected row's code or by translating
 * the visible text through the Return...Code tables.
 */
using AppControls;
using Model;
using System;
using System.Windows;
using System.Windows.Controls;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;

namespace FenraTo.ClientMasterInst
{
    [DataContract]
    public partial class CentralKycDetails : BaseControl, IBaseControl
    {
        #region  Seting Properties of CentralKycDeialsSC
        /// <summary>
        /// Typed view of LayoutRoot.DataContext. Every handler below reads and writes the record
        /// through this property, so assigning a new record rebinds the whole layout to it.
        /// </summary>
        public Model.CentralKycDetailsSC CentralKycDetailContext
        {
            get
            {
                // Explicit cast: a null DataContext comes back as null, but a DataContext of any
                // other type throws InvalidCastException here.
                return (Model.CentralKycDetailsSC)LayoutRoot.DataContext;
            }
            set
            {
                // Setting the data context refreshes every bound field, and later handler writes
                // change this same instance.
                LayoutRoot.DataContext = value;
            }
        }
        #endregion
        #region Creating Object of App and MasterService Client Class.
        /// <summary>
        /// Application object for the running app, cast to the project's App type.
        /// </summary>
        App app = (App)App.Current;
        /// <summary>
        /// Master service client. FillDetails and getRecord each replace it with a new client from
        /// ServiceFactory before making their call, so it refers to the client of the latest
        /// request.
        /// </summary>
        MasterProxy.MasterServiceClient _MasterProxy = null;
        #endregion
        /// <summary>
        /// Shared helper that supplies the combo sources (HolderTypeFlag, AccountTypeHolder,
        /// AddressType, RiskCategory, FatherSpouseFlag, FatherSpousePrefix) and the popup-opened
        /// handling used by PopupOpenedEvent.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        public CentralKycDetails()
        {
            // By default new instance of CentralKyCContext Property and Fill Details Function will be called
            InitializeComponent();
            // Starts with an empty record so that bindings and handlers have a non-null context
            // before any record is loaded.
            this.CentralKycDetailContext = new Model.CentralKycDetailsSC();
            // With no CRUD state set, the lookups load at once. Otherwise loading waits for
            // AddClick, which loads them on insert or update while the country list is still
            // empty.
            if (UserAction.CrudState == null) FillDetails();
        }
        /// <summary>
        /// Starts the asynchronous lookup download. The lists arrive in
        /// _MasterProxy_getMasterDetailsCompleted, which binds them to the lookup editors.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // Request 37 with an empty string argument. The reply is a compressed list of
            // containers that the completion handler reads by fixed index.
            _MasterProxy.getMasterDetailsAsync(37, "");
            // The completion handler is attached to the new client just created, so each call to
            // FillDetails wires its own completion.
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
        }
        public void AddClick(string UserAction)
        {
            // A null ItemsSource on the country-of-incorporation editor is read as a sign that the
            // lookups have not been loaded yet. That is the case when the constructor ran with a
            // CRUD state already set.
            if (leCountryIncorp.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                this.FillDetails();
            // Insert path: when the tab is not active and no record is bound, a blank record is
            // created so the form has something to edit.
            if (UserAction.Substring(0, 1) == "I")
            {
                if (!_TabContainer.TabActive)
                {
                    if (CentralKycDetailContext == null)
                        CentralKycDetailContext = new Model.CentralKycDetailsSC();
                }
                // Both insert and update unlock the form by clearing IsReadOnly on the current
                // record. Any other first letter leaves the flag unchanged.
                this.CentralKycDetailContext.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                this.CentralKycDetailContext.IsReadOnly = false;
            }
        }
        /// <summary>
        /// <Purpose>To Get Master Details which will be displayed in the Combo Box</Purpose>
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            // Holds the decompressed containers. Each lookup is read from this list by its fixed
            // index.
            List<ListContainer> lstContainer = null;
            // The loading flag is cleared before the error check, so it is reset even when the
            // reply carries an error.
            IsLoading = false;

            // Decompress Error Handle and Decompress Result
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstContainer))
            {
                // Assigning a List that will be returned by Decompress Execute Funtion to ItemSource of all Combo Boxes
                this.leCountryIncorp.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(lstContainer[33].ListItem);
                // ValueMember is the country code that the selection handlers write into the
                // record. DisplayMember is the text the user sees.
                this.leCountryIncorp.ValueMember = "Ccountry";
                this.leCountryIncorp.DisplayMember = "Cdescription";

                // Execute is called again for each editor with the same container item, instead of
                // reusing one list variable across editors.
                this.leCountryResidence.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(lstContainer[33].ListItem);
                this.leCountryResidence.ValueMember = "Ccountry";
                this.leCountryResidence.DisplayMember = "Cdescription";

                this.leTinIssuingCountry.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(lstContainer[33].ListItem);
                this.leTinIssuingCountry.ValueMember = "Ccountry";
                this.leTinIssuingCountry.DisplayMember = "Cdescription";

                // Holder type rows come from index 39. leAccountHolderType_SelectedIndexChanged
                // reads Choldertypecode from the selected row.
                this.leAccountHolderType.ItemsSource = DeCompressor.Execute<List<getHolderTypeSC>>(lstContainer[39].ListItem);
                this.leAccountHolderType.ValueMember = "Choldertypecode";
                this.leAccountHolderType.DisplayMember = "Choldertypedesc";

                // The residence status list at index 14 is bound to both the FH and the SH editor
                // with the same display and value members.
                this.leResiStatusFH.ItemsSource = DeCompressor.Execute<List<getResidenceStatusSC>>(lstContainer[14].ListItem);
                this.leResiStatusFH.DisplayMember = "Cresdstatusdesc";
                this.leResiStatusFH.ValueMember = "Cresdstatuscode";

                this.leResiStatusSH.ItemsSource = DeCompressor.Execute<List<getResidenceStatusSC>>(lstContainer[14].ListItem);
                this.leResiStatusSH.DisplayMember = "Cresdstatusdesc";
                this.leResiStatusSH.ValueMember = "Cresdstatuscode";

                // The address proof list at index 17 is bound to both editors. Its value member,
                // Caddressproofcode, is the code the popup and selection handlers store.
                this.leAddressProofFH.ItemsSource = DeCompressor.Execute<List<getKraAddressProofSC>>(lstContainer[17].ListItem);
                this.leAddressProofFH.DisplayMember = "Caddressproofdesc";
                this.leAddressProofFH.ValueMember = "Caddressproofcode";

                this.leAddressProofSH.ItemsSource = DeCompressor.Execute<List<getKraAddressProofSC>>(lstContainer[17].ListItem);
                this.leAddressProofSH.DisplayMember = "Caddressproofdesc";
                this.leAddressProofSH.ValueMember = "Caddressproofcode";

                // The correspondence address proof list at index 29 uses members that start with
                // CCor, which match the getKraCorAddressProofSC property the handlers read.
                this.leCorrAddressProofFH.ItemsSource = DeCompressor.Execute<List<getKraCorAddressProofSC>>(lstContainer[29].ListItem);
                this.leCorrAddressProofFH.DisplayMember = "CCoraddressproofdesc";
                this.leCorrAddressProofFH.ValueMember = "CCoraddressproofcode";

                this.leCorrAddressProofSH.ItemsSource = DeCompressor.Execute<List<getKraCorAddressProofSC>>(lstContainer[29].ListItem);
                this.leCorrAddressProofSH.DisplayMember = "CCoraddressproofdesc";
                this.leCorrAddressProofSH.ValueMember = "CCoraddressproofcode";

                // The occupation list is decompressed once and sorted by description. For example,
                // rows "Service" and "Business" are shown as "Business", "Service".
                List<getKraOccupationSC> Values = DeCompressor.Execute<List<getKraOccupationSC>>(lstContainer[18].ListItem);
                // OrderBy(...).ToList() builds a separate sorted list for each of the two
                // occupation editors.
                this.leOccupationFH.ItemsSource = Values.OrderBy(i => i.Coccupationdesc).ToList();
                this.leOccupationFH.DisplayMember = "Coccupationdesc";
                this.leOccupationFH.ValueMember = "Coccupationcode";

                this.leOccupationSH.ItemsSource = Values.OrderBy(i => i.Coccupationdesc).ToList();
                this.leOccupationSH.DisplayMember = "Coccupationdesc";
                this.leOccupationSH.ValueMember = "Coccupationcode";

                // The document submission list at index 20 is bound to both editors with
                // Cdocsubmissioncode as the stored value.
                this.leDocSubmissionFH.ItemsSource = DeCompressor.Execute<List<getKraDocSubmissionSC>>(lstContainer[20].ListItem);
                this.leDocSubmissionFH.DisplayMember = "Cdocsubmissiondesc";
                this.leDocSubmissionFH.ValueMember = "Cdocsubmissioncode";

                this.leDocSubmissionSH.ItemsSource = DeCompressor.Execute<List<getKraDocSubmissionSC>>(lstContainer[20].ListItem);
                this.leDocSubmissionSH.DisplayMember = "Cdocsubmissiondesc";
                this.leDocSubmissionSH.ValueMember = "Cdocsubmissioncode";
            }
        }
        /// <summary>
        /// <Purpose>To Request the Central KYC detail of a client</Purpose>
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            // if Central Kyc is not opened than ISloading will be true
            if (!_TabContainer.TabActive)
                IsLoading = true;
            // A new client is created for each request and replaces the one held in _MasterProxy.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // The record number and client code select the record. The third argument is the user
            // state, passed as null.
            _MasterProxy.getCentralKycDetailsAsync(RecordNo, Clientcode, null);
            _MasterProxy.getCentralKycDetailsCompleted += new EventHandler<MasterProxy.getCentralKycDetailsCompletedEventArgs>(_MasterProxy_getCentralKycDetailsCompleted);
        }
        /// <summary>
        /// <Purpose>To Get Central KYC detail and assign it to the data context</Purpose>
        /// </summary>
        private void _MasterProxy_getCentralKycDetailsCompleted(object sender, FenraTo.MasterProxy.getCentralKycDetailsCompletedEventArgs e)
        {
            // Decompressed result. Only its first element is used.
            List<CentralKycDetailsSC> lstCentralKykContainer = null;
            // Cleared before the error check, which undoes the IsLoading = true that getRecord may
            // have set.
            IsLoading = false;
            // Decompress and Handle Error
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstCentralKykContainer))
            {
                // An empty result leaves the previous record bound. The read-only flag below is
                // still applied to whatever record is current.
                if (lstCentralKykContainer.Count > 0)
                    // Assign the List that's returnd from DeCompress Execute Function
                    this.CentralKycDetailContext = lstCentralKykContainer[0];
                // Only "Updated" leaves the loaded record editable. Any other state, including
                // "Inserted" and null, shows it read-only.
                if (UserAction.CrudState == "Updated")
                {
                    this.CentralKycDetailContext.IsReadOnly = false;
                }
                else
                {
                    this.CentralKycDetailContext.IsReadOnly = true;
                }
            }
        }
        /// <summary>
        /// Locks the form by setting IsReadOnly on the bound record. It throws
        /// NullReferenceException if the context has been set to null.
        /// </summary>
        public void IsReadOnly()
        {
            this.CentralKycDetailContext.IsReadOnly = true;
        }

        #region Common Event For All

        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            // Passes the original sender and event args straight to StaticCollection.PopupOpened.
            _static.PopupOpened(sender, e);
        }
        #endregion
        #region IBaseControl Members
        /// <summary>
        /// Get the Title for the User Control
        /// </summary>
        /// <returns>Title for the User Control</returns>
        public string GetTitle()
        {
            // Fixed title string returned through IBaseControl.
            return "Central Kyc Details";
        }
        /// <summary>
        /// Get the Default Focusable Control 
        /// </summary>
        /// <returns>User Control's Default Focusable Control</returns>
        public Control DefaultFocusableControl
        {
            get
            {
                // Always null, so the host is given no control to focus by default.
                return null;
            }
        }
        /// <summary>
        /// Required by IBaseControl. It has an empty body.
        /// </summary>
        public void Dispose()
        {
        }
        /// <summary>
        /// Required by IBaseControl. It has an empty body; record setup for CRUD goes through
        /// AddClick and getRecord.
        /// </summary>
        public void IntializeCRUD()
        {
        }
        #endregion
        #region Common Combo Box Events and Return Functions
        #region Combo Return Functions

        // Combo Boxes Returns are Stored in this tab
        /// <summary>
        /// <Purpose>To Store The Value Thats Being Returned by Selected Item in Address Type in Foreign KYC and Address Type  in Corporate Office to DataBase</Purpose>
        /// </summary>
        public string ReturnAddressCode(string Value)
        {
            // The match is exact and case-sensitive. Text that matches no case, including null,
            // returns an empty string. For example, "Registered Office" gives "04" and "registered
            // office" gives "".
            string str = string.Empty;
            switch (Value)
            {
                case "Residential or Business":
                    str = "01";
                    break;
                case "Residential":
                    str = "02";
                    break;
                case "Business":
                    str = "03";
                    break;
                case "Registered Office":
                    str = "04";
                    break;
                case "Unspecified":
                    str = "05";
                    break;
            }
            return str;
        }

        /// <summary>
        /// <Purpose>To Store The Value Thats Being Returned by Holder Type Flag</Purpose>
        /// </summary>
        public string ReturnHolderTypeFlagCode(string Value)
        {
            // Two-entry table: "US Reportable" gives "01", "Other Reportable" gives "02", and any
            // other text gives an empty string.
            string str = string.Empty;
            switch (Value)
            {
                case "US Reportable":
                    str = "01";
                    break;
                case "Other Reportable":
                    str = "02";
                    break;
            }
            return str;
        }
        /// <summary>
        /// <Purpose>To Store The Value Thats Being Returned by Account type</Purpose>
        /// </summary>
        public string ReturnAccountTypeHolder(string Value)
        {
            // "Simplified (for low risk customers)" must match the full combo text, parentheses
            // included, to give "03". "Normal" gives "01" and "Small" gives "02".
            string str = string.Empty;
            switch (Value)
            {
                case "Normal":
                    str = "01";
                    break;
                case "Small":
                    str = "02";
                    break;
                case "Simplified (for low risk customers)":
                    str = "03";
                    break;
            }
            return str;
        }
        /// <summary>
        /// <Purpose>To Store The Value Thats Being Returned by Risk Category Combo which is present
        /// in the Central KYC Tab</Purpose>
        /// </summary>
        public string ReturnRiskCategoryCode(string Value)
        {
            // "High" gives "01", "Medium" gives "02" and "Low" gives "03". Unmatched text gives an
            // empty string.
            string str = string.Empty;
            switch (Value)
            {
                case "High":
                    str = "01";
                    break;
                case "Medium":
                    str = "02";
                    break;
                case "Low":
                    str = "03";
                    break;
            }
            return str;
        }
        /// <summary>
        /// <Purpose>To Store The Value Thats Being Returned by the "Father and Spouse Combo Box doint where
        /// we select one from Father and another from Spouse</Purpose>
        /// </summary>
        public string ReturnNumFatherSpouseCode(string Value)
        {
            // Unlike the other tables, these codes are single digits: "Father" gives "1" and
            // "Spouse" gives "2".
            string str = string.Empty;
            switch (Value)
            {
                case "Father":
                    str = "1";
                    break;
                case "Spouse":
                    str = "2";
                    break;

            }
            return str;
        }
        #endregion
        #region Common Combo Box Events
        private void cbcAccountTypeFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Writes only while CrudState is "Inserted" or "Updated". In any other state,
            // including null, a selection change leaves the record untouched. The same guard
            // appears in most handlers below.
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource holderTypeFlag = this._static.HolderTypeFlag;
                        // Maps the combo's displayed text, not its selected item. The text must
                        // therefore match ReturnHolderTypeFlagCode exactly, and unmatched text
                        // stores an empty code over any earlier one.
                        this.CentralKycDetailContext.CActHolderTypeFlagCode = this.ReturnHolderTypeFlagCode(cbcAccountTypeFlag.Text);
                    }
                }
            }
        }

        private void cbcAccountType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource accountTypeHolder = this._static.AccountTypeHolder;
                        // Account type text is mapped to a code, for example "Small" to "02".
                        this.CentralKycDetailContext.CAccountTypeCode = this.ReturnAccountTypeHolder(cbcAccountType.Text);
                    }
                }
            }
        }

        private void cbcCorAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource addressType = this._static.AddressType;
                        // The correspondence address type uses the same ReturnAddressCode table as
                        // the permanent address, for example "Business" to "03".
                        this.CentralKycDetailContext.cCorAddressTypeCode = this.ReturnAddressCode(cbcCorAddressType.Text);
                    }
                }
            }
        }

        private void cbcPerAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource addressType = this._static.AddressType;
                        // Same table for the permanent address type. Unrecognised text overwrites
                        // an earlier code with an empty string.
                        this.CentralKycDetailContext.cPerAddressTypeCode = this.ReturnAddressCode(cbcPerAddressType.Text);
                    }
                }
            }
        }

        private void cbcIdentificationType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        // This combo stores the selected item's CValueMember directly instead of
                        // mapping its text. With no selection, the previous code is kept.
                        if (this.cbcIdentificationType.SelectedItem != null)
                        {
                            string value = (this.cbcIdentificationType.SelectedItem as Model.ComboBoxData).CValueMember;
                            this.CentralKycDetailContext.cIdentificationTypeCode = value;
                        }
                    }
                }
            }
        }

        private void cbcRiskCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource riskCategory = this._static.RiskCategory;
                        // Risk text is mapped to a code, for example "Medium" to "02".
                        this.CentralKycDetailContext.cRiskCategoryCode = this.ReturnRiskCategoryCode(cbcRiskCategory.Text);
                    }
                }
            }
        }
        private void leAccountHolderType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        // sender is the editor that raised the event. Its selected row is expected
                        // to be a getHolderTypeSC.
                        DevExpress.Xpf.Grid.LookUp.LookUpEdit lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                        string stringBuilder = string.Empty;
                        if ((this.leAccountHolderType != null) && (lookUpEdit.SelectedItem != null))
                            stringBuilder = (lookUpEdit.SelectedItem as Model.getHolderTypeSC).Choldertypecode;
                        if (CentralKycDetailContext != null || stringBuilder != null)
                        {
                            // Only a non-blank code is written. Clearing the editor keeps the
                            // previously stored holder type code.
                            if (!string.IsNullOrWhiteSpace(stringBuilder)) this.CentralKycDetailContext.CActHolderTypeCode = stringBuilder;
                        }
                    }
                }
            }
        }
        private void leCountryIncorp_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        // The selected row is a getKraCityStateLookupSC, and its Ccountry is the
                        // value member set in the lookup completion handler.
                        DevExpress.Xpf.Grid.LookUp.LookUpEdit lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                        string ItemResult = string.Empty;
                        if (leCountryIncorp != null)
                            if (lookUpEdit.SelectedItem != null)
                                ItemResult = (lookUpEdit.SelectedItem as Model.getKraCityStateLookupSC).Ccountry;
                        if (CentralKycDetailContext != null || ItemResult != null)
                        {
                            // A blank country code keeps the earlier cCountryofIncorpCode instead
                            // of clearing it.
                            if (!string.IsNullOrWhiteSpace(ItemResult)) this.CentralKycDetailContext.cCountryofIncorpCode = ItemResult;
                        }
                    }
                }
            }
        }
        private void leCountryResidence_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        DevExpress.Xpf.Grid.LookUp.LookUpEdit lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                        string ItemResult = string.Empty;
                        // Same pattern as the country of incorporation, written to
                        // cCountryofResiCode. A blank selection keeps the old value.
                        if (leCountryResidence != null && lookUpEdit.SelectedItem != null)
                            ItemResult = (lookUpEdit.SelectedItem as Model.getKraCityStateLookupSC).Ccountry;
                        if (CentralKycDetailContext != null || ItemResult != null)
                        {
                            if (!string.IsNullOrWhiteSpace(ItemResult)) this.CentralKycDetailContext.cCountryofResiCode = ItemResult;
                        }
                    }
                }
            }
        }
        private void leTinIssuingCountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        DevExpress.Xpf.Grid.LookUp.LookUpEdit lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                        string ItemResult = string.Empty;
                        // Same pattern again for the TIN issuing country, written to
                        // cTinIssuingCountryCode.
                        if (leTinIssuingCountry != null && lookUpEdit.SelectedItem != null)
                            ItemResult = (lookUpEdit.SelectedItem as Model.getKraCityStateLookupSC).Ccountry;
                        if (CentralKycDetailContext != null || ItemResult != null)
                        {
                            if (!string.IsNullOrWhiteSpace(ItemResult)) this.CentralKycDetailContext.cTinIssuingCountryCode = ItemResult;
                        }
                    }
                }
            }
        }
        private void leResiStatusFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // From here on, the lookup handlers store the selected row's code as it is,
                    // without the blank-value check used by the country handlers.
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit _lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (_lookUpEdit.SelectedItem != null)
                    {

                        // Writes the residence status code of the selected row.
                        // leResiStatusFH_PopupClosed writes the same field, so whichever of the
                        // two events runs last decides the stored value.
                        this.CentralKycDetailContext.CresdstatuscodeFH = (_lookUpEdit.SelectedItem as Model.getResidenceStatusSC).Cresdstatuscode;
                    }
                }
            }
        }
        private void leResiStatusFH_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // This guard accepts any non-blank CrudState, not just "Inserted" or "Updated", so
                // closing this popup can write the code in other states too.
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    // EditValue carries the value member (Cresdstatuscode). A whitespace-only
                    // value is stored as an empty string, and a null EditValue leaves the field
                    // alone.
                    if (e.EditValue != null) this.CentralKycDetailContext.CresdstatuscodeFH = (!string.IsNullOrWhiteSpace((e.EditValue).ToString())) ? (e.EditValue).ToString() : string.Empty;
                }
            }
        }
        private void leOccupationFH_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // Same conversion for occupation: an EditValue of " " becomes "", and any
                    // other value is stored as its ToString() text.
                    if (e.EditValue != null) this.CentralKycDetailContext.CoccupationcodeFH = (!string.IsNullOrWhiteSpace((e.EditValue).ToString())) ? (e.EditValue).ToString() : string.Empty;
                }
            }
        }
        private void leOccupationFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit _lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (_lookUpEdit.SelectedItem != null)
                    {
                        // Code of the selected occupation row. Sorting the list by description
                        // changes only the order shown, not the code stored.
                        this.CentralKycDetailContext.CoccupationcodeFH = (_lookUpEdit.SelectedItem as Model.getKraOccupationSC).Coccupationcode;
                    }
                }
            }
        }
        private void cbcAccountTypeFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource accountTypeHolder = this._static.AccountTypeHolder;
                        // FH account type text is mapped through ReturnAccountTypeHolder.
                        // Unrecognised text stores an empty code.
                        this.CentralKycDetailContext.CAccountTypecodeFH = this.ReturnAccountTypeHolder(cbcAccountTypeFH.Text);
                    }
                }
            }
        }
        private void cbcFatherSpouseFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        var fatherSpouseFlag = this._static.FatherSpouseFlag;
                        // FH father/spouse text becomes "1" or "2". Any other text stores an empty
                        // string.
                        this.CentralKycDetailContext.CFatherSpousecodeFH = this.ReturnNumFatherSpouseCode(cbcFatherSpouseFH.Text);
                    }
                }
            }
        }
        private void cbcPreFixFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        var fatherSpousePrefix = this._static.FatherSpousePrefix;
                        if (this.cbcPreFixFH.SelectedItem != null)
                        {
                            // The FH prefix comes from the selected item's CValueMember, not from
                            // a text table. With no selection, the old prefix is kept.
                            string value = (this.cbcPreFixFH.SelectedItem as Model.ComboBoxData).CValueMember;
                            this.CentralKycDetailContext.CPreFixFH = value;
                        }
                    }
                }
            }
        }
        private void cbcPerAddressTypeFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource addressType = this._static.AddressType;
                        // FH permanent address type text is mapped through ReturnAddressCode, for
                        // example "Unspecified" to "05".
                        this.CentralKycDetailContext.cPerAddressTypecodeFH = this.ReturnAddressCode(cbcPerAddressTypeFH.Text);
                    }
                }
            }
        }
        private void cbcCorAddressTypeFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource addressType = this._static.AddressType;
                        // FH correspondence address type goes through the same address table.
                        this.CentralKycDetailContext.cCorAddressTypecodeFH = this.ReturnAddressCode(cbcCorAddressTypeFH.Text);
                    }
                }
            }
        }
        private void leDocSubmissionFH_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // Document submission code from the closed popup. Whitespace is stored as an
                    // empty string, and a null EditValue changes nothing.
                    if (e.EditValue != null) this.CentralKycDetailContext.CdocsubmissioncodeFH = (!string.IsNullOrWhiteSpace((e.EditValue).ToString())) ? (e.EditValue).ToString() : string.Empty;
                }
            }
        }
        private void leDocSubmissionFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit _lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (_lookUpEdit.SelectedItem != null)
                    {
                        // The same field is written on selection change, from the selected
                        // getKraDocSubmissionSC row.
                        this.CentralKycDetailContext.CdocsubmissioncodeFH = (_lookUpEdit.SelectedItem as Model.getKraDocSubmissionSC).Cdocsubmissioncode;
                    }
                }
            }
        }
        private void leCorrAddressProofFH_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // One combined condition: the state must be "Inserted" or "Updated", a record must be
            // bound and EditValue must be non-null. The && chain stops at the first test that
            // fails.
            if (UserAction.CrudState != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated") && CentralKycDetailContext != null && e.EditValue != null)
            {
                this.CentralKycDetailContext.CCoraddressproofcodeFH = (!string.IsNullOrWhiteSpace((e.EditValue).ToString())) ? (e.EditValue).ToString() : string.Empty;
            }
        }

        private void leCorrAddressProofFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit _lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (_lookUpEdit.SelectedItem != null)
                    {
                        // Code of the selected correspondence address proof row, written to the
                        // same field as the popup handler above.
                        this.CentralKycDetailContext.CCoraddressproofcodeFH = (_lookUpEdit.SelectedItem as Model.getKraCorAddressProofSC).CCoraddressproofcode;
                    }
                }
            }
        }
        private void leAddressProofFH_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // FH address proof code from the closed popup's EditValue, with whitespace
                    // stored as an empty string.
                    if (e.EditValue != null) this.CentralKycDetailContext.CaddressproofcodeFH = (!string.IsNullOrWhiteSpace((e.EditValue).ToString())) ? (e.EditValue).ToString() : string.Empty;
                }
            }
        }

        private void leAddressProofFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit _lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (_lookUpEdit.SelectedItem != null)
                    {
                        // Same field from the selected getKraAddressProofSC row.
                        this.CentralKycDetailContext.CaddressproofcodeFH = (_lookUpEdit.SelectedItem as Model.getKraAddressProofSC).Caddressproofcode;
                    }
                }
            }
        }
        private void leResiStatusSH_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // As with the FH residence popup, any non-blank CrudState passes this guard.
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {

                    // SH residence status from EditValue. A null value leaves the field alone, and
                    // whitespace becomes an empty string.
                    if (e.EditValue != null) this.CentralKycDetailContext.CresdstatuscodeSH = (!string.IsNullOrWhiteSpace((e.EditValue).ToString())) ? (e.EditValue).ToString() : string.Empty;
                }
            }
        }
        private void leResiStatusSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit _lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (_lookUpEdit.SelectedItem != null)
                    {

                        // SH residence status code from the selected row. It competes with the
                        // popup handler for the same field.
                        this.CentralKycDetailContext.CresdstatuscodeSH = (_lookUpEdit.SelectedItem as Model.getResidenceStatusSC).Cresdstatuscode;
                    }
                }
            }
        }
        private void leOccupationSH_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // SH occupation code from the closed popup, with the same whitespace-to-empty
                    // rule.
                    if (e.EditValue != null) this.CentralKycDetailContext.CoccupationcodeSH = (!string.IsNullOrWhiteSpace((e.EditValue).ToString())) ? (e.EditValue).ToString() : string.Empty;

                }
            }
        }
        private void leOccupationSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit _lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (_lookUpEdit.SelectedItem != null)
                    {
                        // SH occupation code from the selected row of the sorted occupation list.
                        this.CentralKycDetailContext.CoccupationcodeSH = (_lookUpEdit.SelectedItem as Model.getKraOccupationSC).Coccupationcode;
                    }
                }
            }
        }
        private void cbcAccountTypeSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource accountTypeHolder = this._static.AccountTypeHolder;
                        // SH account type text is mapped through ReturnAccountTypeHolder, for
                        // example "Normal" to "01".
                        this.CentralKycDetailContext.CAccountTypecodeSH = this.ReturnAccountTypeHolder(cbcAccountTypeSH.Text);
                    }
                }
            }
        }
        private void cbcFatherSpouseSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        var fatherSpouseFlag = this._static.FatherSpouseFlag;
                        // SH father/spouse text becomes "1" or "2". Other text stores an empty
                        // string.
                        this.CentralKycDetailContext.CFatherSpousecodeSH = this.ReturnNumFatherSpouseCode(cbcFatherSpouseSH.Text);
                    }
                }
            }
        }
        private void cbcPreFixSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        var fatherSpousePrefix = this._static.FatherSpousePrefix;
                        if (this.cbcPreFixSH.SelectedItem != null)
                        {
                            // SH prefix taken from the selected item's CValueMember. With no
                            // selection, the old value is kept.
                            string value = (this.cbcPreFixSH.SelectedItem as Model.ComboBoxData).CValueMember;
                            this.CentralKycDetailContext.CPreFixSH = value;
                        }

                    }
                }
            }
        }
        private void cbcPerAddressTypeSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource addressType = this._static.AddressType;
                        // SH permanent address type through ReturnAddressCode.
                        this.CentralKycDetailContext.cPerAddressTypecodeSH = this.ReturnAddressCode(cbcPerAddressTypeSH.Text);
                    }
                }
            }
        }
        private void cbcCorAddressTypeSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (CentralKycDetailContext != null)
                    {
                        Model.ComboBoxSource addressType = this._static.AddressType;
                        // SH correspondence address type through the same address table.
                        this.CentralKycDetailContext.cCorAddressTypecodeSH = this.ReturnAddressCode(cbcCorAddressTypeSH.Text);
                    }
                }
            }
        }
        private void leDocSubmissionSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit _lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (_lookUpEdit.SelectedItem != null)
                    {

                        // SH document submission code from the selected row. The popup handler
                        // below writes the same field.
                        this.CentralKycDetailContext.CdocsubmissioncodeSH = (_lookUpEdit.SelectedItem as Model.getKraDocSubmissionSC).Cdocsubmissioncode;
                    }
                }
            }
        }
        private void leDocSubmissionSH_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // SH document submission code from the closed popup's EditValue.
                    if (e.EditValue != null) this.CentralKycDetailContext.CdocsubmissioncodeSH = (!string.IsNullOrWhiteSpace((e.EditValue).ToString())) ? (e.EditValue).ToString() : string.Empty;
                }
            }
        }
        private void leCorrAddressProofSH_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Same combined guard as the FH correspondence proof popup, including the check for a
            // bound record.
            if (UserAction.CrudState != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated") && CentralKycDetailContext != null && e.EditValue != null)
            {
                this.CentralKycDetailContext.CCoraddressproofcodeSH = (!string.IsNullOrWhiteSpace((e.EditValue).ToString())) ? (e.EditValue).ToString() : string.Empty;
            }
        }
        private void leCorrAddressProofSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit _lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (_lookUpEdit.SelectedItem != null)
                    {

                        // SH correspondence address proof code from the selected
                        // getKraCorAddressProofSC row.
                        this.CentralKycDetailContext.CCoraddressproofcodeSH = (_lookUpEdit.SelectedItem as Model.getKraCorAddressProofSC).CCoraddressproofcode;
                    }
                }
            }
        }
        private void leAddressProofSH_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // SH address proof code from the closed popup, with whitespace stored as an
                    // empty string.
                    if (e.EditValue != null) this.CentralKycDetailContext.CaddressproofcodeSH = (!string.IsNullOrWhiteSpace((e.EditValue).ToString())) ? (e.EditValue).ToString() : string.Empty;
                }
            }
        }
        private void leAddressProofSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit _lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    if (_lookUpEdit.SelectedItem != null)
                    {

                        // SH address proof code from the selected getKraAddressProofSC row.
                        this.CentralKycDetailContext.CaddressproofcodeSH = (_lookUpEdit.SelectedItem as Model.getKraAddressProofSC).Caddressproofcode;
                    }
                }
            }
        }
        #endregion
        #endregion
    }
}
