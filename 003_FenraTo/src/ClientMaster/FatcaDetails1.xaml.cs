/*
 * Shows and edits one client's FATCA details in a WPF form built on DevExpress lookup and text
 * editors, bound through LayoutRoot's DataContext to a single FatcaDetailsISC record. Country
 * lookups are filled by an asynchronous getMasterDetails call, and getRecord loads a record
 * through getFatcaDetails, whose completion replaces the bound record. AddClick makes the record
 * editable for insert or update. The popup and selection handlers copy chosen values into the
 * record only while UserAction.CrudState reads Inserted or Updated. For each of the four tax pay
 * reason lookups, choosing "B" unlocks the matching text box and any other value locks it. Dispose
 * aborts the service client, detaches handlers and clears bindings and editor references.
 */
namespace FenraTo.ClientMaster
{
    #region DLL
    using System;
    using System.Collections.Generic;
    using System.Runtime.Serialization;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Markup;
    using System.Windows.Media.Animation;
    using FenraTo.MasterProxy;
    using FenraTo.ClientMaster.Helper;
    using AppControls;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Grid.LookUp;
    using DevExpress.Xpf.Docking;
    using DevExpress.Xpf.LayoutControl;
    using DevExpress.Xpf.Printing;
    using System.ServiceModel;
    using DevExpress.Xpf.Editors;
    using Model;
    using DevExpress.Data.Filtering;
    #endregion

    [DataContract]
    public partial class FatcaDetails1 : BaseControl, IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// The bound record is kept in LayoutRoot.DataContext rather than a field, so assigning a
        /// new FatcaDetailsISC swaps the data context that LayoutRoot and its children inherit. The
        /// getter casts whatever object was last set there.
        /// </summary>
        public FatcaDetailsISC FatcaDetailsIContext
        {
            get
            {
                return (FatcaDetailsISC)this.LayoutRoot.DataContext;
            }

            set
            {
                this.LayoutRoot.DataContext = value;
            }
        }

        private FenraTo.App app = (FenraTo.App)Application.Current;
        /// <summary>
        /// Holds the client for the most recent FillDetails or getRecord call. Each of those calls
        /// replaces it with a fresh client, and Dispose aborts whichever one it holds at that
        /// moment.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Set in getRecord to the client that sent the newest getFatcaDetails request. The
        /// completion handler compares its sender against this reference.
        /// </summary>
        private MasterServiceClient _fatcaProxy = null;
        /// <summary>
        /// Popup helper to which PopupOpenedEvent forwards each opened popup.
        /// </summary>
        private StaticCollection _static = new StaticCollection();
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        #endregion

        #region Constructor
        /// <summary>
        /// The record is created before any data arrives, so the bindings start with a non-null
        /// source. Master lookups are requested here only when no CRUD state is set yet. Otherwise
        /// AddClick requests them when it sees Inserted or Updated and the country lists are still
        /// empty.
        /// </summary>
        public FatcaDetails1()
        {
            InitializeComponent();
            FatcaDetailsIContext = new FatcaDetailsISC();
            if (UserAction.CrudState == null) FillDetails();
        }

        /// <summary>
        /// Creates a new client, attaches the completion handler and then starts the request. The
        /// handler must be attached before the asynchronous call so that the completion event has a
        /// subscriber when it is raised.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient(); _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            _MasterProxy.getMasterDetailsAsync(34, null);
        }

        /// <summary>
        /// Clears the loading flag whether or not the reply succeeds. Only when DeCompressor
        /// reports no error and unpacks the result into a container list does it read entry 33 as
        /// getKraCityStateLookupSC rows. That one list becomes the source of four lookups, each
        /// storing Ccountry as its value and showing Cdescription.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> objlistcontainer = null;
            this.IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out objlistcontainer))
            {
                // All four editors share the same list instance, so they show identical entries.
                // Whether cbcCountryBirthse has an ItemsSource is what AddClick checks to decide
                // whether to reload.
                var CountryList = DeCompressor.Execute<List<getKraCityStateLookupSC>>(objlistcontainer[33].ListItem); cbcCountryBirthse.ItemsSource = CountryList; cbcCountryBirthse.ValueMember = "Ccountry"; cbcCountryBirthse.DisplayMember = "Cdescription";
                cbcCountryBirthth.ItemsSource = CountryList; cbcCountryBirthth.ValueMember = "Ccountry"; cbcCountryBirthth.DisplayMember = "Cdescription";
                cbcCountryBirthGur.ItemsSource = CountryList; cbcCountryBirthGur.ValueMember = "Ccountry"; cbcCountryBirthGur.DisplayMember = "Cdescription";
                cbcNationalityGur.ItemsSource = CountryList; cbcNationalityGur.ValueMember = "Ccountry"; cbcNationalityGur.DisplayMember = "Cdescription";
            }
        }
        #endregion

        #region AddClick
        /// <summary>
        /// Prepares the form for the action named by the string. A value starting with "I", such as
        /// "Inserted", or with "U", such as "Updated", makes the record editable; other values
        /// change nothing beyond the reload check. Example: "Updated" with TaxPayReason2 = "B"
        /// unlocks txtTaxPayReason2 and locks each other reason box unless it also holds "B".
        /// </summary>
        public void AddClick(string UserAction)
        {
            // Lookups are reloaded only if they were never filled, for example when the
            // constructor skipped FillDetails because a CRUD state was already set.
            if (cbcCountryBirthse.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated")) FillDetails();

            // Only the first character is tested, so any string starting with "I" takes the insert
            // path. The string must be non-null and at least one character long for Substring to
            // succeed.
            if (UserAction.Substring(0, 1) == "I")
            {
                // When the tab container is not active, a missing record is replaced by an empty
                // one before it is made editable.
                if (!_TabContainer.TabActive)
                {
                    if (FatcaDetailsIContext == null)
                        FatcaDetailsIContext = new FatcaDetailsISC();
                }
                this.FatcaDetailsIContext.IsReadOnly = false;
            }

            else if (UserAction.Substring(0, 1) == "U")
            {
                // On update the record becomes editable. Each of the four reason text boxes is
                // unlocked only when its stored reason code is exactly "B", matching what the
                // popup and selection handlers do on later changes.
                this.FatcaDetailsIContext.IsReadOnly = false;
                if (this.FatcaDetailsIContext.TaxPayReason1 == "B")
                {
                    txtTaxPayReason1.IsReadOnly = false;
                }
                else
                {
                    txtTaxPayReason1.IsReadOnly = true;
                }
                if (this.FatcaDetailsIContext.TaxPayReason2 == "B")
                {
                    txtTaxPayReason2.IsReadOnly = false;
                }
                else
                {
                    txtTaxPayReason2.IsReadOnly = true;
                }
                if (this.FatcaDetailsIContext.TaxPayReason3 == "B")
                {
                    txtTaxPayReason3.IsReadOnly = false;
                }
                else
                {
                    txtTaxPayReason3.IsReadOnly = true;
                }
                if (this.FatcaDetailsIContext.TaxPayReason4 == "B")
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

        #region getRecord
        /// <summary>
        /// Loads one client's details; a null or empty client code makes this a no-op, so the
        /// current record stays. Otherwise the record is reset to an empty FatcaDetailsISC at once,
        /// so the form is blank until the reply arrives. The loading indicator is raised only when
        /// the tab container is inactive.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                if (!_TabContainer.TabActive) this.IsLoading = true;
                FatcaDetailsIContext = new FatcaDetailsISC();
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getFatcaDetailsCompleted += new EventHandler<getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
                // Recorded before the request starts. A reply to an earlier getRecord call arrives
                // from an older client and so fails the sender check in the handler.
                _fatcaProxy = _MasterProxy;
                // The record number, client code and the literal "FatcaTab1" are sent, and the
                // reply goes to _MasterProxy_getFatcaDetailsCompleted.
                _MasterProxy.getFatcaDetailsAsync(RecordNo, Clientcode, "FatcaTab1", null);
            }
        }
        private void _MasterProxy_getFatcaDetailsCompleted(object sender, getFatcaDetailsCompletedEventArgs e)
        {
            // Only the response to the latest getRecord request is applied.
            if (!ReferenceEquals(sender, _fatcaProxy)) return;
            List<ListContainer> objlistcontainer = null;
            // Cleared before the error check, so a failed call still ends the loading state.
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out objlistcontainer))
            {
                // Entry 1 of the unpacked containers holds the detail rows, and only the first row
                // is bound. If the container list is missing, has fewer than two entries, or
                // yields no rows, the blank record set in getRecord remains.
                if (objlistcontainer != null && objlistcontainer.Count > 1)
                {
                    var StaffList = DeCompressor.Execute<List<FatcaDetailsISC>>(objlistcontainer[1].ListItem);
                    if (StaffList != null && StaffList.Count > 0) FatcaDetailsIContext = StaffList[0];
                }
            }
        }
        #endregion

        #region PopupOpenedEvent
        /// <summary>
        /// The lookups that Dispose detaches from this handler route their PopupOpened event here,
        /// and the shared StaticCollection handles it.
        /// </summary>
        void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }
        #endregion

        #region ISReadOnly
        /// <summary>
        /// Locks the form by setting the flag on the bound record only, so FatcaDetailsIContext
        /// must be non-null when this is called.
        /// </summary>
        public void IsReadOnly()
        {
            FatcaDetailsIContext.IsReadOnly = true;
        }
        #endregion

        #region PopUCLOSED
        /// <summary>
        /// Copies the value chosen in the first reason popup into TaxPayReason1 while CrudState
        /// reads Inserted or Updated, storing a whitespace-only value as an empty string. Choosing
        /// "B" unlocks txtTaxPayReason1 and any other value locks it. A null EditValue leaves both
        /// the record and the box untouched.
        /// </summary>
        private void leTaxPayReason1_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (this.FatcaDetailsIContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null) this.FatcaDetailsIContext.TaxPayReason1 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (e.EditValue.ToString() == "B") { txtTaxPayReason1.IsReadOnly = false; } else { txtTaxPayReason1.IsReadOnly = true; }
                    }
                }
            }
        }

        /// <summary>
        /// Same rule as the first reason popup, applied to TaxPayReason2 and txtTaxPayReason2.
        /// </summary>
        private void leTaxPayReason2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (this.FatcaDetailsIContext != null && e.EditValue != null)
                    {
                        this.FatcaDetailsIContext.TaxPayReason2 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (e.EditValue.ToString() == "B") { txtTaxPayReason2.IsReadOnly = false; } else { txtTaxPayReason2.IsReadOnly = true; }
                    }
                }
            }
        }

        /// <summary>
        /// Same rule as the first reason popup, applied to TaxPayReason3 and txtTaxPayReason3.
        /// </summary>
        private void leTaxPayReason3_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (this.FatcaDetailsIContext != null && e.EditValue != null)
                    {
                        this.FatcaDetailsIContext.TaxPayReason3 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (e.EditValue.ToString() == "B") { txtTaxPayReason3.IsReadOnly = false; } else { txtTaxPayReason3.IsReadOnly = true; }
                    }
                }
            }
        }

        /// <summary>
        /// Same rule as the first reason popup, applied to TaxPayReason4 and txtTaxPayReason4.
        /// </summary>
        private void leTaxPayReason4_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (this.FatcaDetailsIContext != null && e.EditValue != null)
                    {
                        this.FatcaDetailsIContext.TaxPayReason4 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (e.EditValue.ToString() == "B") { txtTaxPayReason4.IsReadOnly = false; } else { txtTaxPayReason4.IsReadOnly = true; }
                    }
                }
            }
        }
        #endregion

        /// <summary>
        /// Shared by the nationality lookups. The sender's Name picks which record field receives
        /// the selected row's Ccountry code, so only editors named cbcNationalityth,
        /// cbcNationalityGur or cbcNationalityse have any effect. Changes are ignored unless the
        /// record exists and CrudState is Inserted or Updated. A cleared selection leaves the
        /// stored code as it was.
        /// </summary>
        private void cbcNationalityth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (this.FatcaDetailsIContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    // The sender is expected to be a LookUpEdit; its Name, not the object
                    // reference, decides the target field.
                    LookUpEdit tarea = sender as LookUpEdit;

                    if (tarea.SelectedItem != null)
                    {
                        if (tarea.Name == "cbcNationalityth") FatcaDetailsIContext.Cnationalitycodeth = (tarea.SelectedItem as getKraCityStateLookupSC).Ccountry;
                        if (tarea.Name == "cbcNationalityGur") FatcaDetailsIContext.Cnationalitycodegur = (tarea.SelectedItem as getKraCityStateLookupSC).Ccountry;
                        if (tarea.Name == "cbcNationalityse") FatcaDetailsIContext.Cnationalitycodese = (tarea.SelectedItem as getKraCityStateLookupSC).Ccountry;
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as the nationality handler, but the birth-country fields take Cdescription,
        /// the display text, rather than the Ccountry code. Example: selecting a row in
        /// cbcCountryBirthGur writes that row's Cdescription into cCountryofbirthgur.
        /// </summary>
        private void cbcCountryBirthse_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (this.FatcaDetailsIContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    LookUpEdit tarea = sender as LookUpEdit;

                    if (tarea.SelectedItem != null)
                    {
                        if (tarea.Name == "cbcCountryBirthse") FatcaDetailsIContext.cCountryofbirthse = (tarea.SelectedItem as getKraCityStateLookupSC).Cdescription;
                        if (tarea.Name == "cbcCountryBirthth") FatcaDetailsIContext.cCountryofbirthth = (tarea.SelectedItem as getKraCityStateLookupSC).Cdescription;
                        if (tarea.Name == "cbcCountryBirthGur") FatcaDetailsIContext.cCountryofbirthgur = (tarea.SelectedItem as getKraCityStateLookupSC).Cdescription;
                    }
                }
            }
        }

        /// <summary>
        /// Reads the first reason lookup's Text and stores it in TaxPayReason1 when it is not
        /// blank. It then locks or unlocks txtTaxPayReason1 depending on whether the text is "B".
        /// When the lookup has no ItemsSource the text stays empty, so the stored reason is kept
        /// but the box is locked.
        /// </summary>
        private void leTaxPayReason1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit tarea = sender as LookUpEdit;
                    string value = string.Empty;
                    if (this.leTaxPayReason1.ItemsSource != null) value = this.leTaxPayReason1.Text;

                    if (this.FatcaDetailsIContext != null || value != null)
                    {
                        if (!string.IsNullOrWhiteSpace(value)) this.FatcaDetailsIContext.TaxPayReason1 = value;
                        if (value.ToString() == "B") { txtTaxPayReason1.IsReadOnly = false; } else { txtTaxPayReason1.IsReadOnly = true; }
                    }
                }
            }
        }

        /// <summary>
        /// Same as the first reason handler for TaxPayReason2, except that the text is read
        /// whenever the editor reference is set, without looking at ItemsSource.
        /// </summary>
        private void leTaxPayReason2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit tarea = sender as LookUpEdit;
                    string value = string.Empty;
                    if (this.leTaxPayReason2 != null) value = this.leTaxPayReason2.Text;

                    if (this.FatcaDetailsIContext != null || value != null)
                    {
                        if (!string.IsNullOrWhiteSpace(value)) this.FatcaDetailsIContext.TaxPayReason2 = value;
                        if (value.ToString() == "B") { txtTaxPayReason2.IsReadOnly = false; } else { txtTaxPayReason2.IsReadOnly = true; }
                    }
                }
            }
        }

        /// <summary>
        /// Same as the second reason handler, applied to TaxPayReason3 and txtTaxPayReason3.
        /// </summary>
        private void leTaxPayReason3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit tarea = sender as LookUpEdit;
                    string value = string.Empty;
                    if (this.leTaxPayReason3 != null) value = this.leTaxPayReason3.Text;

                    if (this.FatcaDetailsIContext != null || value != null)
                    {
                        if (!string.IsNullOrWhiteSpace(value)) this.FatcaDetailsIContext.TaxPayReason3 = value;
                        if (value.ToString() == "B") { txtTaxPayReason3.IsReadOnly = false; } else { txtTaxPayReason3.IsReadOnly = true; }
                    }
                }
            }
        }

        /// <summary>
        /// Same as the second reason handler, applied to TaxPayReason4 and txtTaxPayReason4.
        /// </summary>
        private void leTaxPayReason4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit tarea = sender as LookUpEdit;
                    string value = string.Empty;
                    if (this.leTaxPayReason4 != null) value = this.leTaxPayReason4.Text;

                    if (this.FatcaDetailsIContext != null || value != null)
                    {
                        if (!string.IsNullOrWhiteSpace(value)) this.FatcaDetailsIContext.TaxPayReason4 = value;
                        if (value.ToString() == "B") { txtTaxPayReason4.IsReadOnly = false; } else { txtTaxPayReason4.IsReadOnly = true; }
                    }
                }
            }
        }

        #region ITablet Members
        public string GetTitle()
        {
            return "FATCA Details I";
        }
        #endregion

        #region IDispose

        /// <summary>
        /// No control is offered for initial focus.
        /// </summary>
        public Control DefaultFocusableControl { get { return null; } }

        /// <summary>
        /// Tears the control down in a fixed order. First the service client is aborted and
        /// unhooked, so no late reply reaches half-cleared editors. Then editor handlers are
        /// detached, and templates, contexts, member names and item sources are cleared. Finally
        /// the references to the editors, layout groups and LayoutRoot are dropped. The control
        /// must not be used afterwards, because getRecord, AddClick and the handlers read these
        /// fields.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // Abort ends the client immediately instead of waiting for a pending call to
                // finish.
                _MasterProxy.Abort();
                // Removing with a new delegate works because delegate equality compares target and
                // method, so it matches the one added in FillDetails or getRecord.
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getFatcaDetailsCompleted -= new EventHandler<getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
                _MasterProxy = null;
            }

            // Handlers are detached before ItemsSource is cleared further down, so clearing the
            // lists cannot reach these handlers or write into the record.
            cbcCountryBirthse.SelectedIndexChanged -= new RoutedEventHandler(cbcCountryBirthse_SelectedIndexChanged); cbcCountryBirthse.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcCountryBirthth.SelectedIndexChanged -= new RoutedEventHandler(cbcCountryBirthse_SelectedIndexChanged); cbcCountryBirthth.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcNationalityGur.SelectedIndexChanged -= new RoutedEventHandler(cbcNationalityth_SelectedIndexChanged);cbcNationalityGur.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcCountryBirthGur.SelectedIndexChanged -= new RoutedEventHandler(cbcCountryBirthse_SelectedIndexChanged);cbcCountryBirthGur.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);

            leTaxPayReason1.PopupClosed -= new ClosePopupEventHandler(leTaxPayReason1_PopupClosed); leTaxPayReason1.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason1_SelectedIndexChanged); leTaxPayReason1.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leTaxPayReason2.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent); leTaxPayReason2.PopupClosed -= new ClosePopupEventHandler(leTaxPayReason2_PopupClosed); leTaxPayReason2.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason2_SelectedIndexChanged);
            leTaxPayReason3.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent); leTaxPayReason3.PopupClosed -= new ClosePopupEventHandler(leTaxPayReason3_PopupClosed); leTaxPayReason3.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason3_SelectedIndexChanged);
            leTaxPayReason4.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent); leTaxPayReason4.PopupClosed -= new ClosePopupEventHandler(leTaxPayReason4_PopupClosed); leTaxPayReason4.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason4_SelectedIndexChanged);

            // Templates, data contexts, member names and item sources are cleared before the
            // editor fields are nulled, because each of these assignment chains needs the
            // references still set.
            cbcCountryBirthse.PopupContentTemplate = cbcCountryBirthth.PopupContentTemplate = cbcNationalityGur.PopupContentTemplate = cbcCountryBirthGur.PopupContentTemplate = leTaxPayReason1.PopupContentTemplate = leTaxPayReason2.PopupContentTemplate = leTaxPayReason3.PopupContentTemplate = leTaxPayReason4.PopupContentTemplate = null;

            cbcCountryBirthse.DataContext = cbcCountryBirthth.DataContext = cbcNationalityGur.DataContext = cbcCountryBirthGur.DataContext = leTaxPayReason1.DataContext = leTaxPayReason2.DataContext = leTaxPayReason3.DataContext = leTaxPayReason4.DataContext = null;
            cbcCountryBirthse.ValueMember = cbcCountryBirthth.ValueMember = cbcNationalityGur.ValueMember = cbcCountryBirthGur.ValueMember = leTaxPayReason1.ValueMember = leTaxPayReason2.ValueMember = leTaxPayReason3.ValueMember = leTaxPayReason4.ValueMember = null;
            cbcCountryBirthse.DisplayMember = cbcCountryBirthth.DisplayMember = cbcNationalityGur.DisplayMember = cbcCountryBirthGur.DisplayMember = leTaxPayReason1.DisplayMember = leTaxPayReason2.DisplayMember = leTaxPayReason3.DisplayMember = leTaxPayReason4.DisplayMember = null;
            cbcCountryBirthse.ItemsSource = cbcCountryBirthth.ItemsSource = cbcNationalityGur.ItemsSource = cbcCountryBirthGur.ItemsSource = leTaxPayReason1.ItemsSource = leTaxPayReason2.ItemsSource = leTaxPayReason3.ItemsSource = leTaxPayReason4.ItemsSource = null;

            cbcCountryBirthse = cbcCountryBirthth = cbcNationalityGur = cbcCountryBirthGur = leTaxPayReason1 = leTaxPayReason2 = leTaxPayReason3 = leTaxPayReason4 = null;
           
            // The date editor's value is cleared before its reference is dropped.
            dtCRSdecldt.EditValue = null;
            dtCRSdecldt = null;

            // The twelve text editors get the same treatment in turn: tooltip, then mask, then
            // text are cleared, and only then are the references set to null.
            txtCountryCodeFH.ToolTip = txtCityofBirthFH.ToolTip = txtCountryCodeSE.ToolTip = txtCityofBirthSE.ToolTip = txtCountryCodeTh.ToolTip = txtCityofBirthTh.ToolTip =
            txtCountryCodeGur.ToolTip = txtCityofBirthGur.ToolTip = txtTaxPayReason1.ToolTip = txtTaxPayReason2.ToolTip = txtTaxPayReason3.ToolTip = txtTaxPayReason4.ToolTip = null;

            txtCountryCodeFH.Mask = txtCityofBirthFH.Mask = txtCountryCodeSE.Mask = txtCityofBirthSE.Mask = txtCountryCodeTh.Mask = txtCityofBirthTh.Mask =
            txtCountryCodeGur.Mask = txtCityofBirthGur.Mask = txtTaxPayReason1.Mask = txtTaxPayReason2.Mask = txtTaxPayReason3.Mask = txtTaxPayReason4.Mask = null;

            txtCountryCodeFH.Text = txtCityofBirthFH.Text = txtCountryCodeSE.Text = txtCityofBirthSE.Text = txtCountryCodeTh.Text = txtCityofBirthTh.Text =
            txtCountryCodeGur.Text = txtCityofBirthGur.Text = txtTaxPayReason1.Text = txtTaxPayReason2.Text = txtTaxPayReason3.Text = txtTaxPayReason4.Text = null;

            txtCountryCodeFH = txtCityofBirthFH = txtCountryCodeSE = txtCityofBirthSE = txtCountryCodeTh = txtCityofBirthTh =
            txtCountryCodeGur = txtCityofBirthGur = txtTaxPayReason1 = txtTaxPayReason2 = txtTaxPayReason3 = txtTaxPayReason4 = null;

            // All twenty-one layout group fields are released.
            laygrp1 = null;
            laygrp2 = null;
            laygrp3 = null;
            laygrp4 = null;
            laygrp5 = null;
            laygrp6 = null;
            laygrp7 = null;
            laygrp8 = null;
            laygrp9 = null;
            laygrp10 = null;
            laygrp11 = null;
            laygrp12 = null;
            laygrp13 = null;
            laygrp14 = null;
            laygrp15 = null;
            laygrp16 = null;
            laygrp17 = null;
            laygrp18 = null;
            laygrp19 = null;
            laygrp20 = null;
            laygrp21 = null;

            _cityper.Clear();
            _citystate.Clear();
            // The remaining control references are cleared. _contentLoaded is the flag
            // InitializeComponent checks before loading the XAML, so resetting it lets a later
            // InitializeComponent load the markup again.
            _CurrCRUDControl = null;
            _CurrActionControl1 = null;
            _CurrActionControl = null;

            _contentLoaded = false;
            LayoutRoot = null;
        }
        #endregion

        #region CRUD
        public void IntializeCRUD()
        {

        }
        #endregion
    }
}
