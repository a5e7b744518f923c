/*
 * Shows and edits one client's institutional settings: a form bound through LayoutRoot's
 * DataContext and a grid of contract parameter rows, one per exchange. getRecord fetches both from
 * the master service asynchronously. Its completion handler fills the grid and form, and unlocks
 * them only in the "Updated" CRUD state. AddClick unlocks the controls and requests master lookup
 * data; the reply handler seeds default rows into an empty grid and attaches combo editors to the
 * grid columns and both lookup combos. While inserting or updating, moving between grid columns
 * turns columns 2 to 6 on or off from the focused row's Cprintcont flag, IsReadOnly locks
 * everything again, and Dispose releases the proxy and controls.
 */
using System;
using System.Collections.Generic;
using TalteTra;
using System.Windows;
using FenraTo.ClientMaster.Helper;
using Model;
using FenraTo.MasterProxy;
using DevExpress.Data;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Docking;
using System.Windows.Controls;
using System.Windows.Documents;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;

namespace FenraTo.ClientMaster
{
    public partial class InstitutionalParameter : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// The grid's ItemsSource is the only storage for the rows, so the getter casts it back and
        /// throws InvalidCastException if it was set to something other than a
        /// List&lt;ContractParameterSC&gt;.
        /// </summary>
        public List<ContractParameterSC> ContractParameterContext
        {
            get { return (List<ContractParameterSC>)grdContaram.ItemsSource; }
            set { grdContaram.ItemsSource = value; }
        }
        
        /// <summary>
        /// Stored as LayoutRoot's DataContext, so bindings that inherit from LayoutRoot follow
        /// whatever object is assigned here, and assigning null blanks them.
        /// </summary>
        public InstitutionalParameterSC InstitutionParameterContext
        {
            get
            {
                return (InstitutionalParameterSC)this.LayoutRoot.DataContext;
            }
            set
            {
                this.LayoutRoot.DataContext = value;
            }
        }

        App app = (App)Application.Current;

        /// <summary>
        /// Each fetch replaces this with a fresh client, and Dispose aborts and unhooks only the
        /// one held here at that moment.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        List<ContractParameterSC> loinstparam = null;
        /// <summary>
        /// Scratch holder for column editors: a new ComboBoxEditSettings is created for every
        /// column, so no two columns share an instance, and the field just keeps the last one made.
        /// </summary>
        ComboBoxEditSettings locmbflag = new ComboBoxEditSettings();
        /// <summary>
        /// Supplies the lookup lists (Flag, FlagAll, BrokID, SpanInterestOn, StpProvider) that feed
        /// the combo editors.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Starts with an empty row list and a blank, editable form object, so the bindings have
        /// targets before any record is loaded.
        /// </summary>
        public InstitutionalParameter()
        {
            InitializeComponent();
            ContractParameterContext = new List<ContractParameterSC>();
            InstitutionParameterContext = new InstitutionalParameterSC();

            InstitutionParameterContext.IsReadOnly = false;
            // The negative top margin pulls layGrp5 up by 33 units into the space above it.
            layGrp5.Margin = new System.Windows.Thickness(0, -33, 0, 0);

        }


        /// <summary>
        /// Clears the grid and form at once, then requests the record; the reply arrives in
        /// _MasterProxy_getInstitutionParameterDetailsCompleted. A null or empty client code does
        /// nothing and leaves the current data on screen.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The loading indicator is raised only when the tab container is not active, and
                // the completion handler clears it whether or not the call succeeded.
                if (!_TabContainer.TabActive) IsLoading = true;

                ContractParameterContext = new List<ContractParameterSC>();
                InstitutionParameterContext = new InstitutionalParameterSC();
                _MasterProxy = ServiceFactory.CreateMasterClient();

                _MasterProxy.getInstitutionParameterDetailsCompleted += new EventHandler<getInstitutionParameterDetailsCompletedEventArgs>(_MasterProxy_getInstitutionParameterDetailsCompleted);
                _MasterProxy.getInstitutionParameterDetailsAsync(RecordNo, Clientcode, null);
            }
        }
        /// <summary>
        /// UserAction needs at least one character, because Substring(0, 1) throws
        /// ArgumentOutOfRangeException on an empty string. Only a leading "I" or "U" changes
        /// editing, but every call that gets past the check still hooks the column-change handler
        /// at the end.
        /// </summary>
        public void AddClick(string UserAction)
        {
            if (UserAction.Substring(0, 1) == "I")
            {
                // With the tab container inactive, the insert path creates any missing bindings
                // and fetches lookup data, whose handler builds default rows; with it active, the
                // path only unlocks what is already loaded.
                if (!_TabContainer.TabActive)
                {
                    if (ContractParameterContext == null)
                        ContractParameterContext = new List<ContractParameterSC>();

                    if (InstitutionParameterContext == null)
                        InstitutionParameterContext = new InstitutionalParameterSC();

                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                    // The reply lands in _MasterProxy_getMasterDetailsCompleted after these lines
                    // have run. That handler sets AllowEditing to False on columns 1 to 21 except
                    // 17, and re-enables column 0.
                    _MasterProxy.getMasterDetailsAsync(2, null);

                    grvwContaram.AllowEditing = true;
                    InstitutionParameterContext.IsReadOnly = false;

                    grdContaram.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else
                {
                    if (ContractParameterContext != null)
                        grvwContaram.AllowEditing = true;
                    if (InstitutionParameterContext != null)
                        InstitutionParameterContext.IsReadOnly = false;

                    grdContaram.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // The update path always refetches lookup data, so the column editors are attached
                // even when the rows themselves came from getRecord.
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getMasterDetailsAsync(2, null);
                if (InstitutionParameterContext != null)
                    InstitutionParameterContext.IsReadOnly = false;

                grvwContaram.AllowEditing = true;
                grdContaram.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }

            grdContaram.CurrentColumnChanged += new DevExpress.Xpf.Grid.CurrentColumnChangedEventHandler(grdContaram_CurrentColumnChanged);
        }
        /// <summary>
        /// Acts only in the "Inserted" or "Updated" state and only when a data row is focused,
        /// since a negative handle means no data row. Example: focusing a row whose Cprintcont is
        /// "N" makes columns 2 to 6 editable, "Y" locks them, and any other value leaves them as
        /// they were. A null cell makes ToString throw NullReferenceException.
        /// </summary>
        void grdContaram_CurrentColumnChanged(object sender, DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs e)
        {
            if ((UserAction.CrudState == "Inserted" | UserAction.CrudState == "Updated") && grvwContaram.FocusedRowHandle >= 0)
            {
                string retstrvalue = grdContaram.GetFocusedRowCellValue("Cprintcont").ToString();
                if (retstrvalue == "N")
                {
                    for (int intCtr = 2; intCtr < 7; intCtr++)
                    {
                        grdContaram.Columns[intCtr].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                }
                else if (retstrvalue == "Y")
                {
                    for (int intCtr = 2; intCtr < 7; intCtr++)
                    {
                        grdContaram.Columns[intCtr].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                }
            }
        }

        public void getMasterDetailsCompleted()
        {

        }
        /// <summary>
        /// Handles the lookup reply: it may seed default rows, then puts editors on the grid
        /// columns and the STP provider and domicile combos.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> ListContainer_list = null;
            this.IsLoading = false;

            // Continues only when ErrorHandle returns true for e.Error and the result unpacks into
            // the container list. Otherwise the grid and combos keep their previous state,
            // although the loading flag is already cleared.
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (DeCompressor.Execute(e.Result, out ListContainer_list))
                {
                    List<ContractParameterSC> grdContaramlist = new List<ContractParameterSC>();
                    // Rows are seeded only when the grid shows none, so rows loaded by getRecord
                    // before an update are kept. Example: three entries in ListContainer_list[2]
                    // give three rows, each with its Exchcode, flags "N", Cbrokincrementdecrement
                    // "D", Cspanintereston "Initial+MVM" and NPlanBased false.
                    if (grdContaram.VisibleRowCount == 0)
                    {
                        List<ExchMasterDetailSC> retexchlist = DeCompressor.Execute<List<ExchMasterDetailSC>>(ListContainer_list[2].ListItem);
                        foreach (ExchMasterDetailSC item1 in retexchlist)
                        {
                            grdContaramlist.Add(new ContractParameterSC
                            {
                                Exchcode = item1.Exchcode,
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
                                NINTRAZEROBROKSTR = "N",
                                NORDMINPERSTR = "N"
                            });
                        }
                        grdContaram.ItemsSource = grdContaramlist;
                    }
                    // Columns 1 to 21, except 16 and 17, get a combo editor: column 8 lists
                    // BrokID, column 20 lists FlagAll and the other seventeen list Flag. Each of
                    // them is then locked, and grdContaram_CurrentColumnChanged reopens columns 2
                    // to 6 row by row.
                    for (int i = 1; i < 22; i++)
                    {
                        if (i != 16 && i != 17)
                        {
                            if (i == 8)
                            {
                                locmbflag = new ComboBoxEditSettings
                                {
                                    DisplayMember = "DisplayMember",
                                    ValueMember = "CValueMember",
                                    ItemsSource = _static.BrokID,
                                    ImmediatePopup = true,
                                    AutoComplete = true
                                };
                                grdContaram.Columns[i].EditSettings = locmbflag;
                                grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            }
                            else if (i == 20)
                            {
                                locmbflag = new ComboBoxEditSettings
                                {
                                    DisplayMember = "DisplayMember",
                                    ValueMember = "CValueMember",
                                    ItemsSource = _static.FlagAll,
                                    ImmediatePopup = true,
                                    AutoComplete = true
                                };
                                grdContaram.Columns[i].EditSettings = locmbflag;
                                grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            }
                            else
                            {
                                locmbflag = new ComboBoxEditSettings
                                {
                                    DisplayMember = "DisplayMember",
                                    ValueMember = "CValueMember",
                                    ItemsSource = _static.Flag,
                                    ImmediatePopup = true,
                                    AutoComplete = true
                                };
                                grdContaram.Columns[i].EditSettings = locmbflag;
                                grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            }
                        }
                    }

                    // Built here but attached to column 16 further down. Its ValueMember is
                    // DisplayMember, so the cell stores the shown text rather than a separate
                    // code.
                    locmbflag = new ComboBoxEditSettings
                    {
                        ItemsSource = _static.SpanInterestOn,
                        DisplayMember = "DisplayMember",
                        ValueMember = "DisplayMember",
                        ImmediatePopup = true,
                        AutoComplete = true
                    };

                    cbcStpProvider.ItemsSource = _static.StpProvider;
                    cbcStpProvider.DisplayMember = "DisplayMember";
                    cbcStpProvider.ValueMember = "CValueMember";
                    cbcStpProvider.ImmediatePopup = true;
                    cbcStpProvider.AutoComplete = true;

                    // Domicile choices come from ListContainer_list[25], with Ccountry serving as
                    // both the shown and the stored value.
                    cbcDomicile.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(ListContainer_list[25].ListItem);
                    cbcDomicile.ValueMember = "Ccountry";
                    cbcDomicile.DisplayMember = "Ccountry";
                    cbcDomicile.ImmediatePopup = true;
                    cbcDomicile.AutoComplete = true;

                    grdContaram.Columns[16].EditSettings = locmbflag;
                    grdContaram.Columns[16].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    // After this setup, column 0 is the one grid column explicitly left editable.
                    grdContaram.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
        }
        void _MasterProxy_getInstitutionParameterDetailsCompleted(object sender, getInstitutionParameterDetailsCompletedEventArgs e)
        {
            List<ListContainer> ListContainer_list = null;

            // Both contexts are cleared first, so if the call failed or the result cannot be
            // unpacked, the grid and form stay empty.
            ContractParameterContext = null;
            InstitutionParameterContext = null;
            this.IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (DeCompressor.Execute(e.Result, out ListContainer_list))
                {
                    ContractParameterContext = DeCompressor.Execute<List<ContractParameterSC>>(ListContainer_list[0].ListItem);

                    List<InstitutionalParameterSC> InstitutionalParameterList = DeCompressor.Execute<List<InstitutionalParameterSC>>(ListContainer_list[1].ListItem);
                    // Expects the second container to hold at least one institutional record and
                    // shows only the first; an empty list throws here.
                    InstitutionParameterContext = InstitutionalParameterList[0];

                    // Only the "Updated" state unlocks the form and grid, and any other state
                    // leaves them read-only.
                    if (UserAction.CrudState == "Updated")
                    {
                        InstitutionParameterContext.IsReadOnly = false;

                        // Columns 1 to 15 get Flag lookups, or BrokID for column 8, and all are
                        // locked. Unlike the lookup handler, this loop leaves columns 17 to 21
                        // alone and sets neither ImmediatePopup nor AutoComplete.
                        for (int icnt = 1; icnt <= 15; icnt++)
                        {
                            if (icnt == 8)
                            {
                                locmbflag = new ComboBoxEditSettings();
                                locmbflag.DisplayMember = "DisplayMember";
                                locmbflag.ValueMember = "CValueMember";
                                locmbflag.ItemsSource = _static.BrokID;
                                grdContaram.Columns[icnt].EditSettings = locmbflag;
                                grdContaram.Columns[icnt].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            }
                            else
                            {
                                locmbflag = new ComboBoxEditSettings
                                {
                                    DisplayMember = "DisplayMember",
                                    ValueMember = "CValueMember",
                                    ItemsSource = _static.Flag
                                };
                                grdContaram.Columns[icnt].EditSettings = locmbflag;

                                grdContaram.Columns[icnt].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                            }
                        }

                        // Gives column 16 the same SpanInterestOn editor as the lookup handler, so
                        // the cell again stores the shown text.
                        locmbflag = new ComboBoxEditSettings();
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
                }
            }
        }
        /// <summary>
        /// Default makes a column follow the view's AllowEditing, which is set false right after,
        /// so every column the loop reaches becomes read-only. The loop stops before the last
        /// column, which keeps whatever setting it had.
        /// </summary>
        public void IsReadOnly()
        {
            for (int i = 0; i < grdContaram.Columns.Count - 1; i++)
            {
                grdContaram.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.Default;
           } 
            grvwContaram.AllowEditing = false;

            if (InstitutionParameterContext != null)
                InstitutionParameterContext.IsReadOnly = true;
        }
        public string GetTitle()
        {
            return "Institutional Details";
        }
        /// <summary>
        /// Returns txtline1, which Dispose sets to null, so after Dispose this returns null.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return txtline1; }
        }

        /// <summary>
        /// Aborts the proxy and removes both of its handlers first, so a reply still in flight no
        /// longer reaches this control. It then strips bindings, masks, tooltips and item sources
        /// before nulling each field. Afterwards grdContaram, LayoutRoot and the text fields are
        /// null, so any other method called on this instance would throw, and Dispose must be the
        /// final call.
        /// </summary>
        public void Dispose()
        {


            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getInstitutionParameterDetailsCompleted -= _MasterProxy_getInstitutionParameterDetailsCompleted;
                _MasterProxy.getMasterDetailsCompleted -= _MasterProxy_getMasterDetailsCompleted;
                _MasterProxy = null;
            }
            // Clearing the items, summaries and columns drops the grid's references to the rows
            // and editors before the field itself is released.
            if (grdContaram != null)
            {
                grdContaram.DataContext = null;
                grdContaram.ItemsSource = null;
                grdContaram.TotalSummary.Clear();
                grdContaram.Columns.Clear();
                grdContaram = null;
                grvwContaram = null;
            }
            txtline1.Mask = txtline2.Mask = txtline3.Mask = txtline4.Mask = txtline5.Mask = null;
            cbcStpProvider.ToolTip = cbcDomicile.ToolTip = txtline1.ToolTip = txtline2.ToolTip = txtline3.ToolTip = txtline4.ToolTip = txtline5.ToolTip = null;
            txtline1.Text = txtline2.Text = txtline3.Text = txtline4.Text = txtline5.Text = null;
            this.txtline1 = this.txtline2 = this.txtline3 = this.txtline4 = this.txtline5 = null;

            cbcStpProvider.DataContext = null;
            cbcStpProvider.DisplayMember = null;
            cbcStpProvider.ValueMember = null;
            cbcStpProvider.ItemsSource = null;

            cbcStpProvider = null;

            cbcDomicile.DataContext = null;
            cbcDomicile.DisplayMember = null;
            cbcDomicile.ValueMember = null;
            cbcDomicile.ItemsSource = null;

            cbcDomicile = null;

            this.layGrp1 = this.layGrp2 = this.layGrp3 = this.layGrp4 = this.layGrp5 = null;
            this.layGrp6 = this.layGrp7 = this.layGrp8 = this.layGrp9 = this.layGrp10 = null;
            this.layGrp11 = this.layGrp12 = this.layGrp13 = this.layGrp14 = this.layGrp15 = null;
            this.layGrp16 = this.layGrp17 = this.layGrp18 = this.layGrp19 = this.layGrp20 = null;

            loinstparam = null;
            locmbflag = null;
            _static = null;
            // With _contentLoaded cleared, a later InitializeComponent call would load the XAML
            // again instead of returning early.
            this._contentLoaded = false;
            this._CurrActionControl = null;
            this._CurrActionControl1 = null;
            this._CurrCRUDControl = null;
            this.LayoutRoot.DataContext = null;
            this.LayoutRoot = null;
        }


        public void IntializeCRUD()
        {
        }
    }
}
