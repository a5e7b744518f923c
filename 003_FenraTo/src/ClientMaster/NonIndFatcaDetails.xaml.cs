/*
 * A WPF control that edits the FATCA details of a non-individual client, held as a
 * NonIndFatcaDetailsSC record in LayoutRoot's data context. FillDetails asks the master service
 * for lookup lists and binds the local ISIC, global ISIC and country combos from fixed positions
 * in the decompressed reply. It runs from the constructor when no CRUD action is set, or from
 * AddClick on insert or update. getRecord loads one client's record asynchronously and sets its
 * read-only flag from UserAction.CrudState. While that state is "Inserted" or "Updated", combo
 * events rebuild the two category lists and lock or unlock the two check boxes; Dispose detaches
 * handlers and nulls the controls.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Windows;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for NonIndFatcaDetails.xaml
    /// </summary>
    
    public partial class NonIndFatcaDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Typed view of LayoutRoot.DataContext. The getter uses a direct cast, so null reads back
        /// as null, but any other type placed there would throw when read.
        /// </summary>
        public NonIndFatcaDetailsSC NonIndFatcaDetailsContext
        {
            get { return (NonIndFatcaDetailsSC)(LayoutRoot.DataContext); }
            set { LayoutRoot.DataContext = value; }
        }
        App app = (App)Application.Current;
        /// <summary>
        /// Holds only the latest client: FillDetails and getRecord each replace it with a new one,
        /// and Dispose aborts just that one and detaches its two handlers.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Helper that PopupOpenedEvent forwards to; Dispose sets it to null.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        public NonIndFatcaDetails()
        {
            this.InitializeComponent();
            // A blank record is bound before any load, so AddClick and the event handlers have a
            // record to write to before a reply arrives.
            NonIndFatcaDetailsContext = new NonIndFatcaDetailsSC();
            // Lookups are fetched here only when no CRUD action is in progress; otherwise AddClick
            // fetches them on insert or update.
            if (UserAction.CrudState == null)
                this.FillDetails();

        }
        public void FillDetails()
        {
            // The completed handler is attached before the async call starts, so the reply cannot
            // arrive with nothing subscribed.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            _MasterProxy.getMasterDetailsAsync(36);
        }
        /// <summary>
        /// Binds the three lookup combos only if ErrorHandle returns true for e.Error and the
        /// result decompresses into the container list; otherwise each combo keeps its earlier item
        /// source.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> _ListContainer = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _ListContainer))
            {
                // Each combo reads its items from a fixed index of the container list, decoded
                // into the matching SC type. It stores a code member and shows a description
                // member.
                cbcNonIndISICLocalCode.ItemsSource = DeCompressor.Execute<List<getISICLocalSC>>(_ListContainer[37].ListItem);
                cbcNonIndISICLocalCode.ValueMember = "cLocalIsicCode";
                cbcNonIndISICLocalCode.DisplayMember = "cLocalIsicDesc";

                cbcNonIndISICGlobalCode.ItemsSource = DeCompressor.Execute<List<getISICGlobalSC>>(_ListContainer[38].ListItem);
                cbcNonIndISICGlobalCode.ValueMember = "cGlobalIsicCode";
                cbcNonIndISICGlobalCode.DisplayMember = "cGlobalIsicDesc";

                // AddClick checks this combo's item source to decide whether the lookups still
                // need to be fetched.
                cbcCoutryofRegistration.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_ListContainer[33].ListItem);
                cbcCoutryofRegistration.ValueMember = "Ccountry";
                cbcCoutryofRegistration.DisplayMember = "Cdescription";
            }
        }

        /// <summary>
        /// Only the first letter of the action string picks the branch. "Inserted" takes the insert
        /// path and "Updated" the update path. Any other value leaves the record as it is, apart
        /// from a possible lookup fetch.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // The lookup request is made here when the country combo has no source yet. The check
            // stops further requests only after a reply has bound the list; calls made before then
            // each send another request.
            if (cbcCoutryofRegistration.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();

            if (UserAction.Substring(0, 1) == "I")
            {
                // A new blank record is bound only when the tab is not active and no record is
                // bound. In every other case the current record, possibly a loaded one, is kept
                // and simply made editable.
                if (!_TabContainer.TabActive)
                {
                    if (NonIndFatcaDetailsContext == null)
                        NonIndFatcaDetailsContext = new NonIndFatcaDetailsSC();
                }
                NonIndFatcaDetailsContext.IsReadOnly = false;

            }
            else if (UserAction.Substring(0, 1) == "U")
            {

                NonIndFatcaDetailsContext.IsReadOnly = false;
                // On update the check boxes are unlocked only when the loaded record already has
                // FATCA status "Y". Otherwise they stay as they are until the status combo
                // changes.
                if (NonIndFatcaDetailsContext.cFatcaStatus == "Y")
                {
                    chkSubUSOwner.IsReadOnly = false;
                    chkW8BEN.IsReadOnly = false;
                }
            }
        }
        /// <summary>
        /// Asks for record RecordNo of the given client. A null or empty client code makes this a
        /// no-op and leaves the current record bound.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {

            if (!String.IsNullOrEmpty(Clientcode))
            {
                // The loading flag is raised only when the tab is not active; the completed
                // handler clears it as its first step.
                if (!_TabContainer.TabActive)
                    IsLoading = true;
                _MasterProxy = ServiceFactory.CreateMasterClient();

                _MasterProxy.getFatcaDetailsCompleted += new EventHandler<getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
                _MasterProxy.getFatcaDetailsAsync(RecordNo, Clientcode, "NonIndFatcaTab");
            }
        }
        /// <summary>
        /// Binds the first row decoded from index 4 of the reply. If that list is null or empty the
        /// previous record stays bound, but its read-only flag is still reset.
        /// </summary>
        void _MasterProxy_getFatcaDetailsCompleted(object sender, getFatcaDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> _ListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _ListContainer))
            {
                if (_ListContainer != null && _ListContainer.Count > 0)
                {
                    List<NonIndFatcaDetailsSC> _mstSchemeSC = DeCompressor.Execute<List<NonIndFatcaDetailsSC>>(_ListContainer[4].ListItem);
                    if (_mstSchemeSC != null && _mstSchemeSC.Count > 0)
                        NonIndFatcaDetailsContext = _mstSchemeSC[0];
                    // The record is editable only when CrudState is "Updated"; "Inserted", null
                    // and any other state make it read-only.
                    if (UserAction.CrudState == "Updated")
                        NonIndFatcaDetailsContext.IsReadOnly = false;
                    else
                        NonIndFatcaDetailsContext.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// This and the SelectedIndexChanged handler both rebuild the FII category list from the
        /// flag combo's displayed text. One choice can therefore run the rebuild twice, which gives
        /// the same list each time.
        /// </summary>
        private void cbcNonIndFIIFlag_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    GetNonIndFIICategory(cbcNonIndFIIFlag.Text);
                }
            }
        }

        private void cbcNonIndFIIFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    GetNonIndFIICategory(cbcNonIndFIIFlag.Text);
                }
            }
        }

        /// <summary>
        /// Uses the selected item's CValueMember, not its text, as the entity code. If the selected
        /// item is not a ComboBoxData, the category list is left unchanged.
        /// </summary>
        private void cbcNonIndEntityType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    ComboBoxData selectedItem = cbcNonIndEntityType.SelectedItem as ComboBoxData;
                    if (selectedItem != null)
                    {
                        string NEntityCode = selectedItem.CValueMember;
                        GetNonIndEntityCategory(NEntityCode);
                    }
                }
            }
        }

        private void cbcNonIndEntityType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    ComboBoxData selectedItem = cbcNonIndEntityType.SelectedItem as ComboBoxData;
                    if (selectedItem != null)
                    {
                        string NEntityCode = selectedItem.CValueMember;
                        GetNonIndEntityCategory(NEntityCode);
                    }
                }
            }
        }

        /// <summary>
        /// Builds the FII category choices from the flag: "FI" gives three choices, "NFE" gives
        /// five, and any other value binds an empty list. The CRUD state is checked again here, so
        /// calls outside insert or update change nothing.
        /// </summary>
        private void GetNonIndFIICategory(string FlagValue)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    List<NonIndFatcaDetailsSC> FIICategory = new List<NonIndFatcaDetailsSC>();
                    if (FlagValue == "FI")
                    {
                        FIICategory.Add(new NonIndFatcaDetailsSC { cNonIndFIICategory = "Investment Entity" });
                        FIICategory.Add(new NonIndFatcaDetailsSC { cNonIndFIICategory = "Other Investment Entity" });
                        FIICategory.Add(new NonIndFatcaDetailsSC { cNonIndFIICategory = "Non Investment Entity" });
                    }
                    if (FlagValue == "NFE")
                    {
                        FIICategory.Add(new NonIndFatcaDetailsSC { cNonIndFIICategory = "Publicly Traded Corporation" });
                        FIICategory.Add(new NonIndFatcaDetailsSC { cNonIndFIICategory = "Government Entity or Central Bank" });
                        FIICategory.Add(new NonIndFatcaDetailsSC { cNonIndFIICategory = "International Organisation" });
                        FIICategory.Add(new NonIndFatcaDetailsSC { cNonIndFIICategory = "Active NFE" });
                        FIICategory.Add(new NonIndFatcaDetailsSC { cNonIndFIICategory = "Passive NFE" });
                    }
                    // A new list replaces the earlier choices; switching from "FI" to "NFE", for
                    // example, swaps three items for five. Display and value use the same member,
                    // so the stored value is the text as shown. The combo is unlocked even when
                    // the list is empty.
                    cbcNonIndFIICategory.ItemsSource = FIICategory;
                    cbcNonIndFIICategory.DisplayMember = "cNonIndFIICategory";
                    cbcNonIndFIICategory.ValueMember = "cNonIndFIICategory";
                    cbcNonIndFIICategory.IsReadOnly = false;
                }
            }
        }

        /// <summary>
        /// Follows the same pattern for entity categories: "FFI" yields five choices, "NFFI" eight,
        /// and any other code an empty list. Each category text doubles as its stored value.
        /// </summary>
        private void GetNonIndEntityCategory(string FlagValue)
        {
            if (UserAction.CrudState != null)
            {


                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    List<NonIndFatcaDetailsSC> EntityCategory = new List<NonIndFatcaDetailsSC>();
                    if (FlagValue == "FFI")
                    {
                        EntityCategory.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Participating Foreign Financial Institution (FFI)" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Reporting Model 1 FFI" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Reporting Model 2 FFI" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Non participating FFI" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Other FFI" });
                    }
                    if (FlagValue == "NFFI")
                    {
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Active Business" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Publicly Traded Corporation" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Affiliate of a Publicly Traded Corporation" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Holding Companies and Treasury Centers of Corporate Groups" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Public Sector Entity" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Charity or Non-Profit Organisation" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Passive Entity" });
                        EntityCategory.Add(new NonIndFatcaDetailsSC { cNonIndEntityCat = "Other Non Financial Entities" });

                    }
                    cbcNonIndEntCategory.ItemsSource = EntityCategory;
                    cbcNonIndEntCategory.DisplayMember = "cNonIndEntityCat";
                    cbcNonIndEntCategory.ValueMember = "cNonIndEntityCat";
                    cbcNonIndEntCategory.IsReadOnly = false;
                }
            }
        }

        /// <summary>
        /// Shared target of the combos' PopupOpened events, which Dispose detaches; the work itself
        /// is done by StaticCollection.PopupOpened.
        /// </summary>
        void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }
        /// <summary>
        /// Sets the record's IsReadOnly flag and locks the four controls that the event handlers
        /// and AddClick unlock directly: both category combos and both check boxes.
        /// </summary>
        public void IsReadOnly()
        {
            NonIndFatcaDetailsContext.IsReadOnly = true;
            cbcNonIndEntCategory.IsReadOnly = true;
            cbcNonIndFIICategory.IsReadOnly = true;
            chkSubUSOwner.IsReadOnly = true;
            chkW8BEN.IsReadOnly = true;
            
        }

        /// <summary>
        /// During insert or update, the check boxes follow the status text. "Y" unlocks both; any
        /// other text, including an empty one, locks both.
        /// </summary>
        private void cbcFatcaStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (cbcFatcaStatus.Text == "Y")
                    {

                        chkW8BEN.IsReadOnly = false;
                        chkSubUSOwner.IsReadOnly = false;

                    }
                    else
                    {
                        chkW8BEN.IsReadOnly = true;
                        chkSubUSOwner.IsReadOnly = true;

                    }
                }
            }
        }

        /// <summary>
        /// Writes the chosen country's description, not its Ccountry code, into
        /// cCoutryofRegistration on the bound record.
        /// </summary>
        private void cbcCoutryofRegistration_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit lkModel = sender as LookUpEdit;
                    // Clearing the selection leaves the record's field unchanged.
                    if (lkModel.SelectedItem != null)
                    {
                        NonIndFatcaDetailsContext.cCoutryofRegistration = ((lkModel.SelectedItem) as getKraCityStateLookupSC).Cdescription;
                    }
                }
            }
        }

        /// <summary>
        /// Returns a fixed caption for this control.
        /// </summary>
        public string GetTitle()
        {
            return "Non-Individual Fatca Details";
        }

        /// <summary>
        /// Null here means this control names no control for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Releases the control, after which it must not be used. Because LayoutRoot and the
        /// control fields end up null, the context property and any handler would throw on a later
        /// call.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // The proxy is aborted and its completion handlers removed before the controls are
                // cleared, so a late reply finds no handler to run against nulled controls.
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getFatcaDetailsCompleted -= new EventHandler<getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
                _MasterProxy = null;
            }
            // A new delegate built from the same instance method compares equal to the one
            // subscribed, so these removals detach the handlers attached elsewhere.
            cbcFatcaStatus.SelectedIndexChanged -= new RoutedEventHandler(cbcFatcaStatus_SelectedIndexChanged);
            cbcNonIndFIIFlag.SelectedIndexChanged -= new RoutedEventHandler(cbcNonIndFIIFlag_SelectedIndexChanged);
            cbcNonIndEntityType.PopupClosed -= new ClosePopupEventHandler(cbcNonIndEntityType_PopupClosed);
            cbcNonIndEntityType.SelectedIndexChanged -= new RoutedEventHandler(cbcNonIndEntityType_SelectedIndexChanged);
            cbcCoutryofRegistration.SelectedIndexChanged -= new RoutedEventHandler(cbcCoutryofRegistration_SelectedIndexChanged);
            cbcFatcaStatus.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcNonIndFIIFlag.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcNonIndFIICategory.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcNonIndEntityType.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcNonIndEntCategory.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcNonIndISICLocalCode.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcNonIndISICGlobalCode.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcCoutryofRegistration.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcFatcaStatus.ToolTip = cbcNonIndFIIFlag.ToolTip = cbcNonIndEntityType.ToolTip = cbcCoutryofRegistration.ToolTip = txtNonIndGIINNo.ToolTip = null;

            cbcCoutryofRegistration.PopupContentTemplate = null;

            // Data contexts, members and item sources are cleared while the fields still reference
            // the controls; the statements after them null those fields.
            cbcFatcaStatus.DataContext = cbcNonIndFIIFlag.DataContext = cbcNonIndFIICategory.DataContext = cbcNonIndEntityType.DataContext = cbcNonIndEntCategory.DataContext = cbcNonIndISICLocalCode.DataContext = cbcNonIndISICGlobalCode.DataContext = cbcCoutryofRegistration.DataContext = null;
            cbcFatcaStatus.DisplayMember = cbcNonIndFIIFlag.DisplayMember = cbcNonIndFIICategory.DisplayMember = cbcNonIndEntityType.DisplayMember = cbcNonIndEntCategory.DisplayMember = cbcNonIndISICLocalCode.DisplayMember = cbcNonIndISICGlobalCode.DisplayMember = cbcCoutryofRegistration.DisplayMember = null;
            cbcFatcaStatus.ValueMember = cbcNonIndFIIFlag.ValueMember = cbcNonIndFIICategory.ValueMember = cbcNonIndEntityType.ValueMember = cbcNonIndEntCategory.ValueMember = cbcNonIndISICLocalCode.ValueMember = cbcNonIndISICGlobalCode.ValueMember = cbcCoutryofRegistration.ValueMember = null;
            cbcFatcaStatus.ItemsSource = cbcNonIndFIIFlag.ItemsSource = cbcNonIndFIICategory.ItemsSource = cbcNonIndEntityType.ItemsSource = cbcNonIndEntCategory.ItemsSource = cbcNonIndISICLocalCode.ItemsSource = cbcNonIndISICGlobalCode.ItemsSource = cbcCoutryofRegistration.ItemsSource = null;
            cbcFatcaStatus = cbcNonIndFIIFlag = cbcNonIndFIICategory = cbcNonIndEntityType = cbcNonIndEntCategory = cbcNonIndISICLocalCode = cbcNonIndISICGlobalCode = null;
            cbcCoutryofRegistration = null;
            txtNonIndGIINNo.Mask = txtNonIndGIINNo.Text = null;
            txtNonIndGIINNo = null;
            chkSubUSOwner = chkW8BEN = null;
            // Resetting _contentLoaded lets a later InitializeComponent call load the XAML again.
            _contentLoaded = false;
            // The inherited action and CRUD control references and the popup helper are dropped as
            // well.
            _CurrActionControl = null; _CurrActionControl1 = null; _CurrCRUDControl = null; _static = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
        }
        /// <summary>
        /// Has an empty body, so calling it has no effect.
        /// </summary>
        public void IntializeCRUD()
        {
        }

    }
}
