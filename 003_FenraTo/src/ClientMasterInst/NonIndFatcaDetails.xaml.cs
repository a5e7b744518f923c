/*
 * A user control that shows and edits a non-individual client's "Non-Individual Fatca Details"
 * record through a context object held in LayoutRoot.DataContext. When no CRUD action is set, it
 * loads the ISIC and country lookups from the master service. getRecord fetches a saved record
 * asynchronously and puts it in place as the context. AddClick and IsReadOnly switch the form
 * between editable and locked. The FII flag and entity type handlers fill the dependent category
 * combos from fixed lists, but only while the static UserAction.CrudState is "Inserted" or
 * "Updated".
 */
#region Using Directives
using AppControls;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using FenraTo.MasterProxy;
using Model;
using TalteTra;
using System.ServiceModel;
using FenraTo.ClientMaster.Helper;  
#endregion

namespace FenraTo.ClientMasterInst
{
    public partial class NonIndFatcaDetails : BaseControl, IBaseControl
    {
        App app = (App)Application.Current;
        /// <summary>
        /// FillDetails and getRecord each replace this with a new client from ServiceFactory, so it
        /// always refers to the client created last, and each completed handler is attached to that
        /// client.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// The context is stored in LayoutRoot.DataContext rather than in a field, so setting it
        /// rebinds every control under LayoutRoot. The getter uses a cast, so it returns null when
        /// DataContext is null.
        /// </summary>
        public NonIndFatcaDetailsSC NonIndFatcaDetailsContext
        {
            get { return (NonIndFatcaDetailsSC)this.LayoutRoot.DataContext; }
            set { this.LayoutRoot.DataContext = value; }
        }   
        /// <summary>
        /// Used only to forward the PopupOpened event to the shared handler in StaticCollection.
        /// </summary>
        StaticCollection _static = new StaticCollection();

        public NonIndFatcaDetails()
        {
            InitializeComponent();
            // A blank context gives the bindings a target before any record or lookup data
            // arrives.
            this.NonIndFatcaDetailsContext = new NonIndFatcaDetailsSC();
            {
                // Lookups load here only when no CRUD action is in progress. Otherwise AddClick
                // loads them for Insert or Update if the country list is still empty.
                if (UserAction.CrudState == null)
                    FillDetails();
            }
        }

        public void FillDetails()
        {
            // The request is asynchronous, and the lookup combos are filled later in
            // _MasterProxy_getMasterDetailsCompleted.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsAsync(36, "");
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
        }

        /// <summary>
        /// The loading flag is cleared before anything else, so the busy state ends even when the
        /// call fails. The lists are read only after ErrorHandle accepts the error value and
        /// Execute unpacks the result. Each combo then reads its own fixed position in the returned
        /// list.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> lstResult = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstResult))
            {
                // In each lookup combo the code field is the value member and the description
                // field is what the user sees.
                cbcNonIndISICLocalCode.ItemsSource = DeCompressor.Execute<List<getISICLocalSC>>(lstResult[37].ListItem);
                cbcNonIndISICLocalCode.ValueMember = "cLocalIsicCode";
                cbcNonIndISICLocalCode.DisplayMember = "cLocalIsicDesc";

                cbcNonIndISICGlobalCode.ItemsSource = DeCompressor.Execute<List<getISICGlobalSC>>(lstResult[38].ListItem);
                cbcNonIndISICGlobalCode.ValueMember = "cGlobalIsicCode";
                cbcNonIndISICGlobalCode.DisplayMember = "cGlobalIsicDesc";

                // The country combo's value member is Ccountry, but
                // cbcCoutryofRegistration_SelectedIndexChanged copies Cdescription into the
                // context.
                cbcCoutryofRegistration.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(lstResult[33].ListItem);
                cbcCoutryofRegistration.ValueMember = "Ccountry";
                cbcCoutryofRegistration.DisplayMember = "Cdescription";
            }
        }

        public void AddClick(string UserAction)
        {
            {
                // The lookups are reloaded only when the country list was never filled, such as
                // when the constructor skipped FillDetails because a CRUD state was already set.
                if (cbcCoutryofRegistration.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                    FillDetails();

                if (UserAction.Substring(0, 1) == "I")
                {
                    // A new context is created only when the tab isn't active and none exists. In
                    // every other case the current context, possibly a loaded record, is simply
                    // made editable.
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

                    // The two checkboxes are unlocked on Update only when the loaded record's
                    // cFatcaStatus is "Y". This matches the rule applied in
                    // cbcFatcaStatus_SelectedIndexChanged.
                    if (NonIndFatcaDetailsContext.cFatcaStatus == "Y")
                    {
                        chkSubUSOwner.IsReadOnly = false;
                        chkW8BEN.IsReadOnly = false;
                    }
                }
            }
        } 
        
        /// <summary>
        /// Requests the record for RecordNo and Clientcode under the "NonIndFatcaTab" key. The
        /// loading indicator is shown only when the tab isn't already active, and
        /// _MasterProxy_getFatcaDetailsCompleted clears it.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            {
                if (!_TabContainer.TabActive)
                    this.IsLoading = true;
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getFatcaDetailsAsync(RecordNo, Clientcode, "NonIndFatcaTab", null);
                _MasterProxy.getFatcaDetailsCompleted += new EventHandler<getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
            }
        }

        private void _MasterProxy_getFatcaDetailsCompleted(object sender, getFatcaDetailsCompletedEventArgs e)
        {
            List<ListContainer> lstResult = null;
            this.IsLoading = false;
            // An empty outer list skips the update entirely, just as an empty inner list does
            // below.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstResult))
            {
                if (lstResult.Count > 0)
                {
                    List<NonIndFatcaDetailsSC> lstNonIndFatcaDetailsSC = DeCompressor.Execute<List<NonIndFatcaDetailsSC>>(lstResult[4].ListItem);
                    // Only the first record in the fourth-index list is shown. An empty list here
                    // leaves the previous record on screen.
                    if (lstNonIndFatcaDetailsSC == null || lstNonIndFatcaDetailsSC.Count == 0)
                        return;
                    this.NonIndFatcaDetailsContext = lstNonIndFatcaDetailsSC[0];
                    // Editability follows the global CRUD state. Only "Updated" leaves the record
                    // editable, so a record fetched during Insert or with no action set is shown
                    // read-only.
                    if (UserAction.CrudState == "Updated")
                        this.NonIndFatcaDetailsContext.IsReadOnly = false;
                    else
                        this.NonIndFatcaDetailsContext.IsReadOnly = true;

                }
            }
        }


        /// <summary>
        /// Closing the flag popup and changing its selection both rebuild the FII category list, so
        /// the choices follow the flag whichever way the user picks it. The combo's displayed text
        /// is what gets passed on.
        /// </summary>
        private void cbcNonIndFIIFlag_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            {
                if (UserAction.CrudState != null)
                {
                    // The single | evaluates both comparisons, but on booleans the result is the
                    // same as ||.
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        GetNonIndFIICategory(cbcNonIndFIIFlag.Text);
                    }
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

        private void cbcNonIndEntityType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            {
                if (UserAction.CrudState != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        // Entity type passes the selected item's CValueMember, unlike the FII
                        // flag, which passes its text. A null selection, or an item that isn't
                        // ComboBoxData, leaves the category list as it was.
                        ComboBoxData cbdBoundDataEdit = this.cbcNonIndEntityType.SelectedItem as ComboBoxData;
                        if (cbdBoundDataEdit != null)
                        {
                            string FlagValue = cbdBoundDataEdit.CValueMember;
                            GetNonIndEntityCategory(FlagValue);
                        }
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
                    ComboBoxData cbdBoundDataEdit = this.cbcNonIndEntityType.SelectedItem as ComboBoxData;
                    if (cbdBoundDataEdit != null)
                    {
                        string FlagValue = cbdBoundDataEdit.CValueMember;
                        GetNonIndEntityCategory(FlagValue);
                    }
                }
            }
        }

        /// <summary>
        /// Builds the FII category list from fixed entries: "FI" gives three, "NFE" gives five, and
        /// any other value gives an empty list, which clears the choices. Each entry is a
        /// NonIndFatcaDetailsSC that carries only its label. The CrudState test repeats the
        /// callers' test, so the method does nothing outside Insert or Update.
        /// </summary>
        private void GetNonIndFIICategory(string FlagValue)
        {
            {
                if (UserAction.CrudState != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        List<NonIndFatcaDetailsSC> lstNonIndFIICategory = new List<NonIndFatcaDetailsSC>();

                        if (FlagValue == "FI")
                        {
                            lstNonIndFIICategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndFIICategory = "Investment Entity"
                            });
                            lstNonIndFIICategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndFIICategory = "Other Investment Entity"
                            });
                            lstNonIndFIICategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndFIICategory = "Non Investment Entity"
                            });
                        }
                        if (FlagValue == "NFE")
                        {
                            lstNonIndFIICategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndFIICategory = "Publicly Traded Corporation"
                            });
                            lstNonIndFIICategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndFIICategory = "Government Entity or Central Bank"
                            });
                            lstNonIndFIICategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndFIICategory = "International Organisation"
                            });
                            lstNonIndFIICategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndFIICategory = "Active NFE"
                            });
                            lstNonIndFIICategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndFIICategory = "Passive NFE"
                            });
                        }
                        // The same property is both the display member and the value member, so
                        // the stored category is the label text itself, for example "Active NFE".
                        cbcNonIndFIICategory.ItemsSource = lstNonIndFIICategory;
                        cbcNonIndFIICategory.DisplayMember = "cNonIndFIICategory";
                        cbcNonIndFIICategory.ValueMember = "cNonIndFIICategory";
                        // Unlocks the combo that IsReadOnly() locks.
                        cbcNonIndFIICategory.IsReadOnly = false;
                    }
                }
            }
        }

        /// <summary>
        /// Works like GetNonIndFIICategory, but is keyed on the entity type's value member: "FFI"
        /// gives five entries, "NFFI" gives eight, and anything else gives an empty list.
        /// </summary>
        private void GetNonIndEntityCategory(string FlagValue)
        {
            {
                if (UserAction.CrudState != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        List<NonIndFatcaDetailsSC> lstNonIndEntityCategory = new List<NonIndFatcaDetailsSC>();

                        if (FlagValue == "FFI")
                        {
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Participating Foreign Financial Institution (FFI)"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Reporting Model 1 FFI"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Reporting Model 2 FFI"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Non participating FFI"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Other FFI"
                            });
                        }
                        if (FlagValue == "NFFI")
                        {
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Active Business"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Publicly Traded Corporation"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Affiliate of a Publicly Traded Corporation"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Holding Companies and Treasury Centers of Corporate Groups"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Public Sector Entity"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Charity or Non-Profit Organisation"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Passive Entity"
                            });
                            lstNonIndEntityCategory.Add(new NonIndFatcaDetailsSC()
                            {
                                cNonIndEntityCat = "Other Non Financial Entities"
                            });
                        }
                        // As with the FII list, the label text is both what is shown and the value
                        // that is stored.
                        cbcNonIndEntCategory.ItemsSource = lstNonIndEntityCategory;
                        cbcNonIndEntCategory.DisplayMember = "cNonIndEntityCat";
                        cbcNonIndEntCategory.ValueMember = "cNonIndEntityCat";
                        cbcNonIndEntCategory.IsReadOnly = false;
                    }
                }
            }
        }
        /// <summary>
        /// Every combo's popup-opened event goes through the shared StaticCollection handler.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        /// <summary>
        /// Locks the whole form. Besides the context flag, it locks the four controls whose
        /// editability is set directly rather than through the context: the two category combos and
        /// the two checkboxes.
        /// </summary>
        public void IsReadOnly()
        {
            this.NonIndFatcaDetailsContext.IsReadOnly = true;
            cbcNonIndEntCategory.IsReadOnly = true;
            cbcNonIndFIICategory.IsReadOnly = true;
            chkSubUSOwner.IsReadOnly = true;
            chkW8BEN.IsReadOnly = true;
        }
        #region IBaseControl Members

        public string GetTitle()
        {
            // A fixed title that does not depend on the record or the CRUD state.
            return "Non-Individual Fatca Details";
        }

        /// <summary>
        /// Returns null, so the control names no default focus target.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Has an empty body: the control releases nothing here, including the service client.
        /// </summary>
        public void Dispose()
        {
        }

        /// <summary>
        /// Empty. The CRUD setup is done by AddClick and IsReadOnly instead.
        /// </summary>
        public void IntializeCRUD()
        {}
        #endregion

        /// <summary>
        /// During Insert or Update, the text "Y" unlocks chkW8BEN and chkSubUSOwner, and any other
        /// text, including empty, locks them. Outside those states the checkboxes keep whatever
        /// setting they had.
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

        private void cbcCoutryofRegistration_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // The sender is cast to the lookup editor so this handler reads its selection
                    // directly rather than through a named field.
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit BoundCBItemEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;

                    if (BoundCBItemEdit.SelectedItem != null)
                    {
                        // Stores the chosen country's description, not its Ccountry value, in
                        // cCoutryofRegistration. For example, an item whose Cdescription is
                        // "India" puts "India" in the context. Clearing the selection leaves the
                        // previous text in place.
                        this.NonIndFatcaDetailsContext.cCoutryofRegistration = (BoundCBItemEdit.SelectedItem as getKraCityStateLookupSC).Cdescription;
                    }
                }
            }
        }
    }
}
