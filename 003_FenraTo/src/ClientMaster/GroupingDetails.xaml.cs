/*
 * Drives an editor for one group record: a form of nine code lookups, each paired with a name text
 * box, a partners UID field, and a grid of up to twenty referred code and name rows. AddClick asks
 * the master service for the lookup lists, and getRecord asks it for a saved record whose twenty
 * Referredcode/Referredname slots are unpacked into grid rows. Both replies arrive on callbacks
 * that fill GroupDetailDataContext, the grid and the lookups. The EditValueChanged,
 * SelectedIndexChanged and grid-row handlers act only while UserAction.CrudState is "Inserted" or
 * "Updated". Dispose detaches handlers, clears sources and nulls the controls and lists.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using AppControls;
using System.Reflection;
using System.Windows.Data;
using Model;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Filtering;
namespace FenraTo.ClientMaster
{
    public partial class GroupingDetails : BaseControl, IBaseControl
    {
        #region Method
        #region Master Bind/get/save Others
        /// <summary>
        /// Typed view of the reference grid's rows. The getter casts ItemsSource directly, so
        /// whatever is assigned to grdRefMaster.ItemsSource must be a
        /// List&lt;getReferenceMasterSC&gt; or null; any other type makes reading this property
        /// throw InvalidCastException.
        /// </summary>
        public System.Collections.Generic.List<getReferenceMasterSC> GroupDetailContext
        {
            get { return (System.Collections.Generic.List<getReferenceMasterSC>)this.grdRefMaster.ItemsSource; }
            set { this.grdRefMaster.ItemsSource = value; }
        }

        /// <summary>
        /// The record being edited lives in LayoutRoot's DataContext, so replacing it through this
        /// setter rebinds every form field bound under LayoutRoot. Its IsReadOnly flag is what the
        /// code toggles to lock or unlock the form, and most handlers check it for null before
        /// writing codes and names into it.
        /// </summary>
        public getGroupMasterSC GroupDetailDataContext
        {
            get { return (getGroupMasterSC)this.LayoutRoot.DataContext; }
            set { this.LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// Read only by BindingProperty, which uses its type to check property names by reflection.
        /// </summary>
        UserDefine userDefine = new UserDefine();
        /// <summary>
        /// Used here only for the licence value the constructor tests.
        /// </summary>
        App app = (App)Application.Current;

        #endregion

        #region ClassVariable
        /// <summary>
        /// Client for the most recent request. FillDetails and getRecord each create a fresh client
        /// and overwrite this field, so Dispose aborts and detaches only the client it holds at
        /// that moment.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Lookup source lists, one per lookup editor. The FillDetails callback replaces each with
        /// the decoded service list, and the PopupClosed, EditValueChanged and SelectedIndexChanged
        /// handlers search them to find the name for a code or the entry for a name.
        /// </summary>
        System.Collections.Generic.List<ClientFamilyMasterSC> _getSortFamily = new System.Collections.Generic.List<ClientFamilyMasterSC>();
        System.Collections.Generic.List<getSubFamilySC> _getSortSubFamily = new System.Collections.Generic.List<getSubFamilySC>();
        System.Collections.Generic.List<getDealerMasterSC> _getSortDealer = new System.Collections.Generic.List<getDealerMasterSC>();
        System.Collections.Generic.List<getTeamLeaderSC> _getSortTeamleader = new System.Collections.Generic.List<getTeamLeaderSC>();
        System.Collections.Generic.List<getIntroducerMasterSC> _getSortIntroducer = new System.Collections.Generic.List<getIntroducerMasterSC>();
        System.Collections.Generic.List<getRelationshipGroupSC> _getSortRelation = new System.Collections.Generic.List<getRelationshipGroupSC>();
        System.Collections.Generic.List<getInvestorGroupSC> _getSortInvestor = new System.Collections.Generic.List<getInvestorGroupSC>();
        System.Collections.Generic.List<getCurDealerMasterSC> _getSortCurDealer = new System.Collections.Generic.List<getCurDealerMasterSC>();
        System.Collections.Generic.List<getRealFamilyMasterSC> _getSortRealFamily = new System.Collections.Generic.List<getRealFamilyMasterSC>();
        /// <summary>
        /// Backing list for the reference grid. After a record loads, or after CreateRow runs, it
        /// is the same list object as grdRefMaster.ItemsSource, so rows CreateRow adds here appear
        /// in the grid once it refreshes.
        /// </summary>
        System.Collections.Generic.List<getReferenceMasterSC> ilist1 = new System.Collections.Generic.List<getReferenceMasterSC>();
        System.Collections.Generic.List<getReferenceMasterSC> loclientdp = null;
        /// <summary>
        /// ReferenceCode number CreateRow computed for the row it last added; it is recomputed from
        /// the grid's row count on every call rather than carried forward.
        /// </summary>
        int index;
        /// <summary>
        /// Shared helper whose PopupOpened method handles the PopupOpened event of the lookups
        /// through PopupOpenedEvent.
        /// </summary>
        Helper.StaticCollection _static = new Helper.StaticCollection();
        #endregion

        #region Initial
        /// <summary>
        /// Sets up an empty form. The control itself gets a MyClass DataContext, while LayoutRoot
        /// is cleared and then given a new empty getGroupMasterSC, so the form's bindings resolve
        /// against a record object rather than MyClass. The grid starts with an empty list, so
        /// GroupDetailContext and CreateRow see a list with no rows instead of null.
        /// </summary>
        public GroupingDetails()
        {
            this.InitializeComponent();
            this.DataContext = new MyClass();
            LayoutRoot.DataContext = null;
            GroupDetailContext = new System.Collections.Generic.List<getReferenceMasterSC>();
            GroupDetailDataContext = new getGroupMasterSC();
            grVWRefMaster.DisposReq = false;
            // When the application's licence value differs from this constant, the partners field
            // gets a regular-expression mask accepting zero to twelve digits and shows its value
            // with the "n" number format; otherwise the field keeps the mask it already had.
            // Text_Validate still demands exactly twelve digits in both cases.
            if (app.lcLicVal != "UTI-000001")
            {
                ctxtPartners.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                ctxtPartners.Mask = @"\d{0,12}";
                ctxtPartners.DisplayFormatString = "n";
            }

        }
        #endregion

        #region Common Methods
        /// <summary>
        /// Starts the request for the lookup lists of one branch. The call is asynchronous: it
        /// returns at once and _MasterProxy_getGroupMasterDetailCompleted fills the lookups later,
        /// so nothing after a FillDetails call can rely on the lookup sources being set yet. A new
        /// client is created and wired to the completion handler on every call.
        /// </summary>
        private void FillDetails(string cBranchcode)
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getGroupMasterDetailCompleted += new EventHandler<getGroupMasterDetailCompletedEventArgs>(_MasterProxy_getGroupMasterDetailCompleted);
            _MasterProxy.getGroupMasterDetailAsync(cBranchcode, "");
        }
        /// <summary>
        /// Prepares the form for a new or changed record. Only the first character of UserAction is
        /// read: "I" takes the insert path, "U" the update path, any other letter does nothing, and
        /// an empty string makes Substring throw. Here UserAction is the string parameter, which
        /// hides the UserAction.CrudState read elsewhere. Both paths start loading the lookups and
        /// unlock the form at once, before the lookup lists arrive.
        /// </summary>
        public void AddClick(string UserAction, string cBranchcode)
        {
            if (UserAction.Substring(0, 1) == "I")
            {
                FillDetails(cBranchcode);
                // When the tab is not already active, missing data contexts are recreated so the
                // IsReadOnly assignment that follows has a record to write to.
                if (!_TabContainer.TabActive)
                {
                    if (this.DataContext == null)
                        this.DataContext = new GroupingDetails.MyClass();
                    if (this.LayoutRoot.DataContext == null)
                        this.LayoutRoot.DataContext = null;
                    if (GroupDetailDataContext == null)
                        GroupDetailDataContext = new getGroupMasterSC();
                }
                // Unlocks the form for input; the starter grid row for an insert is added later,
                // in the FillDetails callback, once CrudState reads "Inserted".
                GroupDetailDataContext.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // For an update the record is normally already loaded by getRecord. If the grid
                // still has no rows, a fresh list and one blank row are created so there is a cell
                // to type a code into. Column 1, the column that gets the reference-code lookup
                // editor, is made editable because IsReadOnly locks it.
                FillDetails(cBranchcode);
                if (grdRefMaster.ItemsSource == null || grdRefMaster.VisibleRowCount == 0)
                {
                    GroupDetailContext = new System.Collections.Generic.List<getReferenceMasterSC>();
                    ilist1 = new System.Collections.Generic.List<getReferenceMasterSC>();
                    CreateRow();
                }
                grdRefMaster.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GroupDetailDataContext.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Callback for FillDetails. The reply is a list of ListContainer blocks in fixed
        /// positions: 0 family, 1 sub family, 2 dealer, 3 team leader, 4 introducer, 5
        /// relationship, 7 reference codes, 8 investor, 9 current dealer, 10 real family. Each
        /// block is decoded into its own list, stored in the matching _getSort field and bound to
        /// its lookup, so the position of each block in ListData must match what the service sends.
        /// </summary>
        void _MasterProxy_getGroupMasterDetailCompleted(object sender, getGroupMasterDetailCompletedEventArgs e)
        {
            System.Collections.Generic.List<ListContainer> ListData = null;
            // Cleared before the error check so the loading state ends even when the reply carries
            // an error.
            IsLoading = false;
            // When ErrorHandle returns false, or the reply does not decode into the container
            // list, nothing below runs and every lookup keeps its previous source.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<System.Collections.Generic.List<ListContainer>>(e.Result, out ListData))
                {
                    _getSortFamily = DeCompressor.Execute<System.Collections.Generic.List<ClientFamilyMasterSC>>(ListData[0].ListItem);
                    // Each lookup gets its list sorted by the name field, while both DisplayMember
                    // and ValueMember are the code, so the editor shows and stores codes in name
                    // order. A null decode skips the ItemsSource assignment, leaving the previous
                    // source bound, but still sets the members.
                    if (_getSortFamily != null) this.leFamily.ItemsSource = _getSortFamily.OrderBy(i => i.Familyname);
                    this.leFamily.DisplayMember = "Familycode";
                    this.leFamily.ValueMember = "Familycode";

                    _getSortSubFamily = DeCompressor.Execute<System.Collections.Generic.List<getSubFamilySC>>(ListData[1].ListItem);
                    if (_getSortSubFamily != null) this.leSubFamily.ItemsSource = _getSortSubFamily.OrderBy(i => i.CSubFamilyname);
                    this.leSubFamily.DisplayMember = "CSubFamilycode";
                    this.leSubFamily.ValueMember = "CSubFamilycode";

                    _getSortDealer = DeCompressor.Execute<System.Collections.Generic.List<getDealerMasterSC>>(ListData[2].ListItem);
                    if (_getSortDealer != null) this.leDealer.ItemsSource = _getSortDealer.OrderBy(i => i.CDealername);
                    this.leDealer.DisplayMember = "CDealercode";
                    this.leDealer.ValueMember = "CDealercode";

                    _getSortTeamleader = DeCompressor.Execute<System.Collections.Generic.List<getTeamLeaderSC>>(ListData[3].ListItem);
                    if (_getSortTeamleader != null) this.leTeamleader.ItemsSource = _getSortTeamleader.OrderBy(i => i.CTeamleadername);
                    this.leTeamleader.DisplayMember = "CTeamleadercode";
                    this.leTeamleader.ValueMember = "CTeamleadercode";

                    _getSortIntroducer = DeCompressor.Execute<System.Collections.Generic.List<getIntroducerMasterSC>>(ListData[4].ListItem);
                    if (_getSortIntroducer != null) this.leIntroducer.ItemsSource = _getSortIntroducer.OrderBy(i => i.CIntroducername);
                    this.leIntroducer.DisplayMember = "CIntroducercode";
                    this.leIntroducer.ValueMember = "CIntroducercode";

                    _getSortRelation = DeCompressor.Execute<System.Collections.Generic.List<getRelationshipGroupSC>>(ListData[5].ListItem);
                    if (_getSortRelation != null) this.leRelationship.ItemsSource = _getSortRelation.OrderBy(i => i.CRelationshipname);
                    this.leRelationship.DisplayMember = "CRelationshipcode";
                    this.leRelationship.ValueMember = "CRelationshipcode";

                    _getSortInvestor = DeCompressor.Execute<System.Collections.Generic.List<getInvestorGroupSC>>(ListData[8].ListItem);
                    if (_getSortInvestor != null) this.leInvestorCode.ItemsSource = _getSortInvestor.OrderBy(i => i.CInvestorname);
                    this.leInvestorCode.DisplayMember = "CInvestorcode";
                    this.leInvestorCode.ValueMember = "CInvestorcode";

                    _getSortCurDealer = DeCompressor.Execute<System.Collections.Generic.List<getCurDealerMasterSC>>(ListData[9].ListItem);
                    if (_getSortCurDealer != null) this.leCurrDealer.ItemsSource = _getSortCurDealer.OrderBy(i => i.CurDealername);
                    this.leCurrDealer.DisplayMember = "CurDealercode";
                    this.leCurrDealer.ValueMember = "CurDealercode";

                    _getSortRealFamily = DeCompressor.Execute<System.Collections.Generic.List<getRealFamilyMasterSC>>(ListData[10].ListItem);
                    // The real family lookup is the one sorted by its code instead of its name.
                    if (_getSortRealFamily != null) this.leRealFamily.ItemsSource = _getSortRealFamily.OrderBy(i => i.CRealFamilycode);
                    this.leRealFamily.DisplayMember = "CRealFamilycode";
                    this.leRealFamily.ValueMember = "CRealFamilycode";
                    // In insert mode the grid needs at least one row to type into. ilist1 is
                    // pointed at the grid's own list; when the grid source is null ilist1 becomes
                    // null and CreateRow makes a fresh list, and when the list is empty CreateRow
                    // appends to it. Either way a grid with rows is left as it is.
                    if (UserAction.CrudState == "Inserted")
                    {
                        ilist1 = new System.Collections.Generic.List<getReferenceMasterSC>();
                        ilist1 = grdRefMaster.ItemsSource as System.Collections.Generic.List<getReferenceMasterSC>;

                        if (ilist1 == null)
                        {
                            CreateRow();
                        }
                        else
                        {
                            if (ilist1.Count == 0)
                            {
                                CreateRow();
                            }
                        }
                    }

                    // Column 1 gets a lookup editor built in code: it auto-completes typed text,
                    // opens its popup immediately, keeps the text editable and does not filter
                    // while typing. Value and display are both ReferredCode, so the cell holds the
                    // code and grVWRefMaster_CellValueChanging copies the matching name into
                    // ReferredName.
                    DevExpress.Xpf.Grid.LookUp.LookUpEditSettings lookUpeditSettings = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
                    lookUpeditSettings.AutoComplete = true;
                    lookUpeditSettings.ImmediatePopup = true;
                    lookUpeditSettings.IncrementalFiltering = false;
                    lookUpeditSettings.IsTextEditable = true;
                    lookUpeditSettings.PopupWidth = 300;

                    System.Collections.Generic.List<getReferenceCodeSC> _getSortReferenceCode = new System.Collections.Generic.List<getReferenceCodeSC>();
                    // An entry with empty code and name is placed first so the lookup offers a
                    // blank choice; the service's codes from block 7 follow it in the order
                    // received.
                    _getSortReferenceCode.Add(new getReferenceCodeSC { ReferredCode = "", ReferredName = "" });
                    _getSortReferenceCode.AddRange(DeCompressor.Execute<System.Collections.Generic.List<getReferenceCodeSC>>(ListData[7].ListItem));

                    lookUpeditSettings.ItemsSource = _getSortReferenceCode;
                    lookUpeditSettings.ValueMember = "ReferredCode";
                    lookUpeditSettings.DisplayMember = "ReferredCode";
                    this.grdRefMaster.Columns[1].EditSettings = lookUpeditSettings;
                    // These two grid handlers are attached only here in the callback, not in the
                    // constructor, so they are live only after a FillDetails reply has been
                    // handled successfully.
                    grVWRefMaster.HiddenEditor += new DevExpress.Xpf.Grid.EditorEventHandler(grVWRefMaster_HiddenEditor);
                    grdRefMaster.CurrentItemChanged += new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(grdRefMaster_CurrentItemChanged);
                }
            }
        }

        /// <summary>
        /// Keeps a row without a code from being left behind. Whenever the current row changes, the
        /// visible rows are scanned from the top, and the first whose ReferredCode is null or blank
        /// gets focus on the ReferredCode column with its edit cancelled. With codes "A", "" and
        /// "B", moving to the third row sends focus back to the second.
        /// </summary>
        void grdRefMaster_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            for (int i = 0; i <= this.grdRefMaster.VisibleRowCount - 1; i++)
            {
                object cellValue = this.grdRefMaster.GetCellValue(i, "ReferredCode");
                if (cellValue == null || string.IsNullOrWhiteSpace( cellValue.ToString()))
                {
                    this.grdRefMaster.CurrentColumn = this.grdRefMaster.Columns["ReferredCode"];
                    grVWRefMaster.FocusedRowHandle = i;
                    grVWRefMaster.CancelRowEdit();
                    break;
                }
            }
        }

        /// <summary>
        /// Loads one saved record by record number and client code; a null or empty client code
        /// does nothing. The grid and form are reset to empty objects before the request so stale
        /// values are not shown while it is pending, and the loading flag is raised only when the
        /// tab is not already active. _MasterProxy_getGroupingDetailsCompleted fills them when the
        /// reply arrives.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                if (!_TabContainer.TabActive)
                    IsLoading = true;
                GroupDetailContext = new System.Collections.Generic.List<getReferenceMasterSC>();
                GroupDetailDataContext = new getGroupMasterSC();
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getGroupingDetailsCompleted += new EventHandler<getGroupingDetailsCompletedEventArgs>(_MasterProxy_getGroupingDetailsCompleted);
                _MasterProxy.getGroupingDetailsAsync(RecordNo, Clientcode);
            }
        }

        /// <summary>
        /// Callback for getRecord. Block 0 of the reply holds the record list, and only its first
        /// entry is used, becoming the form's data context. If the list is null or empty, the empty
        /// record set by getRecord stays bound and the grid keeps the empty list getRecord gave it.
        /// </summary>
        void _MasterProxy_getGroupingDetailsCompleted(object sender, getGroupingDetailsCompletedEventArgs e)
        {
            System.Collections.Generic.List<ListContainer> ListData = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<System.Collections.Generic.List<ListContainer>>(e.Result, out ListData))
                {
                    System.Collections.Generic.List<getGroupMasterSC> getgroupmaster = DeCompressor.Execute<System.Collections.Generic.List<getGroupMasterSC>>(ListData[0].ListItem);
                    if (getgroupmaster != null && getgroupmaster.Count > 0)
                    {
                        GroupDetailDataContext = getgroupmaster[0];


                        System.Collections.Generic.IList<getReferenceMasterSC> _InterCol = new System.Collections.Generic.List<getReferenceMasterSC>();
                        // The record carries its reference rows as twenty numbered code and name
                        // properties; these arrays put them in slot order, so slot n sits at index
                        // n-1.
                        string[] refc = { getgroupmaster[0].Referredcode1, getgroupmaster[0].Referredcode2, getgroupmaster[0].Referredcode3, getgroupmaster[0].Referredcode4, getgroupmaster[0].Referredcode5, getgroupmaster[0].Referredcode6, getgroupmaster[0].Referredcode7, getgroupmaster[0].Referredcode8, getgroupmaster[0].Referredcode9, getgroupmaster[0].Referredcode10, getgroupmaster[0].Referredcode11, getgroupmaster[0].Referredcode12, getgroupmaster[0].Referredcode13, getgroupmaster[0].Referredcode14, getgroupmaster[0].Referredcode15, getgroupmaster[0].Referredcode16, getgroupmaster[0].Referredcode17, getgroupmaster[0].Referredcode18, getgroupmaster[0].Referredcode19, getgroupmaster[0].Referredcode20 };
                        string[] refname = { getgroupmaster[0].Referredname1, getgroupmaster[0].Referredname2, getgroupmaster[0].Referredname3, getgroupmaster[0].Referredname4, getgroupmaster[0].Referredname5, getgroupmaster[0].Referredname6, getgroupmaster[0].Referredname7, getgroupmaster[0].Referredname8, getgroupmaster[0].Referredname9, getgroupmaster[0].Referredname10, getgroupmaster[0].Referredname11, getgroupmaster[0].Referredname12, getgroupmaster[0].Referredname13, getgroupmaster[0].Referredname14, getgroupmaster[0].Referredname15, getgroupmaster[0].Referredname16, getgroupmaster[0].Referredname17, getgroupmaster[0].Referredname18, getgroupmaster[0].Referredname19, getgroupmaster[0].Referredname20 };
                        // A slot becomes a grid row only when both its code and its name are
                        // non-blank, and the row's ReferenceCode is the slot number, not the row
                        // position. With slots 1 and 3 filled and slot 2 empty, the grid shows two
                        // rows numbered "1" and "3". CreateRow numbers the rows it adds from the
                        // row count, not from these slot numbers.
                        for (int i = 0; i <= 19; i++)
                        {
                            if( !string.IsNullOrWhiteSpace(Convert.ToString(refc.GetValue(i))) && !string.IsNullOrWhiteSpace( Convert.ToString(refname.GetValue(i))))
                            {
                                _InterCol.Add(new getReferenceMasterSC
                                {
                                    ReferenceCode = Convert.ToString(i + 1),
                                    ReferredCode = refc.GetValue(i).ToString(),
                                    ReferredName = refname.GetValue(i).ToString()
                                });
                            }
                        }
                        // The same list becomes both the grid source and ilist1, so later
                        // CreateRow calls append to the list the grid is showing.
                        this.grdRefMaster.ItemsSource = _InterCol;
                        ilist1 = (System.Collections.Generic.List<getReferenceMasterSC>)_InterCol;
                    }
                    // In update mode the form is unlocked and an empty grid gets one blank row;
                    // for any other CrudState value the form is read-only. This check also runs
                    // when no record came back, in which case it applies to the empty record set
                    // by getRecord.
                    if (UserAction.CrudState == "Updated")
                    {
                        GroupDetailDataContext.IsReadOnly = false;
                        if (grdRefMaster.ItemsSource == null || grdRefMaster.VisibleRowCount == 0)
                        {
                            ilist1 = new System.Collections.Generic.List<getReferenceMasterSC>();
                            CreateRow();
                        }
                    }
                    else
                    {
                        GroupDetailDataContext.IsReadOnly = true;
                    }
                }
            }
        }
        #endregion

        /// <summary>
        /// Appends one blank reference row and puts the cursor in its code cell, only while
        /// CrudState is "Inserted" or "Updated". The new ReferenceCode is the grid's row count plus
        /// one, read from ItemsSource rather than ilist1: three rows give "4", and a null or empty
        /// source gives "1". At twenty rows the computed 21 is over the limit and nothing is added,
        /// matching the twenty slots a record holds.
        /// </summary>
        private void CreateRow()
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (ilist1 == null)
                        ilist1 = new System.Collections.Generic.List<getReferenceMasterSC>();

                    System.Collections.Generic.List<getReferenceMasterSC> ss = (System.Collections.Generic.List<getReferenceMasterSC>)this.grdRefMaster.ItemsSource;

                    if (ss == null || ss.Count == 0)
                        index = 0;
                    else
                        index = ss.Count;
                    index += 1;

                    if (index > 20)
                        return;
                    ilist1.Add(new getReferenceMasterSC { ReferenceCode = index.ToString(), ReferredCode = "", ReferredName = "" });
                    // The row is added to ilist1, which is then set as the grid source; when
                    // ilist1 was freshly created above, this replaces whatever list the grid had
                    // before.
                    this.grdRefMaster.ItemsSource = ilist1;

                    // Focus moves to the new last row and the grid refreshes to show it; the code
                    // column is then made editable and current, and any open editor is closed
                    // before one is opened on the new cell.
                    this.grVWRefMaster.MoveLastRow();
                    this.grdRefMaster.RefreshData();
                    grdRefMaster.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    this.grdRefMaster.CurrentColumn = this.grdRefMaster.Columns["ReferredCode"];
                    this.grVWRefMaster.CloseEditor();
                    grdRefMaster.View.ShowEditor();
                }
            }
        }
        /// <summary>
        /// Toolbar command for adding a row. The state check repeats the one inside CreateRow, so
        /// outside insert or update mode a click has no effect.
        /// </summary>
        private void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    CreateRow();
                }
            }
        }
        /// <summary>
        /// Toolbar command that deletes a row after a Yes/No confirmation, only in insert or update
        /// mode. The row removed is the one at the view's focused row handle; afterwards the grid
        /// refreshes the row now holding that handle and then all its data.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    ErrorWindow.Result confirm = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);
                    if (confirm == ErrorWindow.Result.Yes)
                    {
                        getReferenceMasterSC selectedContractMasterDataContext = (getReferenceMasterSC)this.grdRefMaster.SelectedItem;

                        grVWRefMaster.DeleteRow(grVWRefMaster.FocusedRowHandle);
                        this.grdRefMaster.RefreshRow(grVWRefMaster.FocusedRowHandle);
                        this.grdRefMaster.RefreshData();
                    }
                }
            }
        }
        /// <summary>
        /// Runs when a grid cell editor closes and reopens the ReferredCode editor while a code is
        /// missing. Because &amp;&amp; binds tighter than ||, the test reads: the ReferredCode
        /// editor closed with a null value, or the focused row's code is blank whatever column was
        /// edited. A null focused-row code skips the whole test.
        /// </summary>
        void grVWRefMaster_HiddenEditor(object sender, DevExpress.Xpf.Grid.EditorEventArgs e)
        {
            object cellValue = grdRefMaster.GetFocusedRowCellValue("ReferredCode");

            if (cellValue != null)
            {
                if (e.Column.FieldName == "ReferredCode" && e.Value == null || string.IsNullOrWhiteSpace( cellValue.ToString()))
                {
                    this.grdRefMaster.CurrentColumn = this.grdRefMaster.Columns["ReferredCode"];
                    grVWRefMaster.ShowEditor();
                }
            }
        }
        /// <summary>
        /// Chooses an editor for a field description: DateTime fields get a DateEdit, every other
        /// display type a TextEdit.
        /// </summary>
        private object GenerateField(MyStructure field)
        {
            if (field.DisplayType == DataType.DateTime)
                return new DateEdit();
            return new TextEdit();
        }

        #region Binding & Focus Handler
        /// <summary>
        /// Binds a control's text two ways to a property path, but only when userDefine's type has
        /// a public property with exactly that name; an unknown name leaves the control unbound.
        /// The binding has no Source, so WPF resolves the path against the control's DataContext,
        /// and userDefine serves only to check the name. Both branches make the same call, so every
        /// control passed in is bound through TextEditBase.TextProperty.
        /// </summary>
        private void BindingProperty(string propertyName, Control control)
        {
            Type t = userDefine.GetType();
            PropertyInfo[] propInfo = t.GetProperties();
            PropertyInfo property = propInfo.Where(p => p.Name == propertyName).FirstOrDefault();
            if (property != null)
            {
                Binding bind = new Binding(property.Name);
                bind.Mode = BindingMode.TwoWay;
                if (control.GetType() == typeof(TextEdit))
                {
                    control.SetBinding(TextEditBase.TextProperty, bind);
                }
                else
                    control.SetBinding(TextEditBase.TextProperty, bind);


            }

        }
        #endregion
        /// <summary>
        /// Locks the form for viewing: the reference-code column stops accepting edits and the
        /// record's IsReadOnly flag is set. GroupDetailDataContext must be non-null when this is
        /// called.
        /// </summary>
        public void IsReadOnly()
        {
            grdRefMaster.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GroupDetailDataContext.IsReadOnly = true;
        }

        /// <summary>
        /// Walks the visual tree under d depth first, yielding each descendant of type T before
        /// descending into its children, so a T nested inside another T is returned as well. d
        /// itself is never returned. Being an iterator, it does no work until enumerated and walks
        /// the tree again on each enumeration.
        /// </summary>
        public System.Collections.Generic.IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            int count = VisualTreeHelper.GetChildrenCount(d);
            for (int i = 0; i < count; ++i)
            {
                DependencyObject child = VisualTreeHelper.GetChild(d, i);
                if (child is T)
                {
                    yield return (T)child;
                }

                foreach (T childOfChild in GetChildren<T>(child))
                {
                    yield return childOfChild;
                }
            }
        }
        #endregion

        #region SelectedindexLookupEditors
        #region Binding Event Lookupedits

        /// <summary>
        /// Runs when the family popup closes, without any CrudState check. The name box is cleared
        /// first, so a null or blank choice leaves it empty. Otherwise the chosen code is written
        /// to Familycode and the name of the first family with that code in the loaded list is
        /// shown, with a null name shown as an empty box.
        /// </summary>
        private void leFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            txtFamilyName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leFamily != null && !String.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.Familycode = !String.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    IEnumerable<ClientFamilyMasterSC> FamilyFound = _getSortFamily.Where(j => j.Familycode == e.EditValue.ToString());
                    txtFamilyName.Text = FamilyFound.FirstOrDefault().Familyname != null ? FamilyFound.FirstOrDefault().Familyname : string.Empty;
                    GroupDetailDataContext.Familycode = GroupDetailDataContext.Familycode;
                }
            }


        }
        /// <summary>
        /// Sub family popup: a non-blank choice is always written to CSubFamilycode, but the name
        /// box is filled only when a sub family with that code is in the loaded list, so an unknown
        /// code leaves it empty.
        /// </summary>
        private void leSubFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            txtSubFamilyName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leSubFamily != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CSubFamilycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    List<getSubFamilySC> SubFamilyFound = _getSortSubFamily.Where(j => j.CSubFamilycode == e.EditValue.ToString()).ToList();
                    if (SubFamilyFound.Count > 0)
                    {
                        txtSubFamilyName.Text = SubFamilyFound.FirstOrDefault().CSubFamilyname != null ? SubFamilyFound.FirstOrDefault().CSubFamilyname : string.Empty;
                        GroupDetailDataContext.CSubFamilycode = GroupDetailDataContext.CSubFamilycode;
                    }
                }
            }
        }
        /// <summary>
        /// Dealer popup: clears the dealer name, then stores a non-blank chosen code in CDealercode
        /// and shows the dealer's name when one is found.
        /// </summary>
        private void leDealer_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            txtDealerName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leDealer != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CDealercode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                    // Dealer entries are matched on code against the edit value here, as the
                    // EditValueChanged handler does.
                    List<getDealerMasterSC> DealerFound = _getSortDealer.Where(j => j.CDealercode == e.EditValue.ToString()).ToList();
                    if (DealerFound.Count > 0)
                    {
                        txtDealerName.Text = DealerFound.FirstOrDefault().CDealername != null ? DealerFound.FirstOrDefault().CDealername : string.Empty;
                        GroupDetailDataContext.CDealercode = GroupDetailDataContext.CDealercode;
                    }
                }
            }
        }
        /// <summary>
        /// Team leader popup: a non-blank choice goes into CTeamleadercode, and the name box is
        /// filled only for a code found in the loaded team leader list.
        /// </summary>
        private void leTeamleader_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            txtTeamleadername.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leTeamleader != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CTeamleadercode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    List<getTeamLeaderSC> TeamLFound = _getSortTeamleader.Where(j => j.CTeamleadercode == e.EditValue.ToString()).ToList();
                    if (TeamLFound.Count > 0)
                    {
                        txtTeamleadername.Text = TeamLFound.FirstOrDefault().CTeamleadername != null ? TeamLFound.FirstOrDefault().CTeamleadername : string.Empty;
                        GroupDetailDataContext.CTeamleadercode = GroupDetailDataContext.CTeamleadercode;
                    }
                }
            }
        }
        /// <summary>
        /// Introducer popup: same steps as the other popups, writing CIntroducercode and showing
        /// the introducer's name.
        /// </summary>
        private void leIntroducer_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            txtIntroducerName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leIntroducer != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CIntroducercode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    List<getIntroducerMasterSC> IntroducerFound = _getSortIntroducer.Where(j => j.CIntroducercode == e.EditValue.ToString()).ToList();
                    if (IntroducerFound.Count > 0)
                    {
                        txtIntroducerName.Text = IntroducerFound.FirstOrDefault().CIntroducername != null ? IntroducerFound.FirstOrDefault().CIntroducername : string.Empty;
                        GroupDetailDataContext.CIntroducercode = GroupDetailDataContext.CIntroducercode;
                    }
                }
            }
        }
        /// <summary>
        /// Relationship popup: writes CRelationshipcode and shows the relationship name in
        /// txtRelationship when the code is in the loaded list.
        /// </summary>
        private void leRelationship_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            txtRelationship.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leRelationship != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CRelationshipcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    List<getRelationshipGroupSC> RelationFound = _getSortRelation.Where(j => j.CRelationshipcode == e.EditValue.ToString()).ToList();
                    if (RelationFound.Count > 0)
                    {
                        txtRelationship.Text = RelationFound.FirstOrDefault().CRelationshipname != null ? RelationFound.FirstOrDefault().CRelationshipname : string.Empty;
                        GroupDetailDataContext.CRelationshipcode = GroupDetailDataContext.CRelationshipcode;
                    }
                }
            }
        }
        /// <summary>
        /// Investor popup: writes CInvestorcode and shows the investor name when the code is found.
        /// </summary>
        private void leInvestorCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            txtInvestorName.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leInvestorCode != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CInvestorcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    List<getInvestorGroupSC> InvestorFound = _getSortInvestor.Where(j => j.CInvestorcode == e.EditValue.ToString()).ToList();
                    if (InvestorFound.Count > 0)
                    {
                        txtInvestorName.Text = InvestorFound.FirstOrDefault().CInvestorname != null ? InvestorFound.FirstOrDefault().CInvestorname : string.Empty;
                        GroupDetailDataContext.CInvestorcode = GroupDetailDataContext.CInvestorcode;
                    }
                }
            }
        }
        /// <summary>
        /// Current dealer popup: writes CurDealercode and shows the name in CCurtxtDealerName,
        /// which is separate from the txtDealerName box used by the dealer lookup.
        /// </summary>
        private void leCurrDealer_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            CCurtxtDealerName.Text = string.Empty;

            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leCurrDealer != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CurDealercode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                    List<getCurDealerMasterSC> CurDlrFound = _getSortCurDealer.Where(j => j.CurDealercode == e.EditValue.ToString()).ToList();
                    if (CurDlrFound.Count > 0)
                    {
                        CCurtxtDealerName.Text = CurDlrFound.FirstOrDefault().CurDealername != null ? CurDlrFound.FirstOrDefault().CurDealername : string.Empty;
                        GroupDetailDataContext.CurDealercode = GroupDetailDataContext.CurDealercode;
                    }
                }
            }
        }
        /// <summary>
        /// Real family popup: writes CRealFamilycode and shows the matching CRealFamilyname in
        /// CCurtxtRealFamily.
        /// </summary>
        private void leRealFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            CCurtxtRealFamily.Text = string.Empty;
            if (GroupDetailDataContext != null && e.EditValue != null)
            {
                if (leRealFamily != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    GroupDetailDataContext.CRealFamilycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                    List<getRealFamilyMasterSC> RealFamFound = _getSortRealFamily.Where(j => j.CRealFamilycode == e.EditValue.ToString()).ToList();
                    if (RealFamFound.Count > 0)
                    {
                        CCurtxtRealFamily.Text = RealFamFound.FirstOrDefault().CRealFamilyname != null ? RealFamFound.FirstOrDefault().CRealFamilyname : string.Empty;
                        GroupDetailDataContext.CRealFamilycode = GroupDetailDataContext.CRealFamilycode;
                    }
                }
            }
        }
        #endregion
        #region Grid Bind/Event

        /// <summary>
        /// Copies the name for a newly chosen code into the grid's selected row. The code is
        /// searched in the list behind column 1's lookup, which includes the blank first entry, so
        /// choosing the blank code sets ReferredName to an empty string; a code not in the list
        /// changes nothing. Focus then moves to ReferredName, where Enter adds the next row through
        /// grVWRefMaster_PreviewKeyPressed.
        /// </summary>
        private void grVWRefMaster_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            var GridLookUpData = ((DevExpress.Xpf.Grid.ColumnBase)(this.grdRefMaster.Columns[1])).EditSettings as LookUpEditSettingsBase;
            System.Collections.Generic.List<getReferenceCodeSC> getlookupValues = (GridLookUpData.ItemsSource as System.Collections.Generic.List<getReferenceCodeSC>);

            if (e.Value != null)
            {
                var getDataReferCode = getlookupValues.Where(i => i.ReferredCode == e.Value.ToString());
                if (getDataReferCode.ToList().Count > 0)
                {
                    var getSelectRefname = getDataReferCode.FirstOrDefault().ReferredName.ToString();

                    getReferenceMasterSC objGrdRefMasterSC = this.grdRefMaster.SelectedItem as getReferenceMasterSC;
                    objGrdRefMasterSC.ReferredName = getDataReferCode.FirstOrDefault().ReferredName.ToString();

                    this.grdRefMaster.CurrentColumn = this.grdRefMaster.Columns["ReferredName"];

                }
            }
        }

        // Popup Lookedit Event
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            // The lookups' PopupOpened events are routed here and passed on unchanged to the
            // shared helper.
            _static.PopupOpened(sender, e);
        }

        #endregion

        #region SelectedIndexChanged_LookUpEdit

        /// <summary>
        /// Acts only in insert or update mode with non-blank editor text; blank text leaves both
        /// the record and the name box untouched. It reads the editor's Text rather than the
        /// event's new value, stores it as Familycode even when the family list is null, and fills
        /// the name box when a family with that code is loaded.
        /// </summary>
        private void leFamily_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leFamily.Text.ToString()))
                    {
                        txtFamilyName.Text = string.Empty;
                        if (leFamily != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.Familycode = !String.IsNullOrWhiteSpace(leFamily.Text) ? leFamily.Text : string.Empty;
                                if (leFamily != null && _getSortFamily != null)
                                {
                                    var FamilyFound = _getSortFamily.Where(j => j.Familycode == leFamily.Text.ToString()).ToList();
                                    if (FamilyFound.Count > 0)
                                    {
                                        txtFamilyName.Text = FamilyFound.FirstOrDefault().Familyname != null ? FamilyFound.FirstOrDefault().Familyname : string.Empty;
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
        /// Sub family counterpart: the editor text is stored in CSubFamilycode before the list is
        /// searched, and the name box is filled only when the code matches a loaded sub family.
        /// </summary>
        private void leSubFamily_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leSubFamily.Text.ToString()))
                    {
                        txtSubFamilyName.Text = string.Empty;
                        if (leSubFamily != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.CSubFamilycode = !string.IsNullOrWhiteSpace(leSubFamily.Text) ? leSubFamily.Text : string.Empty;
                                if (leSubFamily != null && _getSortSubFamily != null)
                                {
                                    var SubFamilyFound = _getSortSubFamily.Where(j => j.CSubFamilycode == leSubFamily.Text.ToString()).ToList();
                                    if (SubFamilyFound.Count > 0)
                                    {
                                        txtSubFamilyName.Text = SubFamilyFound.FirstOrDefault().CSubFamilyname != null ? SubFamilyFound.FirstOrDefault().CSubFamilyname : string.Empty;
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
        /// Unlike the family handler, this one requires the dealer list to be loaded before writing
        /// the code, so with a null list the name box is cleared while the record keeps its
        /// previous CDealercode.
        /// </summary>
        private void leDealer_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leDealer.Text.ToString()))
                    {
                        txtDealerName.Text = string.Empty;
                        if (leDealer != null)
                        {
                            if (GroupDetailDataContext != null && _getSortDealer != null)
                            {
                                GroupDetailDataContext.CDealercode = !string.IsNullOrWhiteSpace(leDealer.Text) ? leDealer.Text : string.Empty;
                                var DealerFound = _getSortDealer.Where(j => j.CDealercode == leDealer.Text.ToString()).ToList();
                                if (DealerFound.Count > 0)
                                {
                                    txtDealerName.Text = DealerFound.FirstOrDefault().CDealername != null ? DealerFound.FirstOrDefault().CDealername : string.Empty;
                                    GroupDetailDataContext.CDealercode = GroupDetailDataContext.CDealercode;
                                }
                            }

                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same shape as the dealer handler: a null team leader list leaves CTeamleadercode
        /// unchanged, while a loaded list gets the typed code and, on a match, the name.
        /// </summary>
        private void leTeamleader_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leTeamleader.Text.ToString()))
                    {
                        txtTeamleadername.Text = string.Empty;
                        if (leTeamleader != null)
                        {
                            if (GroupDetailDataContext != null && _getSortTeamleader != null)
                            {
                                GroupDetailDataContext.CTeamleadercode = !string.IsNullOrWhiteSpace(leTeamleader.Text) ? leTeamleader.Text : string.Empty;
                                var TeamLFound = _getSortTeamleader.Where(j => j.CTeamleadercode == leTeamleader.Text.ToString()).ToList();
                                if (TeamLFound.Count > 0)
                                {
                                    txtTeamleadername.Text = TeamLFound.FirstOrDefault().CTeamleadername != null ? TeamLFound.FirstOrDefault().CTeamleadername : string.Empty;
                                    GroupDetailDataContext.CTeamleadercode = GroupDetailDataContext.CTeamleadercode;
                                }
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// The introducer code is written only inside the list check, so a null introducer list
        /// leaves the record's previous code in place.
        /// </summary>
        private void leIntroducer_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leIntroducer.Text.ToString()))
                    {
                        txtIntroducerName.Text = string.Empty;
                        if (leIntroducer != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                if (_getSortIntroducer != null)
                                {
                                    GroupDetailDataContext.CIntroducercode = !string.IsNullOrWhiteSpace(leIntroducer.Text) ? leIntroducer.Text : string.Empty;
                                    var IntroducerFound = _getSortIntroducer.Where(j => j.CIntroducercode == leIntroducer.Text.ToString()).ToList();
                                    if (IntroducerFound.Count > 0)
                                    {
                                        txtIntroducerName.Text = IntroducerFound.FirstOrDefault().CIntroducername != null ? IntroducerFound.FirstOrDefault().CIntroducername : string.Empty;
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
        /// The relationship code is written before the list check, so it changes even when the
        /// relationship list is null; only the name lookup depends on the list.
        /// </summary>
        private void leRelationship_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!String.IsNullOrWhiteSpace(leRelationship.Text))
                    {
                        txtRelationship.Text = string.Empty;
                        if (leRelationship != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.CRelationshipcode = !string.IsNullOrWhiteSpace(leRelationship.Text) ? leRelationship.Text : string.Empty;
                                if (_getSortRelation != null)
                                {
                                    List<getRelationshipGroupSC> RelationFound = _getSortRelation.Where(j => j.CRelationshipcode == leRelationship.Text.ToString()).ToList();
                                    if (RelationFound.Count > 0)
                                    {
                                        txtRelationship.Text = RelationFound.FirstOrDefault().CRelationshipname != null ? RelationFound.FirstOrDefault().CRelationshipname : string.Empty;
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
        /// Investor counterpart: the typed code is always stored once the text is non-blank, and
        /// the name is looked up only when the investor list exists.
        /// </summary>
        private void leInvestorCode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!String.IsNullOrWhiteSpace(leInvestorCode.Text))
                    {
                        txtInvestorName.Text = string.Empty;
                        if (leInvestorCode != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.CInvestorcode = !string.IsNullOrWhiteSpace(leInvestorCode.Text) ? leInvestorCode.Text : string.Empty;
                                if (_getSortInvestor != null)
                                {
                                    List<getInvestorGroupSC> InvestorFound = _getSortInvestor.Where(j => j.CInvestorcode == leInvestorCode.Text.ToString()).ToList();
                                    if (InvestorFound.Count > 0)
                                    {
                                        txtInvestorName.Text = InvestorFound.FirstOrDefault().CInvestorname != null ? InvestorFound.FirstOrDefault().CInvestorname : string.Empty;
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
        /// Current dealer counterpart: stores CurDealercode from the editor text and fills
        /// CCurtxtDealerName when the code matches a loaded entry.
        /// </summary>
        private void leCurrDealer_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leCurrDealer.Text.ToString()))
                    {
                        CCurtxtDealerName.Text = string.Empty;
                        if (leDealer != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.CurDealercode = !string.IsNullOrWhiteSpace(leCurrDealer.Text) ? leCurrDealer.Text : string.Empty;
                                if (_getSortCurDealer != null)
                                {
                                    List<getCurDealerMasterSC> CurDlrFound = _getSortCurDealer.Where(j => j.CurDealercode == leCurrDealer.Text.ToString()).ToList();
                                    if (CurDlrFound.Count > 0)
                                    {
                                        CCurtxtDealerName.Text = CurDlrFound.FirstOrDefault().CurDealername != null ? CurDlrFound.FirstOrDefault().CurDealername : string.Empty;
                                        GroupDetailDataContext.CurDealercode = GroupDetailDataContext.CurDealercode;
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Real family counterpart: stores CRealFamilycode from the editor text and fills
        /// CCurtxtRealFamily on a match.
        /// </summary>
        private void leRealFamily_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leRealFamily.Text.ToString()))
                    {
                        CCurtxtRealFamily.Text = string.Empty;
                        if (leRealFamily != null)
                        {
                            if (GroupDetailDataContext != null)
                            {
                                GroupDetailDataContext.CRealFamilycode = !string.IsNullOrWhiteSpace(leRealFamily.Text) ? leRealFamily.Text : string.Empty;
                                if (_getSortRealFamily != null)
                                {
                                    List<getRealFamilyMasterSC> RealFamFound = _getSortRealFamily.Where(j => j.CRealFamilycode == leRealFamily.Text.ToString()).ToList();
                                    if (RealFamFound.Count > 0)
                                    {
                                        CCurtxtRealFamily.Text = RealFamFound.FirstOrDefault().CRealFamilyname != null ? RealFamFound.FirstOrDefault().CRealFamilyname : string.Empty;
                                        GroupDetailDataContext.CRealFamilycode = GroupDetailDataContext.CRealFamilycode;
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region More Events
        
        /// <summary>
        /// Checks a reference-code cell in insert or update mode. Only an empty string triggers
        /// action: the ReferredCode column becomes current and the row edit is cancelled. A null
        /// value skips the check, and a value of spaces has a non-zero length and passes; the
        /// event's validity flag is not set here.
        /// </summary>
        private void Crefcode_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.Value != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        string CrefCode = Convert.ToString(e.Value);
                        int CheqLen = CrefCode.Length;
                        if (CheqLen == 0)
                        {
                            this.grdRefMaster.CurrentColumn = this.grdRefMaster.Columns["ReferredCode"];
                            grVWRefMaster.CancelRowEdit();
                        }
                    }
                }
            }
        }
        #endregion
        /// <summary>
        /// Handles a selection in the family list by name rather than code. Because | binds tighter
        /// than &amp;&amp;, the test reads: record present and state "Inserted" or "Updated". The
        /// selected item's Familyname goes into the record, the name box shows the first family
        /// with that name, and Familycode keeps the value the code handlers stored.
        /// </summary>
        private void leFamily_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtFamilyName.Text = string.Empty;
            if (UserAction.CrudState != null)
            {
                if (GroupDetailDataContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var item = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    string lcFamilyName = string.Empty;
                    if (leFamily != null)
                    {
                        if (item.SelectedItem != null)
                        {
                            lcFamilyName = (item.SelectedItem as ClientFamilyMasterSC).Familyname;
                            GroupDetailDataContext.Familyname = lcFamilyName;

                            List<ClientFamilyMasterSC> FamilyFound = _getSortFamily.Where(j => j.Familyname == lcFamilyName).ToList();
                            if (FamilyFound.Count > 0)
                            {
                                txtFamilyName.Text = FamilyFound.FirstOrDefault().Familyname != null ? FamilyFound.FirstOrDefault().Familyname : string.Empty;
                                GroupDetailDataContext.Familycode = GroupDetailDataContext.Familycode;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Enter on a valid focused row while ReferredName is the current column adds a blank row.
        /// Combined with grVWRefMaster_CellValueChanging moving focus to ReferredName after a code
        /// is chosen, codes can be entered row after row from the keyboard until CreateRow's
        /// twenty-row limit. Other keys, and Enter in other columns, are ignored here.
        /// </summary>
        void grVWRefMaster_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (grdRefMaster.IsValidRowHandle(grVWRefMaster.FocusedRowHandle))
                    {
                        if (e.KeyEventArgs.Key == Key.Return)
                        {
                            if (this.grdRefMaster.CurrentColumn.FieldName == "ReferredName")
                                CreateRow();
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Sub family selection by name: the selected CSubFamilyname is written to the record and
        /// shown; as with family, | is evaluated before &amp;&amp;, so the record must be present
        /// and the state must be insert or update.
        /// </summary>
        private void leSubFamily_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtSubFamilyName.Text = string.Empty;
            if (UserAction.CrudState != null)
            {
                if (GroupDetailDataContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var item = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    string lcSubFamily = string.Empty;
                    if (leSubFamily != null)
                    {
                        if (item.SelectedItem != null)
                        {
                            lcSubFamily = (item.SelectedItem as getSubFamilySC).CSubFamilyname;
                            GroupDetailDataContext.CSubFamilyname = lcSubFamily;

                            List<getSubFamilySC> SubFamilyFound = _getSortSubFamily.Where(j => j.CSubFamilyname == lcSubFamily).ToList();
                            if (SubFamilyFound.Count > 0)
                            {
                                txtSubFamilyName.Text = SubFamilyFound.FirstOrDefault().CSubFamilyname != null ? SubFamilyFound.FirstOrDefault().CSubFamilyname : string.Empty;
                                GroupDetailDataContext.CSubFamilycode = GroupDetailDataContext.CSubFamilycode;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Dealer selection by name: writes CDealername into the record and shows the first dealer
        /// carrying that name, leaving CDealercode as the code handlers set it.
        /// </summary>
        private void leDealer_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtDealerName.Text = string.Empty;
            if (UserAction.CrudState != null)
            {
                if (GroupDetailDataContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var item = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    string lcDealerName = string.Empty;
                    if (leDealer != null)
                    {
                        if (item.SelectedItem != null)
                        {
                            lcDealerName = (item.SelectedItem as getDealerMasterSC).CDealername;
                            GroupDetailDataContext.CDealername = lcDealerName;

                            List<getDealerMasterSC> DealerFound = _getSortDealer.Where(j => j.CDealername == lcDealerName).ToList();
                            if (DealerFound.Count > 0)
                            {
                                txtDealerName.Text = DealerFound.FirstOrDefault().CDealername != null ? DealerFound.FirstOrDefault().CDealername : string.Empty;
                                GroupDetailDataContext.CDealercode = GroupDetailDataContext.CDealercode;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same steps as the other selection handlers, with the state test written with explicit
        /// parentheses and short-circuit ||.
        /// </summary>
        private void leTeamleader_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtTeamleadername.Text = string.Empty;
            if (GroupDetailDataContext != null && UserAction.CrudState != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                var item = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcTeamLeader = string.Empty;
                if (leTeamleader != null)
                {
                    if (item.SelectedItem != null)
                    {
                        lcTeamLeader = (item.SelectedItem as getTeamLeaderSC).CTeamleadername;
                        GroupDetailDataContext.CTeamleadername = lcTeamLeader;

                        List<getTeamLeaderSC> TeamLFound = _getSortTeamleader.Where(j => j.CTeamleadername == lcTeamLeader).ToList();
                        if (TeamLFound.Count > 0)
                        {
                            txtTeamleadername.Text = TeamLFound.FirstOrDefault().CTeamleadername != null ? TeamLFound.FirstOrDefault().CTeamleadername : string.Empty;
                            GroupDetailDataContext.CTeamleadercode = GroupDetailDataContext.CTeamleadercode;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Introducer selection by name: writes CIntroducername and shows the name of the first
        /// introducer that has it.
        /// </summary>
        private void leIntroducer_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtIntroducerName.Text = string.Empty;
            if (GroupDetailDataContext != null && UserAction.CrudState != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
            {
                var item = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcIntroducer = string.Empty;
                if (leIntroducer != null)
                {
                    if (item.SelectedItem != null)
                    {
                        lcIntroducer = (item.SelectedItem as getIntroducerMasterSC).CIntroducername;
                        GroupDetailDataContext.CIntroducername = lcIntroducer;

                        List<getIntroducerMasterSC> IntrdrFound = _getSortIntroducer.Where(j => j.CIntroducername == lcIntroducer).ToList();
                        if (IntrdrFound.Count > 0)
                        {
                            txtIntroducerName.Text = IntrdrFound.FirstOrDefault().CIntroducername != null ? IntrdrFound.FirstOrDefault().CIntroducername : string.Empty;
                            GroupDetailDataContext.CIntroducercode = GroupDetailDataContext.CIntroducercode;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Relationship selection by name: writes CRelationshipname and shows it in
        /// txtRelationship.
        /// </summary>
        private void leRelationship_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtRelationship.Text = string.Empty;
            // | binds tighter than &&, so this reads as record present, state non-null, and state
            // "Inserted" or "Updated"; the comparisons on the right run only after CrudState is
            // known to be non-null.
            if (GroupDetailDataContext != null && UserAction.CrudState != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
            {
                var item = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcRelationShip = string.Empty;
                if (leRelationship != null)
                {
                    if (item.SelectedItem != null)
                    {
                        lcRelationShip = (item.SelectedItem as getRelationshipGroupSC).CRelationshipname;
                        GroupDetailDataContext.CRelationshipname = lcRelationShip;

                        List<getRelationshipGroupSC> RelationFound = _getSortRelation.Where(j => j.CRelationshipname == lcRelationShip).ToList();
                        if (RelationFound.Count > 0)
                        {
                            txtRelationship.Text = RelationFound.FirstOrDefault().CRelationshipname != null ? RelationFound.FirstOrDefault().CRelationshipname : string.Empty;
                            GroupDetailDataContext.CRelationshipcode = GroupDetailDataContext.CRelationshipcode;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Investor selection by name: writes CInvestorname and shows the first investor with that
        /// name.
        /// </summary>
        private void leInvestorCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtInvestorName.Text = string.Empty;
            if (GroupDetailDataContext != null && UserAction.CrudState != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
            {
                var item = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcInvestorName = string.Empty;
                if (leInvestorCode != null)
                {
                    if (item.SelectedItem != null)
                    {
                        lcInvestorName = (item.SelectedItem as getInvestorGroupSC).CInvestorname;
                        GroupDetailDataContext.CInvestorname = lcInvestorName;

                        List<getInvestorGroupSC> GnvtrGrpFound = _getSortInvestor.Where(j => j.CInvestorname == lcInvestorName).ToList();
                        if (GnvtrGrpFound.Count > 0)
                        {
                            txtInvestorName.Text = GnvtrGrpFound.FirstOrDefault().CInvestorname != null ? GnvtrGrpFound.FirstOrDefault().CInvestorname : string.Empty;
                            GroupDetailDataContext.CInvestorcode = GroupDetailDataContext.CInvestorcode;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Current dealer selection by name: writes CurDealername and shows it in
        /// CCurtxtDealerName.
        /// </summary>
        private void leCurrDealer_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            CCurtxtDealerName.Text = string.Empty;
            // Convert.ToString turns a null CrudState into an empty string, so a null state fails
            // both comparisons without a separate null check.
            if (GroupDetailDataContext != null && (Convert.ToString(UserAction.CrudState) == "Inserted" || Convert.ToString(UserAction.CrudState) == "Updated"))
            {
                var item = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcDealerName = string.Empty;
                if (leCurrDealer != null && item.SelectedItem != null)
                {
                    lcDealerName = (item.SelectedItem as getCurDealerMasterSC).CurDealername;
                    GroupDetailDataContext.CurDealername = lcDealerName;

                    List<getCurDealerMasterSC> CurDlrFound = _getSortCurDealer.Where(j => j.CurDealername == lcDealerName).ToList();
                    if (CurDlrFound.Count > 0)
                    {
                        CCurtxtDealerName.Text = CurDlrFound.FirstOrDefault().CurDealername != null ? CurDlrFound.FirstOrDefault().CurDealername : string.Empty;
                        GroupDetailDataContext.CurDealercode = GroupDetailDataContext.CurDealercode;
                    }
                }
            }
        }
        /// <summary>
        /// Real family selection by name: writes CRealFamilyname and shows it in CCurtxtRealFamily,
        /// using the same null-safe state test as the current dealer handler.
        /// </summary>
        private void leRealFamily_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            CCurtxtRealFamily.Text = string.Empty;
            if (GroupDetailDataContext != null && (Convert.ToString(UserAction.CrudState) == "Inserted" || Convert.ToString(UserAction.CrudState) == "Updated"))
            {
                var item = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                string lcRealFamily = string.Empty;
                if (leRealFamily != null && item.SelectedItem != null)
                {
                    lcRealFamily = (item.SelectedItem as getRealFamilyMasterSC).CRealFamilyname;
                    GroupDetailDataContext.CRealFamilyname = lcRealFamily;

                    List<getRealFamilyMasterSC> RealFamFound = _getSortRealFamily.Where(j => j.CRealFamilyname == lcRealFamily).ToList();
                    if (RealFamFound.Count > 0)
                    {
                        CCurtxtRealFamily.Text = RealFamFound.FirstOrDefault().CRealFamilyname != null ? RealFamFound.FirstOrDefault().CRealFamilyname : string.Empty;
                        GroupDetailDataContext.CRealFamilycode = GroupDetailDataContext.CRealFamilycode;
                    }
                }
            }
        }
        #region PartnersUID
        /// <summary>
        /// Checks the partners UID when ctxtPartners loses focus, in any non-empty CrudState. The
        /// value must be all digits and exactly twelve long: "12ab" fails the digit test and an
        /// eleven-digit value fails the length test, each showing a message and clearing the field.
        /// An empty value passes the digit test, since All is true for an empty sequence, and then
        /// fails the length test. A valid value is stored in PartnersUid as a string.
        /// </summary>
        private void Text_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState != "")
                {
                    Control ctrl = (Control)sender;
                    // Only validation raised by loss of focus gets past this test; the string
                    // comparison checks the same source by name.
                    if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && e.UpdateSource.ToString() == "LostFocus")
                    {
                        if (e.Value != null)
                        {
                            if (ctrl is TextEdit)
                            {
                                TextEdit txt = (TextEdit)ctrl;
                                if (txt.Name == "ctxtPartners")
                                {
                                    // char.IsDigit accepts any Unicode decimal digit, not only 0
                                    // to 9, so the digit test passes digits from other scripts as
                                    // well.
                                    if (!e.Value.ToString().All(char.IsDigit))
                                    {
                                        MessageHelper.Show("Enter Valid UID", "Error", ctxtPartners);
                                        ctxtPartners.Text = "";
                                    }
                                    else
                                    {
                                        if (e.Value.ToString().Length == 12)
                                        {
                                            if (GroupDetailDataContext.PartnersUid != e.Value)
                                            {
                                                GroupDetailDataContext.PartnersUid = e.Value.ToString();
                                            }
                                        }
                                        else
                                        {
                                            MessageHelper.Show("UID must be 12 digit", "Error", ctxtPartners);
                                            ctxtPartners.Text = "";
                                        }
                                    }
                                }
                            }

                            else { }
                        }

                        else { }
                    }
                    else { }
                }
            }
        }
        #endregion
        #region IBaseControl Members
        public string GetTitle()
        {
            return "Grouping Details";
        }

        /// <summary>
        /// leFamily receives initial focus; after Dispose this returns null.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return leFamily; }
        }
        /// <summary>
        /// Tears the control down for good. The service client is aborted and detached first, then
        /// lookup and validation handlers are removed while the controls still exist, since the
        /// fields are set to null further down. Lookups, text fields and the grid then lose their
        /// templates, sources and columns, and the lists are cleared and dropped. Any member that
        /// dereferences these fields afterwards throws NullReferenceException, so the instance is
        /// not reusable.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getGroupMasterDetailCompleted -= _MasterProxy_getGroupMasterDetailCompleted;
                _MasterProxy.getGroupingDetailsCompleted -= _MasterProxy_getGroupingDetailsCompleted;
                _MasterProxy = null;
            }

            leDealer.PopupClosed -= leDealer_PopupClosed;
            leFamily.PopupClosed -= leFamily_PopupClosed;
            leIntroducer.PopupClosed -= leIntroducer_PopupClosed;
            leInvestorCode.PopupClosed -= leInvestorCode_PopupClosed;
            leRelationship.PopupClosed -= leRelationship_PopupClosed;
            leSubFamily.PopupClosed -= leSubFamily_PopupClosed;
            leTeamleader.PopupClosed -= leTeamleader_PopupClosed;
            leCurrDealer.PopupClosed -= leCurrDealer_PopupClosed;
            leFamily.EditValueChanged -= leFamily_EditValueChanged;
            leFamily.SelectedIndexChanged -= leFamily_SelectedIndexChanged;
            leFamily.PopupOpened -= PopupOpenedEvent;
            leDealer.EditValueChanged -= leDealer_EditValueChanged;
            leDealer.SelectedIndexChanged -= leDealer_SelectedIndexChanged;
            leSubFamily.EditValueChanged -= leSubFamily_EditValueChanged;
            leSubFamily.SelectedIndexChanged -= leSubFamily_SelectedIndexChanged;
            leTeamleader.EditValueChanged -= leTeamleader_EditValueChanged;
            leTeamleader.SelectedIndexChanged -= leTeamleader_SelectedIndexChanged;
            leIntroducer.EditValueChanged -= leIntroducer_EditValueChanged;
            leIntroducer.SelectedIndexChanged -= leIntroducer_SelectedIndexChanged;
            leRelationship.SelectedIndexChanged -= leRelationship_SelectedIndexChanged;
            leRelationship.EditValueChanged -= leRelationship_EditValueChanged;
            leInvestorCode.EditValueChanged -= leInvestorCode_EditValueChanged;
            leInvestorCode.SelectedIndexChanged -= leInvestorCode_SelectedIndexChanged;
            leCurrDealer.EditValueChanged -= leCurrDealer_EditValueChanged;
            leCurrDealer.SelectedIndexChanged -= leCurrDealer_SelectedIndexChanged;
            leSubFamily.PopupOpened -= PopupOpenedEvent;
            leDealer.PopupOpened -= PopupOpenedEvent;
            leTeamleader.PopupOpened -= PopupOpenedEvent;
            leIntroducer.PopupOpened -= PopupOpenedEvent;
            leRelationship.PopupOpened -= PopupOpenedEvent;
            leInvestorCode.PopupOpened -= PopupOpenedEvent;
            leCurrDealer.PopupOpened -= PopupOpenedEvent;
            ctxtPartners.Validate -= Text_Validate;


            // Chained assignment: null flows from the right through each property, so all eight
            // lookups end with a null popup template; the same pattern clears data contexts,
            // members and sources below.
            leFamily.PopupContentTemplate = leSubFamily.PopupContentTemplate = leDealer.PopupContentTemplate = leTeamleader.PopupContentTemplate = leIntroducer.PopupContentTemplate = leRelationship.PopupContentTemplate = leInvestorCode.PopupContentTemplate = leCurrDealer.PopupContentTemplate = null;

            leFamily.DataContext = leSubFamily.DataContext = leDealer.DataContext = leTeamleader.DataContext = leIntroducer.DataContext = leRelationship.DataContext = leInvestorCode.DataContext = leCurrDealer.DataContext = null;

            leFamily.DisplayMember = leSubFamily.DisplayMember = leDealer.DisplayMember = leTeamleader.DisplayMember = leIntroducer.DisplayMember = leRelationship.DisplayMember = leInvestorCode.DisplayMember = leCurrDealer.DisplayMember = null;

            leFamily.ValueMember = leSubFamily.ValueMember = leDealer.ValueMember = leTeamleader.ValueMember = leIntroducer.ValueMember = leRelationship.ValueMember = leInvestorCode.ValueMember = leCurrDealer.ValueMember = null;

            leFamily.ItemsSource = leSubFamily.ItemsSource = leDealer.ItemsSource = leTeamleader.ItemsSource = leIntroducer.ItemsSource = leRelationship.ItemsSource = leInvestorCode.ItemsSource = leCurrDealer.ItemsSource = null;

            leFamily = leSubFamily = leDealer = leTeamleader = leIntroducer = leRelationship = leInvestorCode = null;

            ctxtNoDirectors.ToolTip = ctxtPartners.ToolTip = null;
            ctxtNoDirectors.Mask = ctxtPartners.Mask = null;
            ctxtNoDirectors.Text = ctxtPartners.Text = txtFamilyName.Text = txtSubFamilyName.Text = txtDealerName.Text = txtTeamleadername.Text = txtIntroducerName.Text = txtRelationship.Text = txtInvestorName.Text = CCurtxtDealerName.Text = null;

            txtFamilyName = txtSubFamilyName = txtDealerName = txtTeamleadername = txtIntroducerName = txtRelationship =
            txtInvestorName = CCurtxtDealerName = ctxtNoDirectors = ctxtPartners = null;

            // Data context, summaries, source and columns are removed before the grid and its view
            // fields are nulled.
            grdRefMaster.DataContext = null;
            grdRefMaster.TotalSummary.Clear();
            grdRefMaster.ItemsSource = null;
            grdRefMaster.Columns.Clear();

            grdRefMaster = null;
            grVWRefMaster = null;


            // Each list is emptied before its field is nulled, so any other reference still held
            // to the same list object also sees no items.
            _getSortCurDealer.Clear();
            _getSortFamily.Clear();
            _getSortSubFamily.Clear();
            _getSortDealer.Clear();
            _getSortTeamleader.Clear();
            _getSortIntroducer.Clear();
            _getSortRelation.Clear();
            _getSortInvestor.Clear();

            ilist1.Clear();
            if (loclientdp != null) {
				loclientdp.Clear();
			}

            _getSortCurDealer = null;
            _getSortFamily = null;
            _getSortSubFamily = null;
            _getSortDealer = null;
            _getSortTeamleader = null;
            _getSortIntroducer = null;
            _getSortRelation = null;
            _getSortInvestor = null;
            ilist1 = null;
            if (loclientdp != null) {
				loclientdp = null;
			}
            _static = null;

            // Generated InitializeComponent returns early while this flag is true; resetting it
            // lets InitializeComponent load the markup again.
            _contentLoaded = false;
            _CurrActionControl = null;
            _CurrCRUDControl = null;

            LayoutRoot = null;
        }

        public void IntializeCRUD()
        {
        }

        #endregion

        #region XamlClass

        /// <summary>
        /// Row shape with reference number, referred code and referred name; every property starts
        /// as an empty string, so it is null only when null is assigned.
        /// </summary>
        public class GridColumnRecord
        {
            string reference = string.Empty;
            string referred = string.Empty;
            string referredn = string.Empty;
            public GridColumnRecord()
            {
                ReferenceCode = string.Empty;
                ReferredCode = string.Empty;
                ReferredName = string.Empty;
            }
            public string ReferenceCode { get { return reference; } set { reference = value; } }
            public string ReferredCode { get { return referred; } set { referred = value; } }
            public string ReferredName { get { return referredn; } set { referredn = value; } }
        }
        /// <summary>
        /// Object the constructor and AddClick set as the whole control's DataContext; name starts
        /// null, nos at 0 and Dateofbirth at DateTime.MinValue until assigned.
        /// </summary>
        public class MyClass
        {
            private DateTime _Dateofbirth;
            private int _Nos;
            private string _Name;

            public string name
            {
                get { return _Name; }
                set { _Name = value; }
            }
            public int nos
            {
                get { return _Nos; }
                set { _Nos = value; }
            }
            public DateTime Dateofbirth
            {
                get { return _Dateofbirth; }
                set { _Dateofbirth = value; }
            }
            public MyClass()
            {

            }
        }
        #endregion
        #endregion
    }
}
