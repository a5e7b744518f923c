/*
 * Edits an institutional client's parameters with a form bound to one InstitutionalParameterSC
 * record and a grid holding one ContractParameterSC row per exchange. getRecord asks the master
 * service for a saved record. Its completion handler replaces both contexts, then opens or locks
 * editing depending on UserAction.CrudState. AddClick fetches master lookups; their handler adds
 * default exchange rows when the grid is empty and gives the flag columns locked combo editors.
 * Both requests go through the one _MasterProxy field, which Dispose aborts and detaches, and a
 * load that brings rows raises ContractParameterStateChanged.
 */
namespace FenraTo.ClientMasterInst
{
    using AppControls;
    using DevExpress.Xpf.Editors.Settings;
    using FenraTo.ClientMaster.Helper;
    using FenraTo.MasterProxy;
    using Model;
    using System;
    using System.Windows;
    using System.Collections.Generic;

    public partial class InstitutionalParameter : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Event Handler

        /// <summary>
        /// Signature for ContractParameterStateChanged; the only call here passes an empty string
        /// as ChargesType.
        /// </summary>
        public delegate void ContractParameterStateHandler(String ChargesType);

        /// <summary>
        /// Raised only after a loaded record brings at least one contract parameter row.
        /// </summary>
        public event ContractParameterStateHandler ContractParameterStateChanged;

        #endregion Event Handler
        
        #region Class Properties

        /// <summary>
        /// There is no backing field: reading casts the grid's ItemsSource and writing rebinds the
        /// grid, so assigning null empties it.
        /// </summary>
        public List<ContractParameterSC> ContractParameterContext
        {
            get
            {
                return (List<ContractParameterSC>)grdContaram.ItemsSource;
            }
            set
            {
                grdContaram.ItemsSource = value;
            }
        }

        /// <summary>
        /// Stored as LayoutRoot's DataContext, so every form field bound beneath it follows the
        /// record set here, and null unbinds them all.
        /// </summary>
        public InstitutionalParameterSC InstitutionParameterContext
        {
            get { return (InstitutionalParameterSC)this.LayoutRoot.DataContext; }
            set { this.LayoutRoot.DataContext = value; }
        }

        #endregion Class Properties

        #region Local variables

        private FenraTo.App app = (FenraTo.App)Application.Current;
        /// <summary>
        /// Shared by getRecord and AddClick; each call replaces it with a new client, so Dispose
        /// reaches only the most recent one.
        /// </summary>
        private MasterServiceClient _MasterProxy = null;
        private List<ContractParameterSC> loinstparam = null;
        /// <summary>
        /// Used as scratch: every column setup puts a fresh ComboBoxEditSettings here before
        /// assigning it, so no two columns share one settings object.
        /// </summary>
        private ComboBoxEditSettings locmbflag = new ComboBoxEditSettings();
        /// <summary>
        /// Provides the Flag, BrokID, SpanInterestOn and StpProvider lists bound to the combo
        /// editors.
        /// </summary>
        private StaticCollection _static = new StaticCollection();

        #endregion Local variables

        #region Constructor

        public InstitutionalParameter()
        {
            this.InitializeComponent();
            // Starts with an empty row list and an editable blank record, so the bindings have
            // targets before any load.
            ContractParameterContext = new List<Model.ContractParameterSC>();
            InstitutionParameterContext = new InstitutionalParameterSC();
            InstitutionParameterContext.IsReadOnly = false;
            layGrp5.Margin = new Thickness(0, -33, 0, 0);
        }

        #endregion Constructor

        #region Methods

        #region General methods
        /// <summary>
        /// Gets the record.
        /// </summary>
        /// <param name="RecordNo">The record no.</param>
        /// <param name="Clientcode">The clientcode.</param>
        public void getRecord(int RecordNo, String Clientcode)
        {


            // The loading indicator is shown only while the tab container is inactive, and the
            // completion handler clears it in every case.
            if (!_TabContainer.TabActive)
                base.IsLoading = true;

            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getInstitutionParameterDetailsCompleted += _MasterProxy_getInstitutionParameterDetailsCompleted;
            // The result arrives in _MasterProxy_getInstitutionParameterDetailsCompleted, which
            // replaces both contexts.
            _MasterProxy.getInstitutionParameterDetailsAsync(RecordNo, Clientcode, null);
        }

        /// <summary>
        /// Adds the click.
        /// </summary>
        /// <param name="UserAction">The user action.</param>
        public void AddClick(String UserAction)
        {
            // Only the first character is tested: "I..." takes the insert path and "U..." the
            // update path. Any other value only hooks the column handler, and an empty string
            // throws from Substring.
            if (UserAction.Substring(0, 1) == "I")
            {
                // With the tab container inactive, contexts nulled by a failed load are recreated
                // and lookups are fetched. When it is active, the existing contexts are unlocked
                // without a service call.
                if (!_TabContainer.TabActive)
                {
                    if (ContractParameterContext == null) ContractParameterContext = new List<ContractParameterSC>();
                    if (InstitutionParameterContext == null) InstitutionParameterContext = new InstitutionalParameterSC();

                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getMasterDetailsCompleted += _MasterProxy_getMasterDetailsCompleted;
                    // The completion handler builds the combo editors and, if the grid is empty,
                    // the default rows.
                    _MasterProxy.getMasterDetailsAsync(2, "");

                    grvwContaram.AllowEditing = true;
                    InstitutionParameterContext.IsReadOnly = false;
                    // Column 0 stays editable, while the handler locks the other flag columns and
                    // grdContaram_CurrentColumnChanged reopens columns 2 to 6 row by row.
                    grdContaram.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else
                {
                    if (ContractParameterContext != null) grvwContaram.AllowEditing = true;
                    if (InstitutionParameterContext != null)
                        InstitutionParameterContext.IsReadOnly = false;
                    grdContaram.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getMasterDetailsCompleted += _MasterProxy_getMasterDetailsCompleted;
                _MasterProxy.getMasterDetailsAsync(2, "");

                if (InstitutionParameterContext != null)
                    InstitutionParameterContext.IsReadOnly = false;
                grvwContaram.AllowEditing = true;
                grdContaram.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            // Hooked here and not in the constructor, so per-row column locking starts only once
            // an add or update has begun.
            grdContaram.CurrentColumnChanged += grdContaram_CurrentColumnChanged;
        }

        /// <summary>
        /// While inserting or updating, keeps columns 2 to 6 in step with the focused row's
        /// Cprintcont. "N" opens all five, "Y" locks them, and any other value leaves them
        /// unchanged. Negative row handles are skipped.
        /// </summary>
        private void grdContaram_CurrentColumnChanged(object sender, DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs e)
        {
            if ((UserAction.CrudState == "Inserted" | UserAction.CrudState == "Updated") && grvwContaram.FocusedRowHandle >= 0)
            {
                string cprintcont = grdContaram.GetFocusedRowCellValue("Cprintcont").ToString();
                if (cprintcont == "N")
                {

                    for (int i = 2; i < 7; i++)
                        grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else if (cprintcont == "Y")
                {
                    for (int i = 2; i < 7; i++)
                        grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
        }

        /// <summary>
        /// Gets the master details completed.
        /// </summary>
        public void getMasterDetailsCompleted()
        {
        }

        #endregion General methods

        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> objResult = null;
            // Cleared before the result is checked, so the indicator stops even when the call
            // failed.
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out objResult))
            {
                var lst_exchcode = new List<ContractParameterSC>();
                // Defaults are added only to an empty grid, so rows loaded by getRecord survive an
                // update. Each exchange from result entry 2 gets a row with every flag "N",
                // increment/decrement "D" and span interest "Initial+MVM".
                if (grdContaram.VisibleRowCount == 0)
                {
                    foreach (var item in DeCompressor.Execute<List<ExchMasterDetailSC>>(objResult[2].ListItem))
                        lst_exchcode.Add(new ContractParameterSC()
                    {
                        Exchcode = item.Exchcode,
                        Cprintcont = "N",
                        Cscripcont = "N",
                        Cordercont = "N",
                        Ctrdcont = "N",
                        Cmktfourdigit = "N",
                        Cnetfourdigit = "N",
                        Cbroktwodigit = "N",
                        Cbrokincrementdecrement = "D",
                        Cincrmkt = "N",
                        Cincrnet = "N",
                        Cincludestt = "N",
                        Cincludestax = "N",
                        Cincludestmp = "N",
                        Cinclttchar = "N",
                        Cinculdeother = "N",
                        Cspanintereston = "Initial+MVM",
                        NPlanBased = false,
                        CRoundOffStamp = "N",
                        CStampIncDec = "N",
                        NINTRAZEROBROKSTR = "N"
                    });
                    // Set on the grid directly, which is what the ContractParameterContext getter
                    // returns afterwards.
                    grdContaram.ItemsSource = lst_exchcode;
                }

                // Columns 1 to 19 get a locked combo editor, except 16 and 17: column 8 lists
                // BrokID and the others list Flag. Column 16 is given its own editor after the
                // loop, and column 17 is left as it was.
                for (int i = 1; i <= 19; i++)
                {
                    if (i == 16 || i == 17)
                    {
                        continue;
                    }
                    else if (i == 8)
                    {
                        locmbflag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                        locmbflag.DisplayMember = "DisplayMember";
                        locmbflag.ValueMember = "CValueMember";
                        locmbflag.ItemsSource = _static.BrokID;
                        locmbflag.ImmediatePopup = true;
                        locmbflag.AutoComplete = true;
                        grdContaram.Columns[i].EditSettings = locmbflag;
                        grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                    {
                        locmbflag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                        locmbflag.DisplayMember = "DisplayMember";
                        locmbflag.ValueMember = "CValueMember";
                        locmbflag.ItemsSource = _static.Flag;
                        locmbflag.ImmediatePopup = true;
                        locmbflag.AutoComplete = true;
                        grdContaram.Columns[i].EditSettings = locmbflag;
                        grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                }

                locmbflag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                locmbflag.ItemsSource = _static.SpanInterestOn;
                locmbflag.DisplayMember = "DisplayMember";
                // The value and the display text are both DisplayMember, so the stored value is
                // the shown text, such as the default "Initial+MVM".
                locmbflag.ValueMember = "DisplayMember";
                locmbflag.ImmediatePopup = true;
                locmbflag.AutoComplete = true;

                cbcStpProvider.ItemsSource = _static.StpProvider;
                cbcStpProvider.DisplayMember = "DisplayMember";
                cbcStpProvider.ValueMember = "CValueMember";
                cbcStpProvider.ImmediatePopup = true;
                cbcStpProvider.AutoComplete = true;

                // Domicile choices come from result entry 25, with Ccountry used as both value and
                // text.
                cbcDomicile.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(objResult[25].ListItem);
                cbcDomicile.ValueMember = "Ccountry";
                cbcDomicile.DisplayMember = "Ccountry";
                cbcDomicile.ImmediatePopup = true;
                cbcDomicile.AutoComplete = true;

                grdContaram.Columns[16].EditSettings = locmbflag;
                grdContaram.Columns[16].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdContaram.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
        }

        private void _MasterProxy_getInstitutionParameterDetailsCompleted(object sender, getInstitutionParameterDetailsCompletedEventArgs e)
        {
            List<ListContainer> objResult = null;

            // Both contexts are cleared first, so after a service error the form and grid stay
            // empty and later code must check them for null, as IsReadOnly does.
            ContractParameterContext = null;
            InstitutionParameterContext = null;

            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out objResult))
            {
                ContractParameterContext = DeCompressor.Execute<List<ContractParameterSC>>(objResult[0].ListItem);
                var lstRecords = DeCompressor.Execute<List<InstitutionalParameterSC>>(objResult[1].ListItem);

                // Only the first record is used, and an empty record list throws here.
                InstitutionParameterContext = lstRecords[0];

                // In the Updated state the form is unlocked and columns 1 to 15 get locked combos,
                // with BrokID in column 8 and Flag elsewhere but no ImmediatePopup or
                // AutoComplete. Column 16 gets the span combo, and columns 0 and the view become
                // editable. Any other state locks both the form and the grid.
                if (UserAction.CrudState == "Updated")
                {
                    InstitutionParameterContext.IsReadOnly = false;

                    for (int i = 1; i <= 15; i++)
                    {
                        if (i == 8)
                        {
                            locmbflag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                            locmbflag.DisplayMember = "DisplayMember";
                            locmbflag.ValueMember = "CValueMember";
                            locmbflag.ItemsSource = _static.BrokID;
                            grdContaram.Columns[i].EditSettings = locmbflag;
                            grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                        else
                        {
                            locmbflag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                            locmbflag.DisplayMember = "DisplayMember";
                            locmbflag.ValueMember = "CValueMember";
                            locmbflag.ItemsSource = _static.Flag;
                            grdContaram.Columns[i].EditSettings = locmbflag;
                            grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                    }

                    locmbflag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                    locmbflag.ItemsSource = _static.SpanInterestOn;
                    locmbflag.DisplayMember = "DisplayMember";
                    locmbflag.ValueMember = "DisplayMember";
                    locmbflag.ImmediatePopup = true;
                    locmbflag.AutoComplete = true;

                    grdContaram.Columns[16].EditSettings = locmbflag;
                    grdContaram.Columns[16].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                    grdContaram.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grvwContaram.AllowEditing = true;
                }
                else
                {
                    InstitutionParameterContext.IsReadOnly = true;
                    grvwContaram.AllowEditing = false;
                }
                // Listeners are told only when the load produced at least one row.
                if (ContractParameterContext != null && ContractParameterContext.Count > 0)
                {
                    if (ContractParameterStateChanged != null)
                        ContractParameterStateChanged("");
                }
            }
        }

        #endregion Methods

        #region IBaseControl Members
        /// <summary>
        /// Determines whether [is read only].
        /// </summary>
        public void IsReadOnly()
        {
            // The loop stops at Count - 1, so the last column keeps its setting, while the others
            // go back to Default and follow the view-level AllowEditing set below.
            for (int i = 0; i < grdContaram.Columns.Count - 1; i++)
                grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.Default;
            grvwContaram.AllowEditing = false;

            // Skipped if a failed load set the context to null.
            if (InstitutionParameterContext != null)
                InstitutionParameterContext.IsReadOnly = true;
        }

        /// <summary>
        /// Gets the title.
        /// </summary>
        /// <returns></returns>
        public string GetTitle()
        {
            return "Institutional Details";
        }

        /// <summary>
        /// Gets the default focusable control.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return this.txtline1;
            }
        }

        /// <summary>
        /// Disposes this instance.
        /// </summary>
        public void Dispose()
        {
            // Aborts any pending call and detaches both handlers from the most recent client
            // before dropping it.
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getInstitutionParameterDetailsCompleted -= _MasterProxy_getInstitutionParameterDetailsCompleted;
                _MasterProxy.getMasterDetailsCompleted -= _MasterProxy_getMasterDetailsCompleted;
                _MasterProxy = null;
            }
            loinstparam = null;
            locmbflag = null;
            _static = null;
        }

        /// <summary>
        /// Intializes the CRUD.
        /// </summary>
        public void IntializeCRUD()
        {
        }

        #endregion IBaseControl Members
    }
}
