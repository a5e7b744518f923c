/*
 * A DevExpress WPF form that shows and edits one client's FATCA details, bound through
 * LayoutRoot.DataContext to a Model.FatcaDetailsISC. The country lookups are loaded by an async
 * master-service call, started from the constructor when no CRUD state is set or from AddClick.
 * getRecord fetches a saved record asynchronously and, on completion, replaces the bound model
 * with the first returned row. AddClick unlocks the form for insert or update and sets which
 * tax-payer reason text boxes can be edited. The popup and selection handlers copy lookup choices
 * into the model while UserAction.CrudState reads "Inserted" or "Updated", and a reason box is
 * made editable only when its code is "B".
 */
#region Using

using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using FenraTo.ClientMaster.Helper;
using AppControls;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.MasterProxy;
using System;
using FenraTo;

#endregion

namespace FenraTo.ClientMasterInst
{
    [DataContract]
    public partial class FatcaDetails1 : BaseControl, IBaseControl
    {
        #region Declaration

        private App app = Application.Current as App;
        /// <summary>
        /// Holds the most recently created service client; FillDetails and getRecord each replace
        /// it with a new one.
        /// </summary>
        private FenraTo.MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// The client of the latest getRecord call; the FATCA completion handler drops any response
        /// whose sender is not this instance.
        /// </summary>
        private FenraTo.MasterProxy.MasterServiceClient _fatcaProxy = null;
        /// <summary>
        /// Reads and writes LayoutRoot.DataContext directly, so assigning a new model rebinds every
        /// field on the form at once.
        /// </summary>
        public Model.FatcaDetailsISC FatcaDetailsIContext
        {
            get { return ((Model.FatcaDetailsISC)LayoutRoot.DataContext); }
            set { LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// Shared helper that PopupOpenedEvent forwards popup openings to.
        /// </summary>
        private StaticCollection _static = new StaticCollection();
        private List<Model.getCityStateLookupSC> _cityper = new List<Model.getCityStateLookupSC>();
        private List<Model.getCityStateLookupSC> _citystate = new List<Model.getCityStateLookupSC>();
        #endregion

        #region Initialisation


        public FatcaDetails1()
        {
            InitializeComponent();
            // Gives the form a blank model before any record or lookup data arrives, so bindings
            // and handlers have an object to write to.
            FatcaDetailsIContext = new Model.FatcaDetailsISC();
            {
                // Lookups load here only when no CRUD action is in progress; otherwise AddClick
                // loads them when the first country combo still has no items.
                if (UserAction.CrudState == null)
                    FillDetails();
            }
        }

        /// <summary>
        /// Each call creates a fresh client and requests master details with the arguments 34 and
        /// an empty string; the reply is handled by _MasterProxy_getMasterDetailsCompleted.
        /// </summary>
        public void FillDetails() // Service call to fill combos
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsAsync(34, "");
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
        }

        void _MasterProxy_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            List<Model.ListContainer> active_Tab = null;
            // The loading flag is cleared before the error check, so the indicator stops whether
            // or not the call succeeded.
            this.IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out active_Tab))
            {
                // The element at index 33 of the returned container list is decompressed into the
                // country list.
                List<Model.getKraCityStateLookupSC> CountryCode = DeCompressor.Execute<List<Model.getKraCityStateLookupSC>>(active_Tab[33].ListItem);
                // One list instance backs all four country combos; each stores Ccountry as its
                // value and shows Cdescription.
                cbcCountryBirthse.ItemsSource = CountryCode;
                cbcCountryBirthse.ValueMember = "Ccountry";
                cbcCountryBirthse.DisplayMember = "Cdescription";

                cbcCountryBirthth.ItemsSource = CountryCode;
                cbcCountryBirthth.ValueMember = "Ccountry";
                cbcCountryBirthth.DisplayMember = "Cdescription";

                cbcCountryBirthGur.ItemsSource = CountryCode;
                cbcCountryBirthGur.ValueMember = "Ccountry";
                cbcCountryBirthGur.DisplayMember = "Cdescription";

                cbcNationalityGur.ItemsSource = CountryCode;
                cbcNationalityGur.ValueMember = "Ccountry";
                cbcNationalityGur.DisplayMember = "Cdescription";
            }
        }
        #endregion

        #region Button Click Events
        /// <summary>
        /// The string parameter chooses the mode by its first character: "Inserted" takes the
        /// insert branch and "Updated" the update branch.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // Loads the country lookups late, for a form built while a CRUD state was already set,
            // and only when the first country combo is still empty.
            if (cbcCountryBirthse.ItemsSource == null && UserAction != null &&
                (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();

            if (UserAction.Substring(0, 1) == "I")
            {
                // When the tab container is inactive, a model is created if none is bound, so the
                // insert branch always has an object to unlock.
                if (!_TabContainer.TabActive)
                {
                    if (FatcaDetailsIContext == null)
                        FatcaDetailsIContext = new Model.FatcaDetailsISC();
                }
                FatcaDetailsIContext.IsReadOnly = false;
            }

            else if (UserAction.Substring(0, 1) == "U")
            {
                // On update, each reason box follows the code already stored in the record: for
                // example TaxPayReason2 = "B" makes txtTaxPayReason2 editable, while any other
                // code, or null, locks it.
                FatcaDetailsIContext.IsReadOnly = false;

                if (FatcaDetailsIContext.TaxPayReason1 == "B")
                {
                    txtTaxPayReason1.IsReadOnly = false;
                }
                else
                {
                    txtTaxPayReason1.IsReadOnly = true;
                }

                if (FatcaDetailsIContext.TaxPayReason2 == "B")
                {
                    txtTaxPayReason2.IsReadOnly = false;
                }
                else
                {
                    txtTaxPayReason2.IsReadOnly = true;
                }

                if (FatcaDetailsIContext.TaxPayReason3 == "B")
                {
                    txtTaxPayReason3.IsReadOnly = false;
                }
                else
                {
                    txtTaxPayReason3.IsReadOnly = true;
                }

                if (FatcaDetailsIContext.TaxPayReason4 == "B")
                {
                    txtTaxPayReason4.IsReadOnly = false;
                }
                else
                {
                    txtTaxPayReason4.IsReadOnly = true;
                }
            }
        }

        #endregion

        #region Get_Record

        /// <summary>
        /// The loading flag is raised only when the tab container is inactive; the request passes
        /// the record number, the client code, the literal "FatcaTab1" and null.
        /// </summary>
        public void getRecord(int RecordNo,string Clientcode)
        {
            if(!_TabContainer.TabActive)
            this.IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // Keeping this exact client lets the completion handler tell the newest reply apart
            // from replies to clients created by earlier calls, since each call subscribes on its
            // own new client.
            _fatcaProxy = _MasterProxy;
            _MasterProxy.getFatcaDetailsAsync(RecordNo, Clientcode,"FatcaTab1", null);
            _MasterProxy.getFatcaDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
        }

        void _MasterProxy_getFatcaDetailsCompleted(object sender, FenraTo.MasterProxy.getFatcaDetailsCompletedEventArgs e)
        {
            // Only the response to the latest getRecord request is applied.
            if (!ReferenceEquals(sender, _fatcaProxy)) return;
            List<Model.ListContainer> ActiveTab = null;

            this.IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out ActiveTab))
            {
                // At least two containers are needed because the record is read from index 1; with
                // fewer, the bound model stays as it was.
                if (ActiveTab.Count > 1)
                {
                    // The FATCA record sits at index 1 of the returned container list, and only
                    // the first row is used; an empty inner list leaves the current context as is.
                    var _itemsource = DeCompressor.Execute<List<Model.FatcaDetailsISC>>(ActiveTab[1].ListItem);
                    if (_itemsource != null && _itemsource.Count > 0)
                        FatcaDetailsIContext = _itemsource[0];
                }
            }
        }

        #endregion

        /// <summary>
        /// Passes the popup-opened event to the shared StaticCollection helper.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        /// <summary>
        /// Locks the whole form by setting the model's IsReadOnly flag, which the bindings read.
        /// </summary>
        public void IsReadOnly()
        {
            FatcaDetailsIContext.IsReadOnly = true;
        }

        /// <summary>
        /// The heading shown for this tab.
        /// </summary>
        public string GetTitle() { return "FATCA Details I"; }

        /// <summary>
        /// No control is given to receive focus first.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return null; } }
        public void Dispose()
        {
        }
        public void IntializeCRUD() { }

        /// <summary>
        /// Acts only while the CRUD state reads "Inserted" or "Updated". A popup value is stored in
        /// TaxPayReason1, with a blank or whitespace-only value stored as an empty string, and the
        /// reason box is unlocked only for "B". Closing with "B" stores "B" and unlocks the box;
        /// closing with "  " stores "" and locks it; closing with null leaves the model as it was
        /// but locks the box.
        /// </summary>
        private void leTaxPayReason1_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // The single | evaluates both comparisons, but the result is the same as with ||.
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsIContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsIContext.TaxPayReason1 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                        if (e.EditValue != null && e.EditValue.ToString() == "B")
                            txtTaxPayReason1.IsReadOnly = false;

                        else
                            txtTaxPayReason1.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Works like the TaxPayReason1 popup handler, but writes TaxPayReason2 and controls
        /// txtTaxPayReason2.
        /// </summary>
        private void leTaxPayReason2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        FatcaDetailsIContext.TaxPayReason2 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                    if (e.EditValue != null && e.EditValue.ToString() == "B")
                        txtTaxPayReason2.IsReadOnly = false;

                    else
                        txtTaxPayReason2.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Works like the TaxPayReason1 popup handler, but writes TaxPayReason3 and controls
        /// txtTaxPayReason3.
        /// </summary>
        private void leTaxPayReason3_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        FatcaDetailsIContext.TaxPayReason3 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                    if (e.EditValue != null && e.EditValue.ToString() == "B")
                        txtTaxPayReason3.IsReadOnly = false;

                    else
                        txtTaxPayReason3.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Works like the TaxPayReason1 popup handler, but writes TaxPayReason4 and controls
        /// txtTaxPayReason4.
        /// </summary>
        private void leTaxPayReason4_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        FatcaDetailsIContext.TaxPayReason4 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                    if (e.EditValue != null && e.EditValue.ToString() == "B")
                        txtTaxPayReason4.IsReadOnly = false;

                    else 
                        txtTaxPayReason4.IsReadOnly = true;
                }
            }
        }
        
        /// <summary>
        /// One handler serves several nationality lookups and picks the model field by the sender's
        /// Name. It stores the country code (Ccountry), so choosing an item in cbcNationalityGur
        /// sets Cnationalitycodegur; a sender with any other name changes nothing.
        /// </summary>
        private void cbcNationalityth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsIContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var lookup = sender as LookUpEdit;
                    // With no selected item, for example after the selection is cleared, the model
                    // keeps its previous nationality value.
                    if (lookup.SelectedItem != null)
                    {
                        if (lookup.Name == "cbcNationalityth")
                            FatcaDetailsIContext.Cnationalitycodeth = (lookup.SelectedItem as Model.getKraCityStateLookupSC).Ccountry;
                        if (lookup.Name == "cbcNationalityGur")
                            FatcaDetailsIContext.Cnationalitycodegur = (lookup.SelectedItem as Model.getKraCityStateLookupSC).Ccountry;
                        if (lookup.Name == "cbcNationalityse")
                            FatcaDetailsIContext.Cnationalitycodese = (lookup.SelectedItem as Model.getKraCityStateLookupSC).Ccountry;
                       
                    }
                }
            }
        }

        /// <summary>
        /// Focus handlers for the date editors; they do nothing.
        /// </summary>
        private void DateEdit_GotFocus(object sender, RoutedEventArgs e)
        {
        }

        private void DateEdit_LostFocus(object sender, RoutedEventArgs e)
        {
        }
        
        /// <summary>
        /// Shared by the three country-of-birth lookups and routed by the sender's Name. Unlike the
        /// nationality handler, it stores the display text (Cdescription), not the Ccountry code,
        /// in the cCountryofbirth fields.
        /// </summary>
        private void cbcCountryBirthse_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsIContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var lookup = sender as LookUpEdit;
                    if (lookup.SelectedItem != null)
                    {
                        if (lookup.Name == "cbcCountryBirthse")
                            FatcaDetailsIContext.cCountryofbirthse = (lookup.SelectedItem as Model.getKraCityStateLookupSC).Cdescription;
                        if (lookup.Name == "cbcCountryBirthth")
                            FatcaDetailsIContext.cCountryofbirthth = (lookup.SelectedItem as Model.getKraCityStateLookupSC).Cdescription;
                        if (lookup.Name == "cbcCountryBirthGur")
                            FatcaDetailsIContext.cCountryofbirthgur = (lookup.SelectedItem as Model.getKraCityStateLookupSC).Cdescription;
                    }
                }
            }
        }

        /// <summary>
        /// Reads the reason code from the selected item's CPoacategorycode. Selecting an item coded
        /// "B" stores "B" in TaxPayReason1 and unlocks txtTaxPayReason1. With no selection the code
        /// stays empty, so the model keeps its old value and the box is locked.
        /// </summary>
        private void leTaxPayReason1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var lookup = sender as LookUpEdit;
                    string _TPReasonCode = string.Empty;

                    if (lookup != null && lookup.SelectedItem != null)
                        _TPReasonCode = (lookup.SelectedItem as Model.getPOACategorySC).CPoacategorycode;

                    if (FatcaDetailsIContext != null || _TPReasonCode != null)
                    {
                        // A blank code never overwrites a reason already stored in the model.
                        if (!string.IsNullOrWhiteSpace(_TPReasonCode))
                            FatcaDetailsIContext.TaxPayReason1 = _TPReasonCode;

                        if (_TPReasonCode.ToString() == "B")
                            txtTaxPayReason1.IsReadOnly = false;

                        else
                            txtTaxPayReason1.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Works like the TaxPayReason1 selection handler, but writes TaxPayReason2 and controls
        /// txtTaxPayReason2.
        /// </summary>
        private void leTaxPayReason2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var lookup = sender as LookUpEdit;
                    string _TPReasonCode = string.Empty;

                    if (lookup != null && lookup.SelectedItem != null)
                        _TPReasonCode = (lookup.SelectedItem as Model.getPOACategorySC).CPoacategorycode;

                    if (FatcaDetailsIContext != null || _TPReasonCode != null)
                    {
                        if (!string.IsNullOrWhiteSpace(_TPReasonCode))
                            FatcaDetailsIContext.TaxPayReason2 = _TPReasonCode;

                        if (_TPReasonCode.ToString() == "B")
                            txtTaxPayReason2.IsReadOnly = false;

                        else
                            txtTaxPayReason2.IsReadOnly = true;
                    }
                }
            }
        }
        
        /// <summary>
        /// Works like the TaxPayReason1 selection handler, but writes TaxPayReason3 and controls
        /// txtTaxPayReason3.
        /// </summary>
        private void leTaxPayReason3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var lookup = sender as LookUpEdit;
                    string _TPReasonCode = string.Empty;

                    if (lookup != null && lookup.SelectedItem != null)
                        _TPReasonCode = (lookup.SelectedItem as Model.getPOACategorySC).CPoacategorycode;

                    if (FatcaDetailsIContext != null || _TPReasonCode != null)
                    {
                        if (!string.IsNullOrWhiteSpace(_TPReasonCode))
                            FatcaDetailsIContext.TaxPayReason3 = _TPReasonCode;

                        if (_TPReasonCode.ToString() == "B")
                            txtTaxPayReason3.IsReadOnly = false;

                        else
                            txtTaxPayReason3.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Works like the TaxPayReason1 selection handler, but writes TaxPayReason4 and controls
        /// txtTaxPayReason4.
        /// </summary>
        private void leTaxPayReason4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var lookup = sender as LookUpEdit;
                    string _TPReasonCode = string.Empty;

                    if (lookup != null && lookup.SelectedItem != null)
                        _TPReasonCode = (lookup.SelectedItem as Model.getPOACategorySC).CPoacategorycode;

                    if (FatcaDetailsIContext != null || _TPReasonCode != null)
                    {
                        if (!string.IsNullOrWhiteSpace(_TPReasonCode))
                            FatcaDetailsIContext.TaxPayReason4 = _TPReasonCode;

                        // Calling ToString on a string returns the same text, so this is a plain
                        // comparison with "B".
                        if (_TPReasonCode.ToString() == "B")
                            txtTaxPayReason4.IsReadOnly = false;

                        else
                            txtTaxPayReason4.IsReadOnly = true;
                    }
                }
            }
        }

    }
}
