using System;
using System.Linq;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using Model;
using System.Windows.Media;
using System.Reflection;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.ClientMaster.Helper;

namespace FenraTo.ClientMasterInst
{
    public partial class GroupingDetails : BaseControl, IBaseControl
    {
       
        /// <summary>
        /// Owns the Fieldcollection that DynamicClass builds. BindingProperty reflects over this
        /// object's type, so only names of public UserDefine properties get a binding.
        /// </summary>
        UserDefine userDefine = new UserDefine();
        App app = (App)App.Current;
       
        #region Declaration
        /// <summary>
        /// Reference number CreateRow computed for its latest row: the row count of the grid's
        /// current ItemsSource plus one. It is kept between calls but recomputed each time.
        /// </summary>
        private int index;
        /// <summary>
        /// Holds the most recently created service client. Every request method replaces it with a
        /// new one, so Dispose can abort and unhook only the last client created.
        /// </summary>
        MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Typed view of the referrer grid's ItemsSource. The getter casts, so anything put into
        /// ItemsSource must be a List&lt;getReferenceMasterSC&gt; or null, which holds for every
        /// assignment in this class.
        /// </summary>
        public List<getReferenceMasterSC> GroupDetailContext
        {
            get { return (List<getReferenceMasterSC>)grdRefMaster.ItemsSource; }
            set { grdRefMaster.ItemsSource = value; }
        }
        /// <summary>
        /// Typed view of LayoutRoot.DataContext, the group record that the lookups and name boxes
        /// bind to. The getter returns null while the context is null, and the cast fails if a
        /// different type is set there.
        /// </summary>
        public getGroupMasterSC GroupDetailDataContext
        {
            get { return (getGroupMasterSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// Master lists unpacked by _MasterProxy_getGroupMasterDetailCompleted. The popup, edit and
        /// selection handlers search them to turn a chosen code or name into the text shown beside
        /// each lookup. Each starts as an empty list, so a search made before the details arrive
        /// finds nothing. The null checks after each unpack, and those in the EditValueChanged
        /// handlers, allow for a section coming back null.
        /// </summary>
        public List<ClientFamilyMasterSC> _getSortFamily = new List<ClientFamilyMasterSC>();
        public List<getSubFamilySC> _getSortSubFamily = new List<getSubFamilySC>();
        List<getDealerMasterSC> _getSortDealer = new List<getDealerMasterSC>();
        List<getTeamLeaderSC> _getSortTeamleader = new List<getTeamLeaderSC>();
        List<getIntroducerMasterSC> _getSortIntroducer = new List<getIntroducerMasterSC>();
        List<getRelationshipGroupSC> _getSortRelation = new List<getRelationshipGroupSC>();
        List<getInvestorGroupSC> _getSortInvestor = new List<getInvestorGroupSC>();
        List<getCurDealerMasterSC> _getSortCurDealer = new List<getCurDealerMasterSC>();
        /// <summary>
        /// Backing list that CreateRow appends new referrer rows to before setting it as the grid's
        /// ItemsSource. After a record load it is the very list shown in the grid, so appended rows
        /// follow the loaded ones.
        /// </summary>
        List<getReferenceMasterSC> ilist1 = new List<getReferenceMasterSC>();
        List<getReferenceMasterSC> loclientdp = null;
        /// <summary>
        /// Helper that PopupOpenedEvent forwards to; Dispose sets it to null.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        #endregion Declaration

        #region Starting Point
        /// <summary>
        /// Gives the control itself a MyClass DataContext, then gives LayoutRoot its own empty
        /// group record, so the layout's bindings resolve against a record rather than MyClass. The
        /// grid gets an empty list before the label request starts. The real record and its
        /// referrers arrive later through getRecord, and the lookup lists arrive through AddClick.
        /// </summary>
        public GroupingDetails()
        {
            InitializeComponent();
            this.DataContext = new MyClass();
            LayoutRoot.DataContext = null;
            GroupDetailContext = new List<getReferenceMasterSC>();
            GroupDetailDataContext = new getGroupMasterSC();
            AddLabelIdentifier();
        }
        #endregion


        #region User Define Property AreaProcess 16th November 2016

        /// <summary>
        /// Starts the label request; the completed handler builds the user-defined panel from the
        /// reply. The constructor calls it. DynamicClass appends a new panel rather than replacing
        /// one, so each extra call would show the fields again.
        /// </summary>
        public void AddLabelIdentifier()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // The null argument is the user-state object of the async call; the handler does not
            // read it.
            _MasterProxy.getLabelidentifierAsync(null);
            _MasterProxy.getLabelidentifierCompleted += new EventHandler<MasterProxy.getLabelidentifierCompletedEventArgs>(_MasterProxy_getLabelidentifierCompleted);
        }

        /// <summary>
        /// Requests the lookup lists for a branch, with an empty string as the second argument. The
        /// completed handler fills the eight lookups and the referrer-code editor and, when
        /// CrudState is Inserted, starts a blank referrer grid.
        /// </summary>
        private void FillDetails(string cBranchcode)
        {
            this._MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getGroupMasterDetailAsync(cBranchcode, "", null);
            _MasterProxy.getGroupMasterDetailCompleted += new EventHandler<MasterProxy.getGroupMasterDetailCompletedEventArgs>(_MasterProxy_getGroupMasterDetailCompleted);
        }

        /// <summary>
        /// Prepares the screen for a new record when UserAction starts with I, and for editing the
        /// loaded record when it starts with U. Only the first character is compared, so a longer
        /// action word behaves the same, any other first character does nothing, and the string
        /// must be at least one character long for Substring(0, 1) to succeed. Both branches reload
        /// the lookup lists. CreateRow decides on UserAction.CrudState, not on this argument.
        /// </summary>
        public void AddClick(string UserAction, string cBranchcode)
        {
            if (UserAction.Substring(0, 1) == "I")
            {
                FillDetails(cBranchcode);

                // When the tab is not active, empty contexts are put back if missing, so the
                // IsReadOnly write below has a record to change.
                if (!_TabContainer.TabActive)
                {
                    if (this.DataContext == null)
                        this.DataContext = new MyClass();
                    if (this.LayoutRoot.DataContext == null)
                        this.LayoutRoot.DataContext = null;
                    if (this.GroupDetailDataContext == null)
                        this.GroupDetailDataContext = new getGroupMasterSC();
                }
                // Opens the record and the user-defined text editors for input. The FillDetails
                // reply arrives later and does its own grid setup.
                this.GroupDetailDataContext.IsReadOnly = false;
                this.UserDefineReadOnly(false);
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                FillDetails(cBranchcode);
                // A record with no referrers would leave no row to type into. The grid gets a
                // fresh list, ilist1 is emptied, and CreateRow adds row 1 when CrudState permits.
                // The count is 0, so 0 + 1 gives reference number 1.
                if (this.grdRefMaster.ItemsSource == null || this.grdRefMaster.VisibleRowCount == 0)
                {
                    GroupDetailContext = new List<getReferenceMasterSC>();
                    ilist1 = new List<getReferenceMasterSC>();
                    CreateRow();
                }

                // Unlocks the second column, the one that receives the reference-code lookup
                // editor, which IsReadOnly locks again.
                this.grdRefMaster.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                this.GroupDetailDataContext.IsReadOnly = false;
                this.UserDefineReadOnly(false);
            }
        }


        /// <summary>
        /// Runs when the label reply arrives. It clears the loading flag, and goes on only when
        /// DeCompressor.ErrorHandle accepts the call's error and the reply unpacks into a label
        /// list. It then takes a slice of the labels, builds the panel, and sets its editors
        /// read-only until an insert or edit unlocks them. For example, a reply of exactly 30
        /// labels yields entries 20 to 29, which become Userdefine21 to Userdefine30. A reply of
        /// exactly 20 satisfies the count test but the loop adds nothing.
        /// </summary>
        void _MasterProxy_getLabelidentifierCompleted(object sender, MasterProxy.getLabelidentifierCompletedEventArgs e)
        {
            List<GetLabelidentifierSC> _getlablename = null;
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute<List<GetLabelidentifierSC>>(e.Result, out _getlablename))
                {
                    GetLabelidentifierSC userdefine = new GetLabelidentifierSC();
                    IList<GetLabelidentifierSC> _LabelName = new List<GetLabelidentifierSC>();
                    int i = 20;
                    int FordisplayCount = 30;
                    // 20 to 29 takeOnly
                    if (_getlablename.Count >= i && _getlablename.Count <= FordisplayCount)
                    {
                        // The window is the twenty-first to thirtieth entries of the server list,
                        // as far as the list goes.
                        // It is applied only when the server returns between 20 and 30 labels. Any
                        // other count leaves _LabelName empty, so the User Defined box gets no
                        // fields at all.
                        for (int j = i; j < FordisplayCount && j < _getlablename.Count; j++)
                        {
                            // Copies only the identifier text and the label number into a new
                            // object rather than keeping the server's entry.
                            _LabelName.Add(new GetLabelidentifierSC { Labelidentifier = _getlablename[j].Labelidentifier, Nlabelnumber = _getlablename[j].Nlabelnumber });

                        }
                    }
                    // The editors are built before they are marked read-only. UserDefineReadOnly
                    // reaches only editors already present in the visual tree.
                    DynamicClass(_LabelName);
                    UserDefineReadOnly(true);
                }
        }


        /// <summary>
        /// Handles the lookup-list reply, a list of containers read by position: 0 families, 1
        /// sub-families, 2 dealers, 3 team leaders, 4 introducers, 5 relationships, 7 reference
        /// codes, 8 investors, 9 currency dealers. Each ListItem is unpacked to its own type, so
        /// the server must keep this order and send at least ten containers. Each lookup shows its
        /// list sorted by name but displays and stores the code.
        /// </summary>
        void _MasterProxy_getGroupMasterDetailCompleted(object sender, MasterProxy.getGroupMasterDetailCompletedEventArgs e)
        {
            List<Model.ListContainer> _list = null;
            // The loading flag is cleared before the error check, so a failed reply also ends the
            // loading state.
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _list))
                {
                    // For Family
                    _getSortFamily = DeCompressor.Execute<List<ClientFamilyMasterSC>>(_list[0].ListItem);
                    // A section that unpacks to null leaves the lookup's previous items in place.
                    // The display and value members are set either way.
                    if (_getSortFamily != null)
                        leFamily.ItemsSource = _getSortFamily.OrderBy(i => i.Familyname);
                    leFamily.DisplayMember = "Familycode";
                    leFamily.ValueMember = "Familycode";

                    // For SubFamily
                    _getSortSubFamily = DeCompressor.Execute<List<getSubFamilySC>>(_list[1].ListItem);
                    if (_getSortSubFamily != null)
                        leSubFamily.ItemsSource = _getSortSubFamily.OrderBy(i => i.CSubFamilyname);
                    leSubFamily.DisplayMember = "CSubFamilycode";
                    leSubFamily.ValueMember = "CSubFamilycode";

                    // For Dealer
                    _getSortDealer = DeCompressor.Execute<List<getDealerMasterSC>>(_list[2].ListItem);
                    if (_getSortDealer != null)
                        leDealer.ItemsSource = _getSortDealer.OrderBy(i => i.CDealername);
                    leDealer.DisplayMember = "CDealercode";
                    leDealer.ValueMember = "CDealercode";

                    // For Team Leader
                    _getSortTeamleader = DeCompressor.Execute<List<getTeamLeaderSC>>(_list[3].ListItem);
                    if (_getSortTeamleader != null)
                        leTeamleader.ItemsSource = _getSortTeamleader.OrderBy(i => i.CTeamleadername);
                    leTeamleader.DisplayMember = "CTeamleadercode";
                    leTeamleader.ValueMember = "CTeamleadercode";

                    // For Introducer
                    _getSortIntroducer = DeCompressor.Execute<List<getIntroducerMasterSC>>(_list[4].ListItem);
                    if (_getSortIntroducer != null)
                        leIntroducer.ItemsSource = _getSortIntroducer.OrderBy(i => i.CIntroducername);
                    leIntroducer.DisplayMember = "CIntroducercode";
                    leIntroducer.ValueMember = "CIntroducercode";

                    // For relationship
                    _getSortRelation = DeCompressor.Execute<List<getRelationshipGroupSC>>(_list[5].ListItem);
                    if (_getSortRelation != null)
                        leRelationship.ItemsSource = _getSortRelation.OrderBy(i => i.CRelationshipname);
                    leRelationship.DisplayMember = "CRelationshipcode";
                    leRelationship.ValueMember = "CRelationshipcode";

                    // For investor
                    _getSortInvestor = DeCompressor.Execute<List<getInvestorGroupSC>>(_list[8].ListItem);
                    if (_getSortInvestor != null)
                        leInvestorCode.ItemsSource = _getSortInvestor.OrderBy(i => i.CInvestorname);
                    leInvestorCode.DisplayMember = "CInvestorcode";
                    leInvestorCode.ValueMember = "CInvestorcode";

                    // For Currency Dealer
                    _getSortCurDealer = DeCompressor.Execute<List<getCurDealerMasterSC>>(_list[9].ListItem);
                    if (_getSortCurDealer != null)
                        leCurrDealer.ItemsSource = _getSortCurDealer.OrderBy(i => i.CurDealername);
                    leCurrDealer.DisplayMember = "CurDealercode";
                    leCurrDealer.ValueMember = "CurDealercode";

                    // For a new record the referrer grid restarts from an empty list. ItemsSource
                    // is cleared first because CreateRow counts the rows of the current
                    // ItemsSource, so the first row is numbered 1.
                    if (UserAction.CrudState == "Inserted")
                    {
                        ilist1 = new List<getReferenceMasterSC>();
                        grdRefMaster.ItemsSource = null;
                        CreateRow();
                    }

                    // The second grid column gets a lookup over the reference codes from container
                    // 7, with autocomplete and a popup that opens at once as the user types. The
                    // code is both shown and stored. grVWRefMaster_CellValueChanging later reads
                    // this same ItemsSource back to find the name for a chosen code.
                    LookUpEditSettings settingsClientCodeUD = new LookUpEditSettings();
                    settingsClientCodeUD.AutoComplete = true;
                    settingsClientCodeUD.ImmediatePopup = true;
                    settingsClientCodeUD.PopupWidth = 300;
                    settingsClientCodeUD.ItemsSource = DeCompressor.Execute<List<getReferenceCodeSC>>(_list[7].ListItem);
                    settingsClientCodeUD.ValueMember = "ReferredCode";
                    settingsClientCodeUD.DisplayMember = "ReferredCode";
                    grdRefMaster.Columns[1].EditSettings = settingsClientCodeUD;
                    // The editor-closed and current-row handlers are attached here, after the code
                    // lookup is in place, rather than in the constructor.
                    grVWRefMaster.HiddenEditor += new DevExpress.Xpf.Grid.EditorEventHandler(grVWRefMaster_HiddenEditor);
                    grdRefMaster.CurrentItemChanged += new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(grdRefMaster_CurrentItemChanged);
                }
        }

        /// <summary>
        /// Keeps focus on the first incomplete referrer. It scans rows in order and, at the first
        /// whose ReferredCode is null or blank, makes that cell current, focuses the row, cancels
        /// its pending edit and stops. The loop index is passed as the row handle. For example,
        /// codes A, blank, B send focus to the second row; with no visible rows nothing happens.
        /// </summary>
        void grdRefMaster_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            // The condition !(i > count - 1) is the same as i < count, so with zero rows the body
            // never runs.
            for (int i = 0; !(i > grdRefMaster.VisibleRowCount - 1); i++)
            {
                object _focusValue = grdRefMaster.GetCellValue(i, "ReferredCode");
                if (_focusValue == null || string.IsNullOrWhiteSpace(_focusValue.ToString()))
                {
                    grdRefMaster.CurrentColumn = grdRefMaster.Columns["ReferredCode"];
                    grVWRefMaster.FocusedRowHandle = i;
                    grVWRefMaster.CancelRowEdit();
                    break;
                }
            }
        }

        #endregion User Define Property AreaProcess

        #region FillRecords
        /// <summary>
        /// Loads one record by record number and client code. The loading flag is raised only when
        /// the tab is not active, and the reply handler clears it.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!_TabContainer.TabActive)
                base.IsLoading = true;
            this._MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getGroupingDetailsAsync(RecordNo, Clientcode, null);
            _MasterProxy.getGroupingDetailsCompleted += new EventHandler<MasterProxy.getGroupingDetailsCompletedEventArgs>(_MasterProxy_getGroupingDetailsCompleted);
        }
        /// <summary>
        /// Handles the record reply. Container 0 holds the record list, whose first entry becomes
        /// both the layout record and the DataContext of the user-defined group; the reply must
        /// hold at least one record for the [0] index. The handler then rebuilds the referrer grid
        /// from the record's twenty code and name slots and sets editability from CrudState.
        /// </summary>
        void _MasterProxy_getGroupingDetailsCompleted(object sender, MasterProxy.getGroupingDetailsCompletedEventArgs e)
        {
            List<ListContainer> _list = null;
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _list))
                {
                    List<getGroupMasterSC> _GroupDetailMaster = DeCompressor.Execute<List<getGroupMasterSC>>(_list[0].ListItem);
                    GroupDetailDataContext = _GroupDetailMaster[0];
                    // The bindings made in BindingProperty carry no Source, so they resolve
                    // against this inherited DataContext and read the record's Userdefine
                    // properties. BindingProperty only checks that the name exists on UserDefine.
                    grpUserDefined.DataContext = _GroupDetailMaster[0];

                    #region User Define Property AreaMapping

                    IList<getReferenceMasterSC> ilist_Referrers = new List<getReferenceMasterSC>();
                    // The twenty slots go into two parallel arrays, so slot i has its code at
                    // index i in one array and its name at index i in the other.
                    string[] VL_Refernce_RefCode = { _GroupDetailMaster[0].Referredcode1, _GroupDetailMaster[0].Referredcode2, _GroupDetailMaster[0].Referredcode3, _GroupDetailMaster[0].Referredcode4, _GroupDetailMaster[0].Referredcode5, _GroupDetailMaster[0].Referredcode6, _GroupDetailMaster[0].Referredcode7, _GroupDetailMaster[0].Referredcode8, _GroupDetailMaster[0].Referredcode9, _GroupDetailMaster[0].Referredcode10, _GroupDetailMaster[0].Referredcode11, _GroupDetailMaster[0].Referredcode12, _GroupDetailMaster[0].Referredcode13, _GroupDetailMaster[0].Referredcode14, _GroupDetailMaster[0].Referredcode15, _GroupDetailMaster[0].Referredcode16, _GroupDetailMaster[0].Referredcode17, _GroupDetailMaster[0].Referredcode18, _GroupDetailMaster[0].Referredcode19, _GroupDetailMaster[0].Referredcode20 };
                    string[] VL_Refernce_RefName = { _GroupDetailMaster[0].Referredname1, _GroupDetailMaster[0].Referredname2, _GroupDetailMaster[0].Referredname3, _GroupDetailMaster[0].Referredname4, _GroupDetailMaster[0].Referredname5, _GroupDetailMaster[0].Referredname6, _GroupDetailMaster[0].Referredname7, _GroupDetailMaster[0].Referredname8, _GroupDetailMaster[0].Referredname9, _GroupDetailMaster[0].Referredname10, _GroupDetailMaster[0].Referredname11, _GroupDetailMaster[0].Referredname12, _GroupDetailMaster[0].Referredname13, _GroupDetailMaster[0].Referredname14, _GroupDetailMaster[0].Referredname15, _GroupDetailMaster[0].Referredname16, _GroupDetailMaster[0].Referredname17, _GroupDetailMaster[0].Referredname18, _GroupDetailMaster[0].Referredname19, _GroupDetailMaster[0].Referredname20 };
                    // A slot becomes a row only when both its code and its name are non-blank.
                    // ReferenceCode records the slot number, i + 1, so gaps are kept. For example,
                    // slots 1 and 3 filled and slot 2 blank give rows with ReferenceCode 1 and 3.
                    for (int i = 0; i <= 19; i++)
                    {
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(VL_Refernce_RefCode.GetValue(i))) && !string.IsNullOrWhiteSpace(Convert.ToString(VL_Refernce_RefName.GetValue(i))))
                        {
                            ilist_Referrers.Add(new getReferenceMasterSC { ReferenceCode = Convert.ToString(i + 1), ReferredCode = VL_Refernce_RefCode.GetValue(i).ToString(), ReferredName = VL_Refernce_RefName.GetValue(i).ToString() });
                        }
                    }

                    IOrderedEnumerable<getReferenceMasterSC> ilist = ilist_Referrers.OrderBy(i => i.ReferredName);
                    // The grid and ilist1 are set to the same list object, so rows CreateRow
                    // appends later land in the shown list. The cast holds because the list was
                    // created as a List.
                    grdRefMaster.ItemsSource = ilist_Referrers;
                    ilist1 = (List<getReferenceMasterSC>)ilist_Referrers;

                    // In update mode the record and user-defined editors are opened, and an empty
                    // grid gets a first blank row so there is somewhere to type.
                    if (UserAction.CrudState == "Updated")
                    {
                        this.GroupDetailDataContext.IsReadOnly = false;
                        this.UserDefineReadOnly(false);

                        if (this.grdRefMaster.ItemsSource == null || this.grdRefMaster.VisibleRowCount == 0)
                        {
                            ilist1 = new List<getReferenceMasterSC>();
                            CreateRow();
                        }
                    }
                    else
                    {
                        // Any state other than Updated, Inserted included, locks the record and
                        // the user-defined editors here.
                        this.GroupDetailDataContext.IsReadOnly = true;
                        this.UserDefineReadOnly(true);
                    }
                    #endregion User Define Property AreaMapping
                }
        }

        /// <summary>
        /// Appends one blank referrer row when CrudState is Inserted or Updated. The new
        /// ReferenceCode is the row count of the current ItemsSource plus one, capped at 20 to
        /// match the record's twenty slots. With 3 rows the new row is numbered 4; with 20 rows
        /// nothing is added. The row goes into ilist1, which then becomes ItemsSource, and the
        /// editor opens on its code cell.
        /// </summary>
        private void CreateRow()
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (ilist1 == null)
                        ilist1 = new List<Model.getReferenceMasterSC>();
                    // The cast relies on every ItemsSource assignment in this class being a
                    // List<getReferenceMasterSC> or null. A null source counts as zero rows.
                    List<getReferenceMasterSC> _loc_deferences = (List<getReferenceMasterSC>)grdRefMaster.ItemsSource;
                    if (_loc_deferences == null || _loc_deferences.Count == 0)
                        index = 0;
                    else
                        index = _loc_deferences.Count;
                    index++;
                    // Returning here leaves ilist1 and the grid untouched once the count would
                    // pass twenty.
                    if (index > 20) return;
                    ilist1.Add(new Model.getReferenceMasterSC { ReferenceCode = index.ToString(), ReferredCode = string.Empty, ReferredName = string.Empty });
                    // List<T> sends no change notifications, so after the row is added the view
                    // moves to the last row and the grid is told to refresh its data.
                    grdRefMaster.ItemsSource = ilist1;
                    grVWRefMaster.MoveLastRow();
                    grdRefMaster.RefreshData();
                    // Unlocks the code column and makes ReferredCode current. Any open editor is
                    // closed before ShowEditor, so the editor opens on the new row's code cell.
                    grdRefMaster.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdRefMaster.CurrentColumn = grdRefMaster.Columns["ReferredCode"];
                    grVWRefMaster.CloseEditor();
                    this.grdRefMaster.View.ShowEditor();

                }
            }
        }

        /// <summary>
        /// Add-row command from the bar. It adds a row only while inserting or updating.
        /// </summary>
        private void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if(UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                CreateRow();
                }
            }
        }

        /// <summary>
        /// Delete-row command. In insert or update mode it asks for confirmation and, on Yes,
        /// deletes the focused row through the view. Other states and a No answer leave the grid as
        /// it is. The remaining rows keep their ReferenceCode values.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if(UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Yes)
                {
                    getReferenceMasterSC selecteditem = (getReferenceMasterSC)grdRefMaster.SelectedItem;
                    // After DeleteRow the focused handle refers to whichever row now has focus.
                    // That row and then the whole grid are refreshed because the List source
                    // raises no change events.
                    grVWRefMaster.DeleteRow(grVWRefMaster.FocusedRowHandle);
                    grdRefMaster.RefreshRow(grVWRefMaster.FocusedRowHandle);
                    this.grdRefMaster.RefreshData();
                }
                }
            }
        }

        /// <summary>
        /// Runs when a grid editor closes and reopens the ReferredCode editor if the focused row
        /// still lacks a code, so moving off a new row does not leave it without one. Nothing
        /// happens when the focused ReferredCode value is null.
        /// </summary>
        void grVWRefMaster_HiddenEditor(object sender, DevExpress.Xpf.Grid.EditorEventArgs e)
        {
            object _FocusValue = grdRefMaster.GetFocusedRowCellValue("ReferredCode");
            if (_FocusValue != null)
            {
                    // && binds tighter than ||, so the test is: the editor closed on ReferredCode
                    // with a null value, or the focused code is blank. A row from CreateRow starts
                    // with an empty code and so meets the second part.
                    if (e.Column.FieldName == "ReferredCode" && e.Value == null || string.IsNullOrWhiteSpace(_FocusValue.ToString()))
                    {
                        grdRefMaster.CurrentColumn = grdRefMaster.Columns["ReferredCode"];
                        grVWRefMaster.ShowEditor();
                    }
            }
        }

        #region User Define Property AreaProcess 16th November 2016

        /// <summary>
        /// Turns the label list into a vertical panel and appends it to grpUserDefined. The panel
        /// holds one labelled editor per field, each bound by property name, followed by an empty
        /// bottom-aligned item. With no fields the panel holds only that filler item. Each call
        /// adds another panel, so calling it twice would show the fields twice.
        /// </summary>
        private void DynamicClass(IList<GetLabelidentifierSC> _LabelName)
        {
            userDefine.Fieldcollection = getDynamicCollection(_LabelName);
            LayoutGroup _panel = new LayoutGroup
            {
                Orientation = Orientation.Vertical,
                Margin = new Thickness(0, -5, 0, -5)
            };
            foreach (var field in userDefine.Fieldcollection)
            {
                LayoutItem _Layoutitem = new LayoutItem
                {
                    Label = field.DisplayName,
                };
                // The as cast gives null for anything that is not a Control. Both editor types
                // GenerateField creates are Controls.
                System.Windows.Controls.Control _Control = GenerateField(field) as System.Windows.Controls.Control;
                BindingProperty(field.PropertyName, _Control);
                _Layoutitem.Content = _Control;
                _panel.Children.Add(_Layoutitem);
            }
            _panel.Children.Add(new LayoutItem { VerticalAlignment = VerticalAlignment.Bottom });
            grpUserDefined.Children.Add(_panel);
        }

        /// <summary>
        /// Chooses the editor by DisplayType: a DateEdit for DateTime fields, a TextEdit otherwise.
        /// getDynamicCollection sets every field to String, so at present each field gets a
        /// TextEdit.
        /// </summary>
        private object GenerateField(MyStructure @field)
        {
            if (@field.DisplayType == DataType.DateTime)
                return new DevExpress.Xpf.Editors.DateEdit();
            else
                return new DevExpress.Xpf.Editors.TextEdit();
        }

        /// <summary>
        /// Binds the editor two-way to the named property, but only when that name is a public
        /// property of UserDefine; otherwise the editor is left unbound. The path is resolved at
        /// run time against the inherited DataContext, which is the record set by the record reply.
        /// Both editor kinds are bound through TextEditBase.TextProperty, which DateEdit also
        /// inherits.
        /// </summary>
        private void BindingProperty(string propertyName, System.Windows.Controls.Control control)
        {
            Type type = userDefine.GetType();
            var properties = type.GetProperties();
            // FirstOrDefault gives null for an unknown name, which skips the binding.
            var propertyInfo = properties.Where(p => p.Name == propertyName).FirstOrDefault();
            if (propertyInfo != null)
            {
                Binding _binding = new Binding(propertyInfo.Name);
                _binding.Mode = BindingMode.TwoWay;
                if (control.GetType() == typeof(DevExpress.Xpf.Editors.TextEdit))
                    control.SetBinding(DevExpress.Xpf.Editors.TextEditBase.TextProperty, _binding);
                else control.SetBinding(DevExpress.Xpf.Editors.TextEditBase.TextProperty, _binding);
            }
        }

        /// <summary>
        /// Maps the first ten labels, in order, to Userdefine21 through Userdefine30 as String
        /// fields, replacing the text 'Label Identifier -' in each label with 'User Defined'. For
        /// example, 'Label Identifier - 21' is shown as 'User Defined 21', and text without that
        /// phrase is used unchanged. An empty list gives no fields, and a non-empty one must hold
        /// at least ten labels for the indexes 0 to 9.
        /// </summary>
        private List<MyStructure> getDynamicCollection(IList<GetLabelidentifierSC> _LabelName)
        {
            List<MyStructure> _items = new List<MyStructure>();
            if (_LabelName != null && _LabelName.Count > 0)
            {
                _items.Add(new MyStructure { DisplayName = _LabelName != null ? _LabelName[0].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined 21", DisplayType = DataType.String, PropertyName = "Userdefine21" });
                _items.Add(new MyStructure { DisplayName = _LabelName != null ? _LabelName[1].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined 22", DisplayType = DataType.String, PropertyName = "Userdefine22" });
                _items.Add(new MyStructure { DisplayName = _LabelName != null ? _LabelName[2].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined 23", DisplayType = DataType.String, PropertyName = "Userdefine23" });
                _items.Add(new MyStructure { DisplayName = _LabelName != null ? _LabelName[3].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined 24", DisplayType = DataType.String, PropertyName = "Userdefine24" });
                _items.Add(new MyStructure { DisplayName = _LabelName != null ? _LabelName[4].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined 25", DisplayType = DataType.String, PropertyName = "Userdefine25" });
                _items.Add(new MyStructure { DisplayName = _LabelName != null ? _LabelName[5].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined 26", DisplayType = DataType.String, PropertyName = "Userdefine26" });
                _items.Add(new MyStructure { DisplayName = _LabelName != null ? _LabelName[6].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined 27", DisplayType = DataType.String, PropertyName = "Userdefine27" });
                _items.Add(new MyStructure { DisplayName = _LabelName != null ? _LabelName[7].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined 28", DisplayType = DataType.String, PropertyName = "Userdefine28" });
                _items.Add(new MyStructure { DisplayName = _LabelName != null ? _LabelName[8].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined 29", DisplayType = DataType.String, PropertyName = "Userdefine29" });
                _items.Add(new MyStructure { DisplayName = _LabelName != null ? _LabelName[9].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined 30", DisplayType = DataType.String, PropertyName = "Userdefine30" });
            }
            return _items;
        }

        /// <summary>
        /// Locks the reference-code column and the record for viewing. The user-defined editors are
        /// locked separately through UserDefineReadOnly.
        /// </summary>
        public void IsReadOnly()
        {
            grdRefMaster.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GroupDetailDataContext.IsReadOnly = true;
        }

        /// <summary>
        /// Sets IsReadOnly on every TextEdit found below grpUserDefined. Subclasses such as
        /// DateEdit are included, because GetChildren matches with is. The search walks the visual
        /// tree, so editors not yet rendered are not reached and keep their current setting.
        /// </summary>
        public void UserDefineReadOnly(bool ReadOnly)
        {
            foreach (DevExpress.Xpf.Editors.TextEdit _textEdit in GetChildren<DevExpress.Xpf.Editors.TextEdit>(grpUserDefined))
            {
                _textEdit.IsReadOnly = ReadOnly;
            }
        }

        /// <summary>
        /// Walks the visual tree lazily, depth first, yielding each descendant of type T before its
        /// own children. It also searches inside a match, so nested T elements are returned too.
        /// For a parent with children A (a T) and B, where A contains C (a T), the order is A, then
        /// C. As an iterator, it reads nothing until the caller enumerates.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            int _count = VisualTreeHelper.GetChildrenCount(d);

            for (int _index = 0; _index < _count; _index++)
            {
                var _item = VisualTreeHelper.GetChild(d, _index);

                if (_item is T)
                {
                    yield return (T)_item;
                }

                foreach (var _child in GetChildren<T>(_item))
                {
                    yield return _child;
                }

            }
        }

        #endregion User Define Property AreaProcess
        #endregion FillRecords


        #region BaseControl Implementaion
        public string GetTitle()
        {
            return "Grouping Details";
        }
        /// <summary>
        /// leFamily is the control that receives focus first.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return leFamily; }
        }
        /// <summary>
        /// Aborts the last service client and detaches its detail and record reply handlers, then
        /// removes the PopupClosed handlers from the eight lookups. Removing with a newly built
        /// delegate works because delegates compare equal when they share target and method.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getGroupMasterDetailCompleted -= new EventHandler<MasterProxy.getGroupMasterDetailCompletedEventArgs>(_MasterProxy_getGroupMasterDetailCompleted);
                _MasterProxy.getGroupingDetailsCompleted -= new EventHandler<MasterProxy.getGroupingDetailsCompletedEventArgs>(_MasterProxy_getGroupingDetailsCompleted);
                _MasterProxy = null;
            }

            #region User Define Property AreaProcess 16th November 2016
            leDealer.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leDealer_PopupClosed);
            leFamily.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leFamily_PopupClosed);
            leIntroducer.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leIntroducer_PopupClosed);
            leInvestorCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leInvestorCode_PopupClosed);
            leRelationship.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leRelationship_PopupClosed);
            leSubFamily.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSubFamily_PopupClosed);
            leTeamleader.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTeamleader_PopupClosed);
            leCurrDealer.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leCurrDealer_PopupClosed);
            #endregion User Define Property AreaProcess

            loclientdp = null;
            _static = null;

        }
        #endregion
       
        public void IntializeCRUD()
        {

         
        }
        #region SortingDetails
        /// <summary>
        /// Clears the family name first, so a null or blank selection leaves it empty. Otherwise it
        /// stores the chosen code on the record and shows the name of the first family with that
        /// code. The chosen code is expected to be present in _getSortFamily.
        /// </summary>
        private void leFamily_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            txtFamilyName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leFamily != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.Familycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? (e.EditValue.ToString()) : string.Empty;
                    var _getfamily = _getSortFamily.Where(j => j.Familycode == e.EditValue.ToString());
                    txtFamilyName.Text = _getfamily.FirstOrDefault().Familyname != null ? _getfamily.FirstOrDefault().Familyname : string.Empty;
                    GroupDetailDataContext.Familycode = GroupDetailDataContext.Familycode;
                }
            }
        }

        private void leSubFamily_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            txtSubFamilyName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leSubFamily != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    // These PopupClosed handlers store the selected value in the record's code
                    // property. The shown name comes from the first matching master row.
                    GroupDetailDataContext.CSubFamilycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? (e.EditValue.ToString()) : string.Empty;
                    var _getsubfamily = _getSortSubFamily.Where(j => j.CSubFamilycode == e.EditValue.ToString()).ToList();
                    // With no matching sub-family the name box stays cleared, although the code
                    // has already been stored.
                    if (_getsubfamily.Count > 0)
                    {
                        txtSubFamilyName.Text = _getsubfamily.FirstOrDefault().CSubFamilyname != null ? _getsubfamily.FirstOrDefault().CSubFamilyname : string.Empty;
                        GroupDetailDataContext.CSubFamilycode = GroupDetailDataContext.CSubFamilycode;
                    }
                }
            }
        }

        /// <summary>
        /// Dealer popup: clear the name, store the chosen code in CDealercode, then show the first
        /// dealer name for that code if one exists.
        /// </summary>
        private void leDealer_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            txtDealerName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leDealer != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CDealercode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? (e.EditValue.ToString()) : string.Empty;
                    var _getdealer = _getSortDealer.Where(j => j.CDealercode == e.EditValue.ToString()).ToList();
                    if (_getdealer.Count > 0)
                    {
                        txtDealerName.Text = _getdealer.FirstOrDefault().CDealername != null ? _getdealer.FirstOrDefault().CDealername : string.Empty;
                        GroupDetailDataContext.CDealercode = GroupDetailDataContext.CDealercode;
                    }
                }
            }
        }

        /// <summary>
        /// Team leader popup, following the same clear, store and look-up steps against
        /// _getSortTeamleader.
        /// </summary>
        private void leTeamleader_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            txtTeamleadername.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leTeamleader != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CTeamleadercode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? (e.EditValue.ToString()) : string.Empty;
                    var _getteamleader = _getSortTeamleader.Where(j => j.CTeamleadercode == e.EditValue.ToString()).ToList();
                    if (_getteamleader.Count > 0)
                    {
                        txtTeamleadername.Text = _getteamleader.FirstOrDefault().CTeamleadername != null ? _getteamleader.FirstOrDefault().CTeamleadername : string.Empty;
                        GroupDetailDataContext.CTeamleadercode = GroupDetailDataContext.CTeamleadercode;
                    }
                }
            }
        }

        /// <summary>
        /// Introducer popup, following the same steps against _getSortIntroducer and writing
        /// CIntroducercode.
        /// </summary>
        private void leIntroducer_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            txtIntroducerName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leIntroducer != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CIntroducercode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? (e.EditValue.ToString()) : string.Empty;
                    var _getintroducer = _getSortIntroducer.Where(j => j.CIntroducercode == e.EditValue.ToString()).ToList();
                    if (_getintroducer.Count > 0)
                    {
                        txtIntroducerName.Text = _getintroducer.FirstOrDefault().CIntroducername != null ? _getintroducer.FirstOrDefault().CIntroducername : string.Empty;
                        GroupDetailDataContext.CIntroducercode = GroupDetailDataContext.CIntroducercode;
                    }
                }
            }
        }

        /// <summary>
        /// Relationship popup; the name shown comes from the first _getSortRelation row with the
        /// chosen code.
        /// </summary>
        private void leRelationship_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            txtRelationship.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leRelationship != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CRelationshipcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? (e.EditValue.ToString()) : string.Empty;
                    var _getrelationship = _getSortRelation.Where(j => j.CRelationshipcode == e.EditValue.ToString()).ToList();
                    if (_getrelationship.Count > 0)
                    {
                        txtRelationship.Text = _getrelationship.FirstOrDefault().CRelationshipname != null ? _getrelationship.FirstOrDefault().CRelationshipname : string.Empty;
                        GroupDetailDataContext.CRelationshipcode = GroupDetailDataContext.CRelationshipcode;
                    }
                }
            }
        }

        /// <summary>
        /// Investor popup; the chosen code goes to CInvestorcode and its name is looked up in
        /// _getSortInvestor.
        /// </summary>
        private void leInvestorCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            txtInvestorName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leInvestorCode != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CInvestorcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? (e.EditValue.ToString()) : string.Empty;
                    var _getinvestor = _getSortInvestor.Where(j => j.CInvestorcode == e.EditValue.ToString()).ToList();
                    if (_getinvestor.Count > 0)
                    {
                        txtInvestorName.Text = _getinvestor.FirstOrDefault().CInvestorname != null ? _getinvestor.FirstOrDefault().CInvestorname : string.Empty;
                        GroupDetailDataContext.CInvestorcode = GroupDetailDataContext.CInvestorcode;
                    }
                }
            }
        }

        /// <summary>
        /// Currency dealer popup; the chosen code goes to CurDealercode and its name is shown in
        /// CCurtxtDealerName.
        /// </summary>
        private void leCurrDealer_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            CCurtxtDealerName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leCurrDealer != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CurDealercode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? (e.EditValue.ToString()) : string.Empty;
                    var _currdealer = _getSortCurDealer.Where(j => j.CurDealercode == e.EditValue.ToString()).ToList();
                    if (_currdealer.Count > 0)
                    {
                        CCurtxtDealerName.Text = _currdealer.FirstOrDefault().CurDealername != null ? _currdealer.FirstOrDefault().CurDealername : string.Empty;
                        GroupDetailDataContext.CurDealercode = GroupDetailDataContext.CurDealercode;
                    }
                }
            }
        }
        #endregion SortingDetails

        #region User Define Property AreaProcess 16th November 2016
        /// <summary>
        /// As a reference code is chosen, looks it up in the code list held by the second column's
        /// lookup settings and copies its name into the focused row's ReferredName. It then moves
        /// the current column to ReferredName, where pressing Enter adds the next row through
        /// grVWRefMaster_PreviewKeyPressed. A null value changes nothing, and the chosen code is
        /// expected to be in that list.
        /// </summary>
        private void grVWRefMaster_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            var ilist_Referrers = ((DevExpress.Xpf.Grid.LookUp.LookUpEditSettings)this.grdRefMaster.Columns[1].EditSettings).ItemsSource as List<getReferenceCodeSC>;
            if (e.Value != null)
            {
                var _vlrefers = ilist_Referrers.Where(j => j.ReferredCode == e.Value.ToString());
                var _refname = _vlrefers.FirstOrDefault().ReferredName.ToString();
                grdRefMaster.SetFocusedRowCellValue("ReferredName", _refname);
                grdRefMaster.CurrentColumn = grdRefMaster.Columns["ReferredName"];
            }
        }
        #endregion User Define Property AreaProcess
        /// <summary>
        /// Passes popup-opened events on to the StaticCollection helper.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        #region EditChanged

        /// <summary>
        /// Handles typed or chosen family codes while inserting or updating. Blank text changes
        /// nothing. Otherwise the text is stored as the record's Familycode, and the first family
        /// with that code supplies the shown name. The name box is cleared before the search, so an
        /// unknown code leaves it empty while the code is still stored.
        /// </summary>
        private void leFamily_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leFamily.Text))
                    {
                        txtFamilyName.Text = string.Empty;
                        if (leFamily != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.Familycode = !string.IsNullOrWhiteSpace(leFamily.Text) ? (leFamily.Text) : string.Empty;
                                if (leFamily != null && _getSortFamily != null)
                                {
                                    var _getfamily = _getSortFamily.Where(j => j.Familycode == leFamily.Text.ToString()).ToList();
                                    if (_getfamily.Count > 0)
                                    {
                                        txtFamilyName.Text = _getfamily.FirstOrDefault().Familyname != null ? _getfamily.FirstOrDefault().Familyname : string.Empty;
                                        GroupDetailDataContext.Familycode = GroupDetailDataContext.Familycode;
                                    }
                                }
                            }

                        }
                    }

                }
            }
        }

        /// <summary>
        /// Same steps for sub-families: the text becomes CSubFamilycode, and the name comes from
        /// _getSortSubFamily if that list is present.
        /// </summary>
        private void leSubFamily_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leSubFamily.Text))
                    {
                        txtSubFamilyName.Text = string.Empty;
                        if (leSubFamily != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.CSubFamilycode = !string.IsNullOrWhiteSpace(leSubFamily.Text) ? (leSubFamily.Text) : string.Empty;
                                if (leSubFamily != null && _getSortSubFamily != null)
                                {
                                    var _getsubfamily = _getSortSubFamily.Where(j => j.CSubFamilycode == leSubFamily.Text.ToString()).ToList();
                                    if (_getsubfamily.Count > 0)
                                    {
                                        txtSubFamilyName.Text = _getsubfamily.FirstOrDefault().CSubFamilyname != null ? _getsubfamily.FirstOrDefault().CSubFamilyname : string.Empty;
                                        GroupDetailDataContext.CSubFamilycode = GroupDetailDataContext.CSubFamilycode;
                                    }
                                }
                            }

                        }
                    }

                }
            }
        }

        /// <summary>
        /// Dealer version. Here the record and _getSortDealer are checked together before the code
        /// is written, so without a dealer list the code is not stored at all.
        /// </summary>
        private void leDealer_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leDealer.Text))
                    {
                        txtDealerName.Text = string.Empty;
                        if (leDealer != null)
                        {
                            if (GroupDetailDataContext != null && _getSortDealer != null)
                            {
                                GroupDetailDataContext.CDealercode = !string.IsNullOrWhiteSpace(leDealer.Text) ? (leDealer.Text) : string.Empty;
                                var _getdealer = _getSortDealer.Where(j => j.CDealercode == leDealer.Text.ToString()).ToList();
                                if (_getdealer.Count > 0)
                                {
                                    txtDealerName.Text = _getdealer.FirstOrDefault().CDealername != null ? _getdealer.FirstOrDefault().CDealername : string.Empty;
                                    GroupDetailDataContext.CDealercode = GroupDetailDataContext.CDealercode;
                                }
                            }

                        }
                    }

                }
            }
        }

        /// <summary>
        /// Team leader version, with the same combined record and list check as the dealer handler
        /// before CTeamleadercode is written.
        /// </summary>
        private void leTeamleader_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leTeamleader.Text))
                    {
                        txtTeamleadername.Text = string.Empty;
                        if (leTeamleader != null)
                        {
                            if (GroupDetailDataContext != null && _getSortTeamleader != null)
                            {
                                GroupDetailDataContext.CTeamleadercode = !string.IsNullOrWhiteSpace(leTeamleader.Text) ? (leTeamleader.Text) : string.Empty;
                                var _getteamleader = _getSortTeamleader.Where(j => j.CTeamleadercode == leTeamleader.Text.ToString()).ToList();
                                if (_getteamleader.Count > 0)
                                {
                                    txtTeamleadername.Text = _getteamleader.FirstOrDefault().CTeamleadername != null ? _getteamleader.FirstOrDefault().CTeamleadername : string.Empty;
                                    GroupDetailDataContext.CTeamleadercode = GroupDetailDataContext.CTeamleadercode;
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Introducer version. The list check comes before the code write, so without
        /// _getSortIntroducer CIntroducercode is left unchanged.
        /// </summary>
        private void leIntroducer_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leIntroducer.Text))
                    {
                        txtIntroducerName.Text = string.Empty;
                        if (leIntroducer != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                if (_getSortIntroducer != null)
                                {
                                    GroupDetailDataContext.CIntroducercode = !string.IsNullOrWhiteSpace(leIntroducer.Text) ? (leIntroducer.Text) : string.Empty;
                                    var _getintroducer = _getSortIntroducer.Where(j => j.CIntroducercode == leIntroducer.Text.ToString()).ToList();
                                    if (_getintroducer.Count > 0)
                                    {
                                        txtIntroducerName.Text = _getintroducer.FirstOrDefault().CIntroducername != null ? _getintroducer.FirstOrDefault().CIntroducername : string.Empty;
                                        GroupDetailDataContext.CIntroducercode = GroupDetailDataContext.CIntroducercode;
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Relationship version. The code is written before the list check, so it is stored even
        /// when _getSortRelation is null.
        /// </summary>
        private void leRelationship_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leRelationship.Text))
                    {
                        txtRelationship.Text = string.Empty;
                        if (leRelationship != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.CRelationshipcode = !string.IsNullOrWhiteSpace(leRelationship.Text) ? (leRelationship.Text) : string.Empty;
                                if (_getSortRelation != null)
                                {
                                    var _getrelationship = _getSortRelation.Where(j => j.CRelationshipcode == leRelationship.Text.ToString()).ToList();
                                    if (_getrelationship.Count > 0)
                                    {
                                        txtRelationship.Text = _getrelationship.FirstOrDefault().CRelationshipname != null ? _getrelationship.FirstOrDefault().CRelationshipname : string.Empty;
                                        GroupDetailDataContext.CRelationshipcode = GroupDetailDataContext.CRelationshipcode;
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Investor version. CInvestorcode is written first, and the name is looked up only when
        /// _getSortInvestor is present.
        /// </summary>
        private void leInvestorCode_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leInvestorCode.Text))
                    {
                        txtInvestorName.Text = string.Empty;
                        if (leInvestorCode != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.CInvestorcode = !string.IsNullOrWhiteSpace(leInvestorCode.Text) ? (leInvestorCode.Text) : string.Empty;
                                if (_getSortInvestor != null)
                                {
                                    var _getinvestor = _getSortInvestor.Where(j => j.CInvestorcode == leInvestorCode.Text.ToString()).ToList();
                                    if (_getinvestor.Count > 0)
                                    {
                                        txtInvestorName.Text = _getinvestor.FirstOrDefault().CInvestorname != null ? _getinvestor.FirstOrDefault().CInvestorname : string.Empty;
                                        GroupDetailDataContext.CInvestorcode = GroupDetailDataContext.CInvestorcode;
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Currency dealer version. CurDealercode is written first, and the name comes from
        /// _getSortCurDealer when that list is present.
        /// </summary>
        private void leCurrDealer_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leCurrDealer.Text))
                    {
                        CCurtxtDealerName.Text = string.Empty;
                        if (leDealer != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.CurDealercode = !string.IsNullOrWhiteSpace(leCurrDealer.Text) ? (leCurrDealer.Text) : string.Empty;
                                if (_getSortCurDealer != null)
                                {
                                    var _currdealer = _getSortCurDealer.Where(j => j.CurDealercode == leCurrDealer.Text.ToString()).ToList();
                                    if (_currdealer.Count > 0)
                                    {
                                        CCurtxtDealerName.Text = _currdealer.FirstOrDefault().CurDealername != null ? _currdealer.FirstOrDefault().CurDealername : string.Empty;
                                        GroupDetailDataContext.CurDealercode = GroupDetailDataContext.CurDealercode;
                                    }
                                }
                            }

                        }
                    }

                }
            }
        }

        #endregion EditChanged

        /// <summary>
        /// Rejects an empty reference code while inserting or updating. Convert.ToString turns a
        /// null value into an empty string, so both null and empty reach the length check; the
        /// row's edit is then cancelled and ReferredCode made current. A code made only of spaces
        /// has a length above zero and passes.
        /// </summary>
        private void Crefcode_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    string _FocusValue = Convert.ToString(e.Value);
                    int _FocusCount = _FocusValue.Length;
                    if (_FocusCount == 0)
                    {
                        grdRefMaster.CurrentColumn = grdRefMaster.Columns["ReferredCode"];
                        grVWRefMaster.CancelRowEdit();
                        return;
                    }
                }
            }
        }


        #region SelectedIndex
        /// <summary>
        /// Family selection: clears the name box, then in insert or update mode copies the selected
        /// family's name into the record's Familyname and shows the name of the first family with
        /// that name. The search is by name, so the text shown equals the selected name whenever
        /// the list holds it.
        /// </summary>
        private void leFamily_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtFamilyName.Text = string.Empty;
            if (GroupDetailDataContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit _lueClient = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcFamilyName = string.Empty;
                if (leFamily != null)
                {
                    if (leFamily.SelectedItem != null)
                    {
                        lcFamilyName = (leFamily.SelectedItem as ClientFamilyMasterSC).Familyname;
                        GroupDetailDataContext.Familyname = lcFamilyName;
                        var _getsubfamily = _getSortFamily.Where(j => j.Familyname == lcFamilyName).ToList();
                        if (_getsubfamily.Count > 0)
                        {
                            txtFamilyName.Text = _getsubfamily.FirstOrDefault().Familyname != null ? _getsubfamily.FirstOrDefault().Familyname : string.Empty;
                            GroupDetailDataContext.Familycode = GroupDetailDataContext.Familycode;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps for sub-families, writing the selected name into CSubFamilyname.
        /// </summary>
        private void leSubFamily_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtSubFamilyName.Text = string.Empty;
            if (GroupDetailDataContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit _lueClient = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcSubFamily = string.Empty;
                if (leSubFamily != null)
                {
                    if (leSubFamily.SelectedItem != null)
                    {
                        lcSubFamily = (leSubFamily.SelectedItem as getSubFamilySC).CSubFamilyname;
                        GroupDetailDataContext.CSubFamilyname = lcSubFamily;
                        var _getsubfamily = _getSortSubFamily.Where(j => j.CSubFamilyname == lcSubFamily).ToList();
                        if (_getsubfamily.Count > 0)
                        {
                            txtSubFamilyName.Text = _getsubfamily.FirstOrDefault().CSubFamilyname != null ? _getsubfamily.FirstOrDefault().CSubFamilyname : string.Empty;
                            GroupDetailDataContext.CSubFamilycode = GroupDetailDataContext.CSubFamilycode;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps for dealers, writing the selected name into CDealername and showing it in
        /// txtDealerName.
        /// </summary>
        private void leDealer_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtDealerName.Text = string.Empty;
            if (GroupDetailDataContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit _lueClient = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcDealerName = string.Empty;
                if (leDealer != null)
                {
                    if (leDealer.SelectedItem != null)
                    {
                        lcDealerName = (leDealer.SelectedItem as getDealerMasterSC).CDealername;
                        GroupDetailDataContext.CDealername = lcDealerName;
                        var _getdealer = _getSortDealer.Where(j => j.CDealername == lcDealerName).ToList();
                        if (_getdealer.Count > 0)
                        {
                            txtDealerName.Text = _getdealer.FirstOrDefault().CDealername != null ? _getdealer.FirstOrDefault().CDealername : string.Empty;
                            GroupDetailDataContext.CDealercode = GroupDetailDataContext.CDealercode;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps for team leaders, writing CTeamleadername.
        /// </summary>
        private void leTeamleader_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtTeamleadername.Text = string.Empty;
            if (GroupDetailDataContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit _lueClient = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcTeamLeader = string.Empty;
                if (leTeamleader != null)
                {
                    if (leTeamleader.SelectedItem != null)
                    {
                        lcTeamLeader = (leTeamleader.SelectedItem as getTeamLeaderSC).CTeamleadername;
                        GroupDetailDataContext.CTeamleadername = lcTeamLeader;
                        var _getteamleader = _getSortTeamleader.Where(j => j.CTeamleadername == lcTeamLeader).ToList();
                        if (_getteamleader.Count > 0)
                        {
                            txtTeamleadername.Text = _getteamleader.FirstOrDefault().CTeamleadername != null ? _getteamleader.FirstOrDefault().CTeamleadername : string.Empty;
                            GroupDetailDataContext.CTeamleadercode = GroupDetailDataContext.CTeamleadercode;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps for introducers, writing CIntroducername.
        /// </summary>
        private void leIntroducer_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtIntroducerName.Text = string.Empty;
            if (GroupDetailDataContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit _lueClient = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcIntroducer = string.Empty;
                if (leIntroducer != null)
                {
                    if (leIntroducer.SelectedItem != null)
                    {
                        lcIntroducer = (leIntroducer.SelectedItem as getIntroducerMasterSC).CIntroducername;
                        GroupDetailDataContext.CIntroducername = lcIntroducer;
                        var _getintroducer = _getSortIntroducer.Where(j => j.CIntroducername == lcIntroducer).ToList();
                        if (_getintroducer.Count > 0)
                        {
                            txtIntroducerName.Text = _getintroducer.FirstOrDefault().CIntroducername != null ? _getintroducer.FirstOrDefault().CIntroducername : string.Empty;
                            GroupDetailDataContext.CIntroducercode = GroupDetailDataContext.CIntroducercode;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps for relationships, writing CRelationshipname.
        /// </summary>
        private void leRelationship_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtRelationship.Text = string.Empty;
            if (GroupDetailDataContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit _lueClient = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcRelationShip = string.Empty;
                if (leRelationship != null)
                {
                    if (leRelationship.SelectedItem != null)
                    {
                        lcRelationShip = (leRelationship.SelectedItem as getRelationshipGroupSC).CRelationshipname;
                        GroupDetailDataContext.CRelationshipname = lcRelationShip;
                        var _getrelationship = _getSortRelation.Where(j => j.CRelationshipname == lcRelationShip).ToList();
                        if (_getrelationship.Count > 0)
                        {
                            txtRelationship.Text = _getrelationship.FirstOrDefault().CRelationshipname != null ? _getrelationship.FirstOrDefault().CRelationshipname : string.Empty;
                            GroupDetailDataContext.CRelationshipcode = GroupDetailDataContext.CRelationshipcode;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps for investors, writing CInvestorname.
        /// </summary>
        private void leInvestorCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtInvestorName.Text = string.Empty;
            if (GroupDetailDataContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit _lueClient = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcInvestorName = string.Empty;
                if (leInvestorCode != null)
                {
                    if (leInvestorCode.SelectedItem != null)
                    {
                        lcInvestorName = (leInvestorCode.SelectedItem as getInvestorGroupSC).CInvestorname;
                        GroupDetailDataContext.CInvestorname = lcInvestorName;
                        var _getinvestor = _getSortInvestor.Where(j => j.CInvestorname == lcInvestorName).ToList();
                        if (_getinvestor.Count > 0)
                        {
                            txtInvestorName.Text = _getinvestor.FirstOrDefault().CInvestorname != null ? _getinvestor.FirstOrDefault().CInvestorname : string.Empty;
                            GroupDetailDataContext.CInvestorcode = GroupDetailDataContext.CInvestorcode;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps for currency dealers, writing CurDealername and showing it in
        /// CCurtxtDealerName.
        /// </summary>
        private void leCurrDealer_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            CCurtxtDealerName.Text = string.Empty;
            if (GroupDetailDataContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit _lueClient = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcDealerName = string.Empty;
                if (leCurrDealer != null)
                {
                    if (leCurrDealer.SelectedItem != null)
                    {
                        lcDealerName = (leCurrDealer.SelectedItem as getCurDealerMasterSC).CurDealername;
                        GroupDetailDataContext.CurDealername = lcDealerName;
                        var _getcurdealer = _getSortCurDealer.Where(j => j.CurDealername == lcDealerName).ToList();
                        if (_getcurdealer.Count > 0)
                        {
                            CCurtxtDealerName.Text = _getcurdealer.FirstOrDefault().CurDealername != null ? _getcurdealer.FirstOrDefault().CurDealername : string.Empty;
                            GroupDetailDataContext.CurDealercode = GroupDetailDataContext.CurDealercode;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// In insert or update mode, pressing Enter on a valid focused row while ReferredName is
        /// the current column adds a new row; CreateRow still stops at twenty rows.
        /// </summary>
        private void grVWRefMaster_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
         
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (grdRefMaster.IsValidRowHandle(grVWRefMaster.FocusedRowHandle))
                    {
                        if (e.KeyEventArgs.Key == System.Windows.Input.Key.Enter)
                        {
                            if (grdRefMaster.CurrentColumn.FieldName == "ReferredName")
                            {
                                  CreateRow();
                            }
                        }
                    }
                }
            }
        }
        #endregion SelectedIndex

        #region MyClass
        /// <summary>
        /// Plain holder of a name, a count and a date of birth, used as the control's own
        /// DataContext by the constructor and AddClick. It raises no change notifications, so
        /// bindings see a value only as it is when read.
        /// </summary>
        public class MyClass
        {
            private string _Name;
            public string name
            {
                get
                {
                    return _Name;
                }
                set
                {
                    _Name = value;
                }
            }

            private Int32 _Nos;
            public Int32 nos
            {
                get
                {
                    return _Nos;
                }
                set
                {
                    _Nos = value;
                }
            }

            private DateTime _Dateofbirth;
            public DateTime Dateofbirth
            {
                get
                {
                    return _Dateofbirth;
                }
                set
                {
                    _Dateofbirth = value;
                }
            }

        }
        #endregion
        /// <summary>
        /// A referrer row made of a reference number, a code and a name. The constructor sets all
        /// three to empty strings, so a new record is blank rather than null to IsNullOrWhiteSpace
        /// checks.
        /// </summary>
        public class GridColumnRecord
        {
            private string _ReferenceCode;
            public string ReferenceCode
            {
                get { return _ReferenceCode; }
                set { _ReferenceCode = value; }
            }
            private string _referredcode;
            public string ReferredCode
            {
                get { return _referredcode; }
                set { _referredcode = value; }
            }
            private string _referredname;
            public string ReferredName
            {
                get { return _referredname; }
                set { _referredname = value; }
            }
            public GridColumnRecord()
            {
                ReferenceCode = string.Empty;
                ReferredCode = string.Empty;
                ReferredName = string.Empty;
            }
        }
    }
}
