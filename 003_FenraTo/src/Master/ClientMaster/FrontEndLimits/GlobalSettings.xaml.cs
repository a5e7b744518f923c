/*
 * Lets a user pick a set of clients through zone, region, branch, family, subfamily, dealer, team
 * leader, introducer and relation filters, load their margin parameter limits from the master
 * service, overwrite those limits in bulk from per-periodicity template rows, and save the changed
 * rows back. The constructor's mode string, "FT" or "Equate", decides which limits grid is shown,
 * which periodicity code is requested and which grid later steps read. Template rows load at
 * construction into the exchange segment grid. Unticking an "entire" checkbox fetches that lookup
 * list, and closing a lookup popup cascades filtering from zone to region to branch to family,
 * subfamily and dealer. Viewing and saving both serialize rows, compress them, upload them under a
 * random file name, and call the service with that name only after the upload completes; each
 * completion handler detaches itself from the shared proxy or uploader field.
 */
#region Using Directives

using System;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Input;

using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;

using FenraTo.MasterProxy;
using Model;
using AppControls;
using System.Collections.Generic;
using System.Linq;
using TalteTra;
using System.ServiceModel;
using FenraTo.LDErrorWriter;
using FenraTo;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.AddonProxy;
using System.ComponentModel;
using System.Reflection;

#endregion

namespace FenraTo.Master.ClientMaster.FrontEndLimits
{
    /// <summary>
    /// Interaction logic for GlobalSettings.xaml
    /// </summary>
    public partial class GlobalSettings : BaseControl, IBaseControl
    {
        /// <summary>
        /// Helper consulted only by GridColumn_Validate, which passes it the edited value and the
        /// equate grid to decide whether the edit stands.
        /// </summary>
        GlobalSettingHelper oGSHelper = new GlobalSettingHelper();

        /// <summary>
        /// Master lookup lists as last received from the service. The filter methods join against
        /// these and bind them back when a selection is cleared, so they have to keep the
        /// unfiltered rows and must not be replaced by filtered copies.
        /// </summary>
        List<GetSubfamily> _listSubFamily = new List<GetSubfamily>();
        List<GetFamilyMaster> _listFamily = new List<GetFamilyMaster>();
        /// <summary>
        /// Bound directly as the branch lookup's source after the "Branch" load, so ticks made in
        /// the lookup while this list is bound are set on these master rows themselves.
        /// </summary>
        List<GetBranchMaster> _listBranchMaster = new List<GetBranchMaster>();
        List<GetZonalMaster> _listZone = new List<GetZonalMaster>();
        List<GetRegionMaster> _listRegion = new List<GetRegionMaster>();
        List<GetDealerMaster> _listDealerMaster = new List<GetDealerMaster>();

        /// <summary>
        /// One master service client field shared by every request; each request creates a fresh
        /// client and overwrites this reference, so completion handlers and Dispose act on
        /// whichever client was created most recently.
        /// </summary>
        MasterServiceClient proxy = null;
        /// <summary>
        /// The upload in progress; completion and error handlers detach themselves through this
        /// field, so it has to still point at the uploader that raised the event.
        /// </summary>
        Uploader oUploader;

        /// <summary>
        /// Last list bound to the active limits grid by the check, uncheck, template-apply and load
        /// steps.
        /// </summary>
        List<MarginParameterLimits> lgMarginParamLimits = new List<MarginParameterLimits>();

        /// <summary>
        /// Mode string compared against "FT" and "Equate" throughout. The parameterless constructor
        /// keeps "FT" but does not call setDetails, so in that case no template rows load and the
        /// operation bar functions are not wired.
        /// </summary>
        string _loadedForm = "FT";

        #region Global Setting Declaration and Initialisation

        /// <summary>
        /// Comma-joined codes of ticked lookup rows, written by the popup-closed handlers; the
        /// margin query itself reads the lookup Text values rather than these fields.
        /// </summary>
        string selectedBranch = string.Empty;
        string selectedFamily = string.Empty;
        string selectedSubFamily = string.Empty;
        string selectedRegion = string.Empty;
        string selectedTeamLeader = string.Empty;
        string selectedIntroducer = string.Empty;
        string selectedRelation = string.Empty;
        string selectedDealer = string.Empty;
        /// <summary>
        /// Name of the lookup list to fetch next. It is also sent as the call's user state, which
        /// is how proxy_GetGlobalSelectionDetailsCompleted knows which list came back.
        /// </summary>
        string selectionCriteria = string.Empty;
        /// <summary>
        /// Name under which the next upload is stored; refreshData and addData both build it from a
        /// random number and the UTC time of day.
        /// </summary>
        string fileName = string.Empty;
        /// <summary>
        /// Report header, colour field, colour and result text handed to and returned from the
        /// Excel export.
        /// </summary>
        string sRepHdr = string.Empty;
        string lcColorField = string.Empty;
        string lcColor = string.Empty;
        string lcStr = string.Empty;
        /// <summary>
        /// Filter strings built from the lookup texts just before GetMarginDetailsAsync is called.
        /// </summary>
        string branchCode = string.Empty;
        string familyCode = string.Empty;
        string subFamilyCode = string.Empty;
        string tcZonefilter = string.Empty;
        string tcRegionfilter = string.Empty;
        string tcDealerfilter = string.Empty;
        string tcTeamfilter = string.Empty;
        string tcIntrofilter = string.Empty;
        string tcRelationfilter = string.Empty;

        /// <summary>
        /// Rows shown in the shortcut help grid, filled by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;

        #endregion

        #region Local Variables

        /// <summary>
        /// Working reference to the active grid's list. It aliases ItemsSource rather than copying,
        /// so changes to Check or parameter values act on the bound rows directly.
        /// </summary>
        List<MarginParameterLimits> lolist = null;
        List<MarginParameterLimits> loParameter = null;
        List<GetBranchMaster> listBranchMaster = null;
        List<GetBranchMaster> listBranch = null;
        List<GetFamilyMaster> listFilterFamily = null;
        List<GetFamilyMaster> listFamily = null;
        List<GetSubfamily> listSubFamily = null;
        List<GetSubfamily> listfilterSubFamily = null;
        List<GetDealerMaster> listDealer = null;
        List<GetZonalMaster> listSelectedZone = null;
        List<GetRegionMaster> listFilteredRegion = null;
        List<GetBranchMaster> listFilteredBranch = null;
        List<GetRegionMaster> listSelectedRegion = null;
        /// <summary>
        /// Rows to be serialized and uploaded: the ticked template rows in refreshData, or the
        /// changed limit rows in addData.
        /// </summary>
        List<MarginParameterLimits> mParamLimits = null;
        /// <summary>
        /// Rows currently visible in the limits grid, gathered by ChkCheck_Checked when a grid
        /// filter hides some rows.
        /// </summary>
        List<MarginParameterLimits> temp = null;
        List<GetRegionMaster> listRegion = null;
        List<GetTeamLeaderMaster> listTeamLeader = null;
        List<GetIntroducerMaster> listIntroducer = null;
        List<GetRelationshipMaster> listRelation = null;
        /// <summary>
        /// Source and working copy for the drag-and-drop template apply; the copy is what ends up
        /// bound.
        /// </summary>
        List<MarginParameterLimits> listMarginParameters = null;
        List<MarginParameterLimits> listMarginParametersCopy = null;
        List<GetZonalMaster> listZone = null;
        List<GetDealerMaster> listDealerFilter = null;
        /// <summary>
        /// Accumulates the decompressed rows from every part of a GetMarginDetails result before
        /// binding.
        /// </summary>
        List<MarginParameterLimits> listMarginDetailsResult = null;
        List<MarginParameterLimits> listMarginDetails = null;
        /// <summary>
        /// Template rows whose IsSelected flags are cleared after a successful save.
        /// </summary>
        List<MarginParameterLimits> _listRule = null;
        /// <summary>
        /// Add-on service client used only to record the Excel click before an export.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        #endregion

        #region Constructors

        /// <summary>
        /// Builds the control without a mode string, so the mode stays "FT" and only the shortcut
        /// rows are set up.
        /// </summary>
        public GlobalSettings()
        {
            AllowMultipleInstance = false;
            this.InitializeComponent();
            ShortCutBind();
        }


        /// <summary>
        /// Main constructor: stores the mode before setDetails runs, because setDetails reads it to
        /// choose the periodicity code, panel height and visible grid.
        /// </summary>
        public GlobalSettings(string loadedForm)
        {
            
            AllowMultipleInstance = false;
            this.InitializeComponent();
            _loadedForm = loadedForm;
            // Loading stays on until proxy_GetPeriodicityCompleted clears it once the template
            // rows arrive.
            IsLoading = true;
            setDetails();
            ShortCutBind();
        }

        #endregion

        #region Control Events

        /// <summary>
        /// Select-all handler for the limits grid. When every row is visible, every row is ticked;
        /// when a grid filter hides some rows, only the visible rows end up ticked and the rest are
        /// unticked, so a filter acts as a selection.
        /// </summary>
        private void ChkCheck_Checked(object sender, RoutedEventArgs e)
        {
            if (this._loadedForm == "Equate")
            {
                IsLoading = true;

                MarginParameterLimits selectedRow = gvExchangeSegment.FocusedRowData.Row as MarginParameterLimits;
                lolist = new List<MarginParameterLimits>();
                // This assumes the grid is bound to a List of MarginParameterLimits. ItemsSource is
                // null before the first load or after a save clears the grid, and then nothing is
                // ticked.
                lolist = grEquateLimits.ItemsSource as List<MarginParameterLimits>;
                // Nothing is ticked when no list is bound, and the loading flag is cleared before
                // leaving.
                if (lolist == null)
                {
                    IsLoading = false;
                    return;
                }

                // Equal counts mean no filter hides any row, so the cheaper tick-all path is
                // taken.
                if (lolist.Count == grEquateLimits.VisibleRowCount)
                {
                    lolist.ForEach(x => { x.Check = true; });

                    // Binding a new list instance makes the grid rebind and redraw the check boxes
                    // after the flags change.
                    lgMarginParamLimits = new List<MarginParameterLimits>(lolist);

                    grEquateLimits.ItemsSource = lgMarginParamLimits;
                }
                else
                {
                    temp = new List<MarginParameterLimits>();

                    // GetRow takes visible row indexes from 0 to VisibleRowCount - 1, so this
                    // collects exactly the rows the filter lets through.
                    for (int i = 0; i < grEquateLimits.VisibleRowCount; i++)
                    {
                        var item = grEquateLimits.GetRow(i) as MarginParameterLimits;
                        temp.Add(item);
                    }

                    // Each row is ticked when Contains finds it among the visible rows and
                    // unticked otherwise; with 10 rows and a filter showing 3, the result is 3
                    // ticked and 7 unticked.
                    lolist.Select(x => x).ToList().ForEach(y => y.Check = temp.Contains(y) ? true : false);

                    // The same list instance is bound again, so the source is first set to null to
                    // make the grid reload it.
                    grEquateLimits.ItemsSource = null;

                    grEquateLimits.ItemsSource = lolist;
                }

                IsLoading = false;
            }
            else if(this._loadedForm == "FT") 
            {
                IsLoading = true;

                var selectedRow = gvExchangeSegment.FocusedRowData.Row as MarginParameterLimits;
                lolist = new List<MarginParameterLimits>();
                lolist = grFrontEndLimits.ItemsSource as List<MarginParameterLimits>;
                if (lolist == null)
                {
                    IsLoading = false;
                    return;
                }

                if (lolist.Count == grFrontEndLimits.VisibleRowCount)
                {
                    lolist.ForEach(x => { x.Check = true; });

                    lgMarginParamLimits = new List<MarginParameterLimits>(lolist);

                    grFrontEndLimits.ItemsSource = lgMarginParamLimits;
                }
                else
                {
                    temp = new List<MarginParameterLimits>();

                    for (int i = 0; i < grFrontEndLimits.VisibleRowCount; i++)
                    {
                        var item = grFrontEndLimits.GetRow(i) as MarginParameterLimits;
                        temp.Add(item);
                    }

                    lolist.Select(x => x).ToList().ForEach(y => y.Check = temp.Contains(y) ? true : false);

                    grFrontEndLimits.ItemsSource = null;

                    grFrontEndLimits.ItemsSource = lolist;
                }

                IsLoading = false;
            }
        }

        /// <summary>
        /// Clears the Check flag on every row, hidden or visible, in the active mode's grid; no
        /// loading flag is raised here.
        /// </summary>
        private void ChkCheck_Unchecked(object sender, RoutedEventArgs e)
        {
            if (this._loadedForm == "Equate")
            {
                var selectedRow = gvExchangeSegment.FocusedRowData.Row as MarginParameterLimits;
                lolist = new List<MarginParameterLimits>();
                lolist = grEquateLimits.ItemsSource as List<MarginParameterLimits>;
                if (lolist == null) return;

                // Unlike the checked handler, no grid filter is considered: rows hidden by a
                // filter are unticked as well.
                lolist.ForEach(x => { x.Check = false; });

                lgMarginParamLimits = new List<MarginParameterLimits>(lolist);

                grEquateLimits.ItemsSource = lgMarginParamLimits;
            }
            else if (this._loadedForm == "FT")
            {
                var selectedRow = gvExchangeSegment.FocusedRowData.Row as MarginParameterLimits;
                lolist = new List<MarginParameterLimits>();
                lolist = grFrontEndLimits.ItemsSource as List<MarginParameterLimits>;
                if (lolist == null) return;

                lolist.ForEach(x => { x.Check = false; });

                lgMarginParamLimits = new List<MarginParameterLimits>(lolist);

                grFrontEndLimits.ItemsSource = lgMarginParamLimits;
            }
        }


        /// <summary>
        /// Pressing O anywhere in the form applies the ticked templates to the ticked rows; only
        /// the key is tested, so modifiers make no difference.
        /// </summary>
        private void Form_Keydown(object sender, KeyEventArgs e)
        {
            switch (e.Key)
            {
                case Key.O:
                    RefreshData();
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Cell validation for the limits grids. Only the margin and delivery order allowed columns
        /// are checked by the helper, and a failed check sets the cell to 0, cancels the row edit
        /// and reopens the editor. Every edit that passes, including edits to any other column,
        /// marks the row for saving.
        /// </summary>
        private void GridColumn_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            var selectedRow = e.Row as MarginParameterLimits;
            bool validationCheck = true;

            switch (e.Column.Name)
            {
                case "colDeliveryOrderAllowed":
                case "colMarginOrderAllowed":
                    validationCheck = oGSHelper.ValidatTZTAllowed(Convert.ToDouble(e.Value), grEquateLimits);
                    grEquateLimits.CurrentColumn = grEquateLimits.Columns[e.Column.FieldName];
                    // The edited cell is set back to 0 only when the helper check fails.
                    if (!validationCheck)
                        grEquateLimits.SetCellValue(grEquateLimits.View.FocusedRowHandle, grEquateLimits.Columns[e.Column.FieldName], 0);
                    break;
            }

            // validationCheck stays true for any column other than the two listed above.
            if (!validationCheck)
            {
                if (_loadedForm == "FT")
                    grViewFrontEndLimits.CancelRowEdit();
                else if (_loadedForm == "Equate")
                    grViewEquateLimits.CancelRowEdit();

                grViewEquateLimits.ShowEditor(e.Column.FieldName);
            }
            else
            {
                // New clients are marked "I" and all others "U"; addData sends only rows in one of
                // these two states.
                selectedRow.rowState = selectedRow.IsNewClient ? "I" : "U";
            }
        }

        /// <summary>
        /// Committing on every change pushes the edit into the bound row at once, so the row is
        /// already up to date when Check flags or saves read the list.
        /// </summary>
        private void grViewEquateLimits_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            grViewEquateLimits.CommitEditing();
        }

        /// <summary>
        /// Same immediate commit for the front-end grid.
        /// </summary>
        private void grViewFrontEndLimits_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            grViewFrontEndLimits.CommitEditing();
        }


        #endregion

        #region Control Event

        /// <summary>
        /// The view button applies the ticked template rows to the ticked limit rows through
        /// RefreshData.
        /// </summary>
        private void btnBasic_Click(object sender, MouseButtonEventArgs e)
        {
            RefreshData();
        }

        #endregion

        #region Global Setting Control Event

        /// <summary>
        /// Event to handle selection of Branch from Branch Selection Control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lcBrancCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Joins the codes of ticked branches, for example rows A01 and B02 ticked gives
            // "A01,B02", shows them as the lookup text, then narrows family, subfamily and dealer
            // to those branches. With nothing ticked, "entire branch" is ticked again, whose
            // handler resets the branch list.
            if (this.lcBrancCode.ItemsSource == null)
            {
                return;
            }

            listBranch = this.lcBrancCode.ItemsSource as List<GetBranchMaster>;
            selectedBranch = string.Join(",", listBranch.Where(x => x.NSelect).Select(y => y.BRANCHCODE));
            this.lcBrancCode.Text = selectedBranch;
            checkForBranchFilter("");
            if (string.IsNullOrEmpty(selectedBranch)) this.chkBranchSelection.IsChecked = true;
        }

        /// <summary>
        /// Event to handle selection of Group from Group Selection Control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lookupFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // As with the other lookups, nothing is done if the family list has not loaded.
            if (this.lookupFamily.ItemsSource == null)
            {
                return;
            }

            // Joins the ticked family codes into the lookup text; unlike the branch lookup this
            // does not narrow any other list.
            listFamily = this.lookupFamily.ItemsSource as List<GetFamilyMaster>;
            selectedFamily = string.Join(",", listFamily.Where(x => x.NSelect).Select(y => y.OOWNCODE));
            this.lookupFamily.Text = selectedFamily;
            if (string.IsNullOrEmpty(selectedFamily)) this.chkFamilySelection.IsChecked = true;
        }

        /// <summary>
        /// Event to handle selection of SubGroup from SubGroup Selection Control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lookupSubFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Joins the ticked subfamily codes into the lookup text; with none ticked the "entire"
            // box is ticked again, which clears this lookup.
            if (this.lookupSubFamily.ItemsSource == null)
            {
                return;
            }

            listSubFamily = this.lookupSubFamily.ItemsSource as List<GetSubfamily>;
            selectedSubFamily = string.Join(",", listSubFamily.Where(x => x.NSelect).Select(y => y.OOWNCODE));
            this.lookupSubFamily.Text = selectedSubFamily;
            if (string.IsNullOrEmpty(selectedSubFamily)) this.chkSubGroupSelection.IsChecked = true;
        }

        /// <summary>
        /// Event to handle selection of Zone from Zone Selection Control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cbcZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Zones are read from the control's SelectedItems rather than an NSelect flag; the
            // filter narrows regions and branches, and an empty selection ticks "entire zone"
            // again.
            checkForZoneFilter();
            if (this.cbcZone.SelectedItems.Count == 0) this.chkEntireZone.IsChecked = true;
        }

        /// <summary>
        /// Event to handle selection of Region from Region Selection Control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Skipped when the region list has not loaded.
            if (this.lookUpRegion.ItemsSource == null)
            {
                return;
            }

            // Joins the ticked region codes, then narrows the branch list to those regions, or
            // back to the zone level when none are ticked.
            listRegion = this.lookUpRegion.ItemsSource as List<GetRegionMaster>;
            selectedRegion = string.Join(",", listRegion.Where(x => x.NSelect).Select(y => y.CROCODE));
            this.lookUpRegion.Text = selectedRegion;
            checkForRegionFilter();
            if (string.IsNullOrEmpty(selectedRegion)) this.chkEntireRegion.IsChecked = true;
        }

        /// <summary>
        /// Event to handle selection of Team Leader from Team Leader Selection Control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lookUpTeamLeader_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Skipped when the team leader list has not loaded.
            if (this.lookUpTeamLeader.ItemsSource == null)
            {
                return;
            }

            // Team leader codes only go into the lookup text, which becomes the team filter when
            // the margin query is built.
            listTeamLeader = this.lookUpTeamLeader.ItemsSource as List<GetTeamLeaderMaster>;
            selectedTeamLeader = string.Join(",", listTeamLeader.Where(x => x.NSelect).Select(y => y.OOWNCODE));
            this.lookUpTeamLeader.Text = selectedTeamLeader;
            if (string.IsNullOrEmpty(selectedTeamLeader)) this.chkEntireTeam.IsChecked = true;
        }

        /// <summary>
        /// Event to handle selection of Introducer from Introducer Selection Control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lookUpIntroducer_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Skipped when the introducer list has not loaded.
            if (this.lookUpIntroducer.ItemsSource == null)
            {
                return;
            }

            // Introducer codes only go into the lookup text, which becomes the introducer filter
            // when the margin query is built.
            listIntroducer = this.lookUpIntroducer.ItemsSource as List<GetIntroducerMaster>;
            selectedIntroducer = string.Join(",", listIntroducer.Where(x => x.NSelect).Select(y => y.OOWNCODE));
            this.lookUpIntroducer.Text = selectedIntroducer;
            if (string.IsNullOrEmpty(selectedIntroducer)) this.chkEntireIntroducer.IsChecked = true;
        }

        /// <summary>
        /// Event to handle selection of Relation from Relation Selection Control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lookUpRelation_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Nothing is done if the relation popup closes before the relation list has loaded.
            if (this.lookUpRelation.ItemsSource == null)
            {
                return;
            }

            // Relation codes only go into the lookup text, which becomes the relation filter when
            // the margin query is built.
            listRelation = this.lookUpRelation.ItemsSource as List<GetRelationshipMaster>;
            selectedRelation = string.Join(",", listRelation.Where(x => x.NSelect).Select(y => y.OOWNCODE));
            this.lookUpRelation.Text = selectedRelation;
            if (string.IsNullOrEmpty(selectedRelation)) this.chkEntireRelation.IsChecked = true;
        }

        /// <summary>
        /// Event to handle selection of Dealer from Dealer Selection Control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lookUpDealer_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Skipped when the dealer list has not loaded.
            if (this.lookUpDealer.ItemsSource == null)
            {
                return;
            }

            // Dealer codes go into the lookup text, which becomes the dealer filter when the
            // margin query is built.
            listDealer = this.lookUpDealer.ItemsSource as List<GetDealerMaster>;
            selectedDealer = string.Join(",", listDealer.Where(x => x.NSelect).Select(y => y.OOWNCODE));
            this.lookUpDealer.Text = selectedDealer;
            if (string.IsNullOrEmpty(selectedDealer)) this.chkEntireDealer.IsChecked = true;
        }

        #endregion

        #region Check Events

        /// <summary>
        /// Unticking "entire client" requests the branch, zone and region lists in one call, since
        /// the region and branch lookups are only filled by that "Branch" load.
        /// setSelectionCriteria then expands the filter group, or for a tick resets every
        /// sub-filter.
        /// </summary>
        private void chkEntireClient_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (!Convert.ToBoolean(e.NewValue))
            {
                IsLoading = true;
                proxy = ServiceFactory.CreateMasterClient();
                proxy.GetGlobalSelectionDetailsCompleted += new EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
                // "Branch" is passed both as the list name and as the user state that the
                // completion handler switches on.
                proxy.GetGlobalSelectionDetailsAsync("Branch", "Branch");
            }
            setSelectionCriteria(Convert.ToBoolean(e.NewValue));
        }

        /// <summary>
        /// Binds the parameter editor to the focused template row and shows its periodicity in the
        /// panel caption. With no focused row a blank, unselected row is bound so the editor shows
        /// empty values instead of the last row.
        /// </summary>
        void TableView_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            if (e.NewRow != null)
            {
                var row = e.NewRow as MarginParameterLimits;

                // Clearing the data context first makes the editor rebind even when the same row
                // object is set again.
                lgMarginParam.DataContext = null;
                lgMarginParam.DataContext = row;
                panelMarginParameters.Caption = "Margin Parameters - " + row.cPeriodicity;
            }
            else
            {
                var row = new MarginParameterLimits() { IsSelected = false };

                lgMarginParam.DataContext = null;
                lgMarginParam.DataContext = row;
                panelMarginParameters.Caption = "Margin Parameters - " + row.cPeriodicity;
            }
        }

        /// <summary>
        /// Committing the IsSelected tick straight away updates the bound row, which refreshData
        /// and RefreshData then read through Where(x =&gt; x.IsSelected).
        /// </summary>
        private void TableView_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            //need to commit changes immidiatly for rule checkbox..
            if (e.Column.FieldName == "IsSelected") grExchangeSegment.View.CommitEditing();
        }

        /// <summary>
        /// Rebinds the editor after a template row update so it shows the committed values.
        /// </summary>
        void gvExchangeSegment_RowUpdated(object sender, RowEventArgs e)
        {
            var row = e.Row as MarginParameterLimits;
            lgMarginParam.DataContext = null;
            lgMarginParam.DataContext = row;
            panelMarginParameters.Caption = "Margin Parameters - " + row.cPeriodicity;
        }


        #endregion

        #region Drag & Drop Event

        /// <summary>
        /// Dropping a template row on the front-end grid copies its parameters onto every client
        /// row with the same periodicity, checked or not. The work runs on a copy in the background
        /// and the result is bound sorted by client name, then periodicity. Only the first dragged
        /// row is used.
        /// </summary>
        void gridDragDropManagerDetail_Drop(object sender, DevExpress.Xpf.Grid.DragDrop.GridDropEventArgs e)
        {
            IsLoading = true;

            listMarginParameters = this.grFrontEndLimits.ItemsSource as List<MarginParameterLimits>;
            var oParamLimits = e.DraggedRows[0] as MarginParameterLimits;

            // Emptying the grid while the background copy runs keeps the user from editing rows
            // that are being overwritten.
            this.grFrontEndLimits.ItemsSource = null;

            Task.Factory.StartNew(() => 
            {
                // All updates are made on the list returned by ListHelper.copy, and that list is
                // what gets bound afterwards.
                listMarginParametersCopy = ListHelper.copy<MarginParameterLimits>(listMarginParameters);

                listMarginParametersCopy.ForEach(x =>
                {
                    if (x.periodicity == oParamLimits.periodicity)
                    {
                        x.GEMultiplier = oParamLimits.GEMultiplier;
                        x.GrossCheck = oParamLimits.GrossCheck;
                        x.IEMargin = oParamLimits.IEMargin;
                        x.IMMultiplier = oParamLimits.IMMultiplier;
                        x.IncludeMTMP = oParamLimits.IncludeMTMP;
                        x.INPremium = oParamLimits.INPremium;
                        x.MOQuantity = oParamLimits.MOQuantity;
                        x.MOValue = oParamLimits.MOValue;
                        x.MTMOrderMultiplier = oParamLimits.MTMOrderMultiplier;
                        x.NEMultiplier = oParamLimits.NEMultiplier;
                        x.NPMultiplier = oParamLimits.NPMultiplier;
                        x.NQLimit = oParamLimits.NQLimit;
                        x.NSMultiplier = oParamLimits.NSMultiplier;
                        x.POrderMultiplier = oParamLimits.POrderMultiplier;
                        x.RetainMultiplier = oParamLimits.RetainMultiplier;
                        x.SingleTrnLimit = oParamLimits.SingleTrnLimit;
                        x.SingleTrnQty = oParamLimits.SingleTrnQty;
                        x.TurnOverMultiplier = oParamLimits.TurnOverMultiplier;
                        // Rows already marked "I" stay inserts; every other matched row becomes
                        // "U" so the save picks it up.
                        x.rowState = x.rowState == "I" ? "I" : "U";

                        x.BEMultiplier = oParamLimits.BEMultiplier;
                        x.GEAlertPercent1 = oParamLimits.GEAlertPercent1;
                        x.GEAlertPercent2 = oParamLimits.GEAlertPercent2;
                        x.GEAlertPercent3 = oParamLimits.GEAlertPercent3;
                        x.MTMAlertPercent1 = oParamLimits.MTMAlertPercent1;
                        x.MTMAlertPercent2 = oParamLimits.MTMAlertPercent2;
                        x.MTMAlertPercent3 = oParamLimits.MTMAlertPercent3;
                        x.NEAlertPercent1 = oParamLimits.NEAlertPercent1;
                        x.NEAlertPercent2 = oParamLimits.NEAlertPercent2;
                        x.NEAlertPercent3 = oParamLimits.NEAlertPercent3;
                        x.PenAlertPercent1 = oParamLimits.PenAlertPercent1;
                        x.PenAlertPercent2 = oParamLimits.PenAlertPercent2;
                        x.PenAlertPercent3 = oParamLimits.PenAlertPercent3;
                        x.SEAlertPercent1 = oParamLimits.SEAlertPercent1;
                        x.SEAlertPercent2 = oParamLimits.SEAlertPercent2;
                        x.SEAlertPercent3 = oParamLimits.SEAlertPercent3;

                        x.TurnAlertPercent1 = oParamLimits.TurnAlertPercent1;
                        x.TurnAlertPercent2 = oParamLimits.TurnAlertPercent2;
                        x.TurnAlertPercent3 = oParamLimits.TurnAlertPercent3;
                        x.UseMultiplier = oParamLimits.UseMultiplier;
                        x.Multiplier = oParamLimits.Multiplier;

                        // ClientLimit and the MTM, margin-exposure and option inclusion and
                        // multiplier fields are not copied here, whereas RefreshData copies them.
                        x.POValue = oParamLimits.POValue;
                        x.NMarginOrderAllowed = oParamLimits.NMarginOrderAllowed;
                        x.NDeliveryOrderAllowed = oParamLimits.NDeliveryOrderAllowed;
                        x.NMarginPercent = oParamLimits.NMarginPercent;
                        x.NDeliveryPercent = oParamLimits.NDeliveryPercent;
                    }
                });

                // Binding and the loading flag have to be changed on the UI thread, so they are
                // dispatched back from the background task.
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => 
                {
                    this.grFrontEndLimits.ItemsSource = null;
                    this.grFrontEndLimits.ItemsSource = listMarginParametersCopy.OrderBy(x => x.CCLIENTNAME).ThenBy(x => x.cPeriodicity).ToList();
                    IsLoading = false;
                }));
            });

            // Marking the drop handled keeps the grid from also carrying out its own drop of the
            // dragged row.
            e.Handled = true;
        }

        #endregion

        #region Set Dynamic Events

        /// <summary>
        /// Shared handler for the "entire" checkboxes. Ticking one clears that lookup (zone, region
        /// and branch are reset to unticked copies and refiltered). Unticking one shows "(Not
        /// Selected)" and, for family, subfamily, team, introducer, relation and dealer, requests
        /// that list from the service.
        /// </summary>
        void chkEdit_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            CheckEdit chkEdit = sender as CheckEdit;

            if (Convert.ToBoolean(e.NewValue))
            {
                if (chkEdit == chkEntireZone)
                {
                    listZone = this.cbcZone.ItemsSource as List<GetZonalMaster>;
                    // Unticked copies of the zones are kept in listZone; the zone control's
                    // selection is what checkForZoneFilter reads next.
                    listZone = listZone.Select(zone => new GetZonalMaster
                    {
                        CZOCODE = zone.CZOCODE,
                        CZONAME = zone.CZONAME,
                        NSelect = false

                    }).ToList();
                    this.cbcZone.Text = string.Empty;
                    checkForZoneFilter();
                }
                else if (chkEdit == chkEntireRegion)
                {
                    listRegion = this.lookUpRegion.ItemsSource as List<GetRegionMaster>;
                    // Copies the regions with NSelect false and binds them back, which drops every
                    // region tick, then refilters so branches fall back to the zone level.
                    listRegion = listRegion.Select(region => new GetRegionMaster
                    {
                        CROCODE = region.CROCODE,
                        CRONAME = region.CRONAME,
                        CZOCODE = region.CZOCODE,
                        CZONAME = region.CZONAME,
                        NSelect = false

                    }).ToList();
                    this.lookUpRegion.Text = string.Empty;
                    this.lookUpRegion.ItemsSource = listRegion;
                    checkForRegionFilter();
                }
                else if (chkEdit == chkBranchSelection)
                {
                    listBranchMaster = this.lcBrancCode.ItemsSource as List<GetBranchMaster>;
                    this.lcBrancCode.Text = string.Empty;

                    // Branches are copied with NSelect false and rebound, then the branch filter
                    // restores the full family, subfamily and dealer lists because no branch is
                    // ticked any more.
                    listBranchMaster = listBranchMaster.Select(branch => new GetBranchMaster
                    {
                        NSelect = false,
                        BRANCHCODE = branch.BRANCHCODE,
                        BRANCHNAME = branch.BRANCHNAME,
                        CROCODE = branch.CROCODE,
                        CRONAME = branch.CRONAME,
                        CZOCODE = branch.CZOCODE,
                        CZONAME = branch.CZONAME

                    }).ToList();

                    this.lcBrancCode.ItemsSource = listBranchMaster;

                    checkForBranchFilter("");
                }
                else if (chkEdit == chkFamilySelection)
                {
                    // The master family list is emptied, so unticking the box again fetches it
                    // anew from the service.
                    this.lookupFamily.ItemsSource = null;
                    this.lookupFamily.Text = string.Empty;
                    _listFamily.Clear();
                }
                else if (chkEdit == chkSubGroupSelection)
                {
                    this.lookupSubFamily.Text = string.Empty;
                    this.lookupSubFamily.ItemsSource = null;
                    // The master subfamily list is emptied here too, so a later untick refetches
                    // it.
                    _listSubFamily.Clear();
                }
                else if (chkEdit == chkEntireTeam)
                {
                    this.lookUpTeamLeader.Text = string.Empty;
                    this.lookUpTeamLeader.ItemsSource = null;
                }
                else if (chkEdit == chkEntireIntroducer)
                {
                    this.lookUpIntroducer.Text = string.Empty;
                    this.lookUpIntroducer.ItemsSource = null;

                }
                else if (chkEdit == chkEntireRelation)
                {
                    this.lookUpRelation.Text = string.Empty;
                    this.lookUpRelation.ItemsSource = null;

                }
                else if (chkEdit == chkEntireDealer)
                {
                    this.lookUpDealer.Text = string.Empty;
                    this.lookUpDealer.ItemsSource = null;
                    // The dealer master list is emptied as well; team, introducer and relation
                    // keep no master list and only lose their bound source.
                    _listDealerMaster.Clear();
                }
            }
            else
            {
                // Reset so that zone, region and branch, which have no list of their own to fetch,
                // end up with an empty criteria and send no request.
                this.selectionCriteria = string.Empty;

                if (chkEdit == chkFamilySelection)
                {
                    this.selectionCriteria = "Family";
                    // Family and subfamily are kept exclusive: unticking one ticks the other's
                    // "entire" box, and that nested call clears the other lookup without touching
                    // selectionCriteria.
                    this.chkSubGroupSelection.IsChecked = true;
                    this.lookupFamily.Text = "(Not Selected)";
                }
                else if (chkEdit == chkBranchSelection)
                {
                    this.lcBrancCode.Text = "(Not Selected)";
                }
                else if (chkEdit == chkEntireRegion)
                {
                    this.lookUpRegion.Text = "(Not Selected)";
                }

                // A separate if chain, so a zone untick is handled even though the family, branch
                // and region chain above did not match.
                if (chkEdit == chkEntireZone)
                {
                    this.cbcZone.Text = "(Not Selected)";
                }
                else if (chkEdit == chkSubGroupSelection)
                {
                    this.selectionCriteria = "SubFamily";
                    this.lookupSubFamily.Text = "(Not Selected)";
                    this.chkFamilySelection.IsChecked = true;
                }
                else if (chkEdit == chkEntireTeam)
                {
                    this.selectionCriteria = "Team";
                    this.lookUpTeamLeader.Text = "(Not Selected)";
                }
                else if (chkEdit == chkEntireIntroducer)
                {
                    this.selectionCriteria = "Introducer";
                    this.lookUpIntroducer.Text = "(Not Selected)";

                }
                else if (chkEdit == chkEntireRelation)
                {
                    this.selectionCriteria = "Relation";
                    this.lookUpRelation.Text = "(Not Selected)";

                }
                else if (chkEdit == chkEntireDealer)
                {
                    this.selectionCriteria = "Dealer";
                    this.lookUpDealer.Text = "(Not Selected)";
                }

                // Empty for zone, region and branch, because their lists come only from the
                // "Branch" load.
                if (!string.IsNullOrEmpty(selectionCriteria))
                {
                    IsLoading = true;
                    proxy = ServiceFactory.CreateMasterClient();
                    proxy.GetGlobalSelectionDetailsCompleted += new EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
                    // The criteria is passed both as the list name and as the user state that
                    // picks which container entry the completion handler reads.
                    proxy.GetGlobalSelectionDetailsAsync(this.selectionCriteria, this.selectionCriteria);
                }
            }
        }

        #endregion

        #region KeyDown Events

        private void cbcZone_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the zone popup so zones can be chosen from the keyboard.
            if (e.Key == Key.Space)
                this.cbcZone.IsPopupOpen = true;
        }

        #endregion

        #region Custom Methods

        /// <summary>
        /// Right Click check related stuffs are kept here
        /// </summary>
        public void BindCheck()
        {
            // Replaces the editor of the equate grid's first column with a check box editor.
            CheckEditSettings settings = new CheckEditSettings(); 
            this.grEquateLimits.Columns[0].EditSettings = settings;
        }

        /// <summary>
        /// ShortCut information/Help(Available in DevExpress ribbon apps)
        /// </summary>
        void InfoClick()
        {
            // Setting this flag shows the shortcut help rows filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }



        /// <summary>
        /// ShortCut informations
        /// </summary>
        void ShortCutBind()
        {
            // Fills the shortcut help grid with the export, save and refresh keys; only the save
            // row carries the STr4 value.
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "GLOBALCLFRONTENDLIMITEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });


            
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        void setDetails()
        {
            // The parameter editor receives the mode so it can lay itself out for FT or Equate.
            lgMarginParam.loadedForm = this._loadedForm;

            // Requests the template rows: periodicity code 2 for FT and 9 for Equate, the same
            // codes oUploader_FileUploadCompletedMarginDetails sends as the form type. The panel
            // is 190 pixels high for FT and 280 for Equate, and only the Equate mode shows the
            // product name column.
            proxy = ServiceFactory.CreateMasterClient();
            proxy.GetPeriodicityCompleted += new EventHandler<GetPeriodicityCompletedEventArgs>(proxy_GetPeriodicityCompleted);

            if (_loadedForm == "FT")
            {
                proxy.GetPeriodicityAsync(2, null);

                panelMarginParameters.ItemHeight = new GridLength(190, GridUnitType.Pixel);

                grFrontEndLimits.Visibility = Visibility.Visible;
                lyigswpro.Visibility = Visibility.Collapsed;
            }
            else if (_loadedForm == "Equate")
            {
                proxy.GetPeriodicityAsync(9, null);

                panelMarginParameters.ItemHeight = new GridLength(280, GridUnitType.Pixel);

                grEquateLimits.Visibility = Visibility.Visible;
                grExchangeSegment.Columns["productName"].Visible = true;
            }

            // Wires the operation bar. Refresh loads clients through refreshData, Save runs
            // addData, Excel exports and Info shows shortcuts. Each lambda returns true as soon as
            // its work is started, because the work finishes asynchronously.
            _CurrCRUDControl = this.myOperation;
            myOperation.RefreshFunc = () =>
            {
                refreshData();

                return true;
            };

            myOperation.SaveFunc = () =>
            {
                addData();
                return true;
            };

            myOperation.ExcelFunc = () =>
            {
                ExportExcel();
                return true;
            };

            myOperation.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Applies template values. For every ticked template row, each limit row with the same
        /// periodicity and Check set takes all of that template's parameters and is marked for
        /// saving. For example, with one ticked template of periodicity P and five client rows of
        /// P, two of them checked, only those two change and become "U" unless already "I".
        /// </summary>
        public void RefreshData()
        {
            try
            {
                // Returns without raising the loading flag when the active grid has no rows.
                if (_loadedForm == "Equate")
                {
                    if (this.grEquateLimits.ItemsSource == null) return;
                }
                if (_loadedForm == "FT")
                {
                    if (this.grFrontEndLimits.ItemsSource == null) return;
                }

                IsLoading = true;

                lolist = new List<MarginParameterLimits>();

                if (_loadedForm == "Equate")
                    lolist = grEquateLimits.ItemsSource as List<MarginParameterLimits>;
                else if (_loadedForm == "FT")
                    lolist = grFrontEndLimits.ItemsSource as List<MarginParameterLimits>;

                // The template grid must already hold its rows; a null source throws here and ends
                // in the catch below.
                loParameter = (grExchangeSegment.ItemsSource as List<MarginParameterLimits>).Where(x => x.IsSelected).ToList();

                foreach (var item in loParameter)
                {
                    // Both grids are unbound before the rows change; the updated list is rebound
                    // once after the loop.
                    grFrontEndLimits.ItemsSource = null;
                    grEquateLimits.ItemsSource = null;

                    lolist.ForEach(x =>
                    {
                        if (x.periodicity == item.periodicity && x.Check)
                        {
                            x.GEMultiplier = item.GEMultiplier;
                            x.GrossCheck = item.GrossCheck;
                            x.IEMargin = item.IEMargin;
                            x.IMMultiplier = item.IMMultiplier;
                            x.IncludeMTMP = item.IncludeMTMP;
                            x.INPremium = item.INPremium;
                            x.MOQuantity = item.MOQuantity;
                            x.MOValue = item.MOValue;
                            x.MTMOrderMultiplier = item.MTMOrderMultiplier;
                            x.NEMultiplier = item.NEMultiplier;
                            x.NPMultiplier = item.NPMultiplier;
                            x.NQLimit = item.NQLimit;
                            x.NSMultiplier = item.NSMultiplier;
                            x.POrderMultiplier = item.POrderMultiplier;
                            x.RetainMultiplier = item.RetainMultiplier;
                            x.SingleTrnLimit = item.SingleTrnLimit;
                            x.SingleTrnQty = item.SingleTrnQty;
                            x.TurnOverMultiplier = item.TurnOverMultiplier;
                            // Keeps inserts as "I" and turns every other updated row into "U".
                            x.rowState = x.rowState == "I" ? "I" : "U";

                            x.BEMultiplier = item.BEMultiplier;
                            x.GEAlertPercent1 = item.GEAlertPercent1;
                            x.GEAlertPercent2 = item.GEAlertPercent2;
                            x.GEAlertPercent3 = item.GEAlertPercent3;
                            x.MTMAlertPercent1 = item.MTMAlertPercent1;
                            x.MTMAlertPercent2 = item.MTMAlertPercent2;
                            x.MTMAlertPercent3 = item.MTMAlertPercent3;
                            x.NEAlertPercent1 = item.NEAlertPercent1;
                            x.NEAlertPercent2 = item.NEAlertPercent2;
                            x.NEAlertPercent3 = item.NEAlertPercent3;
                            x.PenAlertPercent1 = item.PenAlertPercent1;
                            x.PenAlertPercent2 = item.PenAlertPercent2;
                            x.PenAlertPercent3 = item.PenAlertPercent3;
                            x.SEAlertPercent1 = item.SEAlertPercent1;
                            x.SEAlertPercent2 = item.SEAlertPercent2;
                            x.SEAlertPercent3 = item.SEAlertPercent3;

                            x.TurnAlertPercent1 = item.TurnAlertPercent1;
                            x.TurnAlertPercent2 = item.TurnAlertPercent2;
                            x.TurnAlertPercent3 = item.TurnAlertPercent3;
                            x.UseMultiplier = item.UseMultiplier;
                            x.Multiplier = item.Multiplier;

                            // Beyond the drag-and-drop copy, this also carries ClientLimit and the
                            // MTM, margin-exposure and option settings.
                            x.ClientLimit = item.ClientLimit;
                            x.NMTMLIMITINCLUSION = item.NMTMLIMITINCLUSION;
                            x.NMAREXPLIMITINCLUSION = item.NMAREXPLIMITINCLUSION;
                            x.NOPTIONLIMITINCLUSION = item.NOPTIONLIMITINCLUSION;
                            x.NOPTIONPREMULTIPLIER = item.NOPTIONPREMULTIPLIER;
                            x.NOPTIONWRITERMULTIPLIER = item.NOPTIONWRITERMULTIPLIER;

                            x.POValue = item.POValue;
                            x.NMarginOrderAllowed = item.NMarginOrderAllowed;
                            x.NDeliveryOrderAllowed = item.NDeliveryOrderAllowed;
                            x.NMarginPercent = item.NMarginPercent;
                            x.NDeliveryPercent = item.NDeliveryPercent;
                        }
                    });
                }
                
                // The same list object, now updated, goes back to the grid of the active mode.
                lgMarginParamLimits = lolist;

                if (_loadedForm == "Equate")
                    grEquateLimits.ItemsSource = lgMarginParamLimits;
                else if (_loadedForm == "FT")
                    grFrontEndLimits.ItemsSource = lgMarginParamLimits;

                lolist = null;
                loParameter = null;

                IsLoading = false;
            }
            catch (Exception ex) 
            {
                // Failures are only written to the error log; the user sees no message, and the
                // loading flag is cleared.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

                IsLoading = false;
            }  
        }

        /// <summary>
        /// Set the client selection criteria based on the value obtained from the radio choice.
        /// </summary>
        /// <param name="value"></param>
        void setSelectionCriteria(bool value)
        {
            // A true value collapses the filter group and ticks every "entire" box, each of which
            // fires chkEdit_EditValueChanged and clears its lookup. The texts and zone selection
            // are then cleared. A false value only expands the group; the lists are requested by
            // chkEntireClient_EditValueChanged.
            this.grpEntireClient.IsCollapsed = value;

            if (value)
            {
                chkRecentAddedClient.IsChecked = true;
                chkBranchSelection.IsChecked = true;
                chkFamilySelection.IsChecked = true;
                chkSubGroupSelection.IsChecked = true;
                chkEntireDealer.IsChecked = true;
                chkEntireIntroducer.IsChecked = true;
                chkEntireRegion.IsChecked = true;
                chkEntireRelation.IsChecked = true;
                chkEntireZone.IsChecked = true;
                chkEntireTeam.IsChecked = true;

                this.lcBrancCode.Text = string.Empty;
                this.lookupFamily.Text = string.Empty;
                this.lookupSubFamily.Text = string.Empty;
                this.lookUpDealer.Text = string.Empty;
                this.lookUpIntroducer.Text = string.Empty;
                this.lookUpRegion.Text = string.Empty;
                this.lookUpRelation.Text = string.Empty;
                this.lookUpTeamLeader.Text = string.Empty;
                this.cbcZone.Text = string.Empty;
                this.cbcZone.UnselectAllItems();
            }
        }

        /// <summary>
        /// Method to filter the filter when Branch control is used
        /// </summary>
        /// <param name="filterCriteria"></param>
        void checkForBranchFilter(string filterCriteria)
        {
            // Narrows the family, subfamily and dealer lookups to rows whose branch code matches a
            // ticked branch, or binds the full master lists when no branch is ticked. An empty
            // criteria refreshes all three; "Family", "SubFamily" or "Dealer" refreshes only the
            // list that just arrived. The branch lookup must already have a list bound.
            listBranchMaster = (this.lcBrancCode.ItemsSource as List<GetBranchMaster>).Where(x => x.NSelect).ToList();

            if (filterCriteria == "" || filterCriteria == "Family")
            {
                if (listBranchMaster.Count != 0)
                {
                    // Inner join on branch code: with branches B1 and B2 ticked, a family whose
                    // BRCODE is B3 is dropped. The joined rows are new objects with NSelect false,
                    // so earlier family ticks are lost.
                    listFilterFamily = _listFamily
                                  .Join
                                  (
                                  listBranchMaster,
                                  list => list.BRCODE,
                                  listBranch => listBranch.BRANCHCODE,
                                  (list, listBranch) => new GetFamilyMaster
                                  {
                                      BRCODE = list.BRCODE,
                                      FIBSACCT = list.FIBSACCT,
                                      OOWNCODE = list.OOWNCODE,
                                      NSelect = false,
                                  }
                                  ).ToList();
                    // Setting null first makes the lookup rebind even when an equal list is
                    // assigned.
                    this.lookupFamily.ItemsSource = null;
                    this.lookupFamily.ItemsSource = listFilterFamily;
                }
                else
                {
                    this.lookupFamily.ItemsSource = _listFamily;
                }

                // Shows empty text when "entire family" is ticked and the placeholder when it is
                // not, since the ticks were just reset.
                this.lookupFamily.Text = this.chkFamilySelection.IsChecked == true ? string.Empty : "(Not Selected)";


            }

            if (filterCriteria == "" || filterCriteria == "SubFamily")
            {
                if (listBranchMaster.Count != 0)
                {
                    // Same join for subfamilies, also carrying CINTERESTCODE into the new rows.
                    listfilterSubFamily = _listSubFamily
                                 .Join
                                 (
                                 listBranchMaster,
                                 list => list.BRCODE,
                                 listBranch => listBranch.BRANCHCODE,
                                 (list, listBranch) => new GetSubfamily
                                 {
                                     BRCODE = list.BRCODE,
                                     FIBSACCT = list.FIBSACCT,
                                     OOWNCODE = list.OOWNCODE,
                                     NSelect = false,
                                     CINTERESTCODE = list.CINTERESTCODE
                                 }
                                 ).ToList();

                    this.lookupSubFamily.ItemsSource = null;
                    this.lookupSubFamily.ItemsSource = listfilterSubFamily;
                }
                else
                {
                    this.lookupSubFamily.ItemsSource = _listSubFamily;
                }

                this.lookupSubFamily.Text = this.chkSubGroupSelection.IsChecked == true ? string.Empty : "(Not Selected)";
            }

            if (filterCriteria == "" || filterCriteria == "Dealer")
            {
                if (listBranchMaster.Count != 0)
                {
                    // Same join for dealers; only the fields listed here are copied into the new
                    // rows.
                    listDealerFilter = _listDealerMaster
                                  .Join
                                  (
                                  listBranchMaster,
                                  list => list.BRCODE,
                                  listBranch => listBranch.BRANCHCODE,
                                  (list, listBranch) => new GetDealerMaster
                                  {
                                      OOWNCODE = list.OOWNCODE,
                                      FIBSACCT = list.FIBSACCT,
                                      ADDRESS1 = list.ADDRESS1,
                                      ADDRESS2 = list.ADDRESS2,
                                      ADDRESS3 = list.ADDRESS3,
                                      CITY = list.CITY,
                                      PINCODE = list.PINCODE,
                                      BRCODE = list.BRCODE,
                                      COUNTRY = list.COUNTRY,
                                      CSTATE = list.CSTATE,
                                      CFRONTCODE = list.CFRONTCODE,
                                      CFOFRONTCODE = list.CFOFRONTCODE,
                                      CCURFOFRONTCODE = list.CCURFOFRONTCODE,
                                      NSelect = false,
                                  }
                                  ).ToList();

                    this.lookUpDealer.ItemsSource = null;
                    this.lookUpDealer.ItemsSource = listDealerFilter;
                }
                else
                {
                    this.lookUpDealer.ItemsSource = _listDealerMaster;
                }

                // Dealer text follows the same rule as family and subfamily.
                this.lookUpDealer.Text = this.chkEntireDealer.IsChecked == true ? string.Empty : "(Not Selected)";
            }
        }

        /// <summary>
        /// Method to filter the filter when Zone control is used
        /// </summary>
        void checkForZoneFilter()
        {
            // With no zone selected, the full branch and region lists are bound and the method
            // returns without cascading to family, subfamily and dealer or resetting texts.
            if (this.cbcZone.SelectedItems.Count == 0)
            {
                this.lcBrancCode.ItemsSource = null;
                this.lcBrancCode.ItemsSource = _listBranchMaster;
                this.lookUpRegion.ItemsSource = null;
                this.lookUpRegion.ItemsSource = _listRegion;
                return;
            }

            // Regions and branches are kept when their zone code matches a selected zone, sorted
            // by code, and rebuilt with NSelect false, so earlier region and branch ticks are
            // dropped. Because no branch is then ticked, the cascade below binds the full family,
            // subfamily and dealer lists.
            listSelectedZone = this.cbcZone.SelectedItems.Cast<GetZonalMaster>().ToList();
            //1. Region list		--> filtered by Zone        
            listFilteredRegion = (from region in _listRegion
                                  join zone in listSelectedZone on region.CZOCODE equals zone.CZOCODE
                                  orderby region.CROCODE
                                  select new GetRegionMaster
                                  {
                                      CROCODE = region.CROCODE,
                                      CRONAME = region.CRONAME,
                                      CZOCODE = region.CZOCODE,
                                      CZONAME = region.CZONAME,
                                      NSelect = false

                                  }).ToList();

            //2. Branch list		--> filtered by Zone                        
            listFilteredBranch = (from branch in _listBranchMaster
                                  join zone in listSelectedZone on branch.CZOCODE equals zone.CZOCODE
                                  orderby branch.BRANCHCODE
                                  select new GetBranchMaster
                                  {
                                      NSelect = false,
                                      BRANCHCODE = branch.BRANCHCODE,
                                      BRANCHNAME = branch.BRANCHNAME,
                                      CROCODE = branch.CROCODE,
                                      CRONAME = branch.CRONAME,
                                      CZOCODE = branch.CZOCODE,
                                      CZONAME = branch.CZONAME

                                  }).ToList();

            this.lookUpRegion.ItemsSource = null;
            this.lookUpRegion.ItemsSource = listFilteredRegion;
            this.lcBrancCode.ItemsSource = null;
            this.lcBrancCode.ItemsSource = listFilteredBranch;

            checkForBranchFilter("");

            // Texts are reset to empty or "(Not Selected)" according to the "entire" boxes, since
            // the rebound lists carry no ticks.
            this.lcBrancCode.Text = this.chkBranchSelection.IsChecked == true ? string.Empty : "(Not Selected)";
            this.lookUpRegion.Text = this.chkEntireRegion.IsChecked == true ? string.Empty : "(Not Selected)";
        }

        /// <summary>
        /// Method to filter the filter when Region control is used
        /// </summary>
        void checkForRegionFilter()
        {
            // With no region ticked, branches fall back to the zone filter, or to the full list
            // when no zone is selected either, and no cascade happens. With regions ticked,
            // branches are matched on region code alone, whatever zones are selected, and the
            // cascade resets the family, subfamily and dealer lists.
            listSelectedRegion = (this.lookUpRegion.ItemsSource as List<GetRegionMaster>).Where(x => x.NSelect).ToList();

            if (listSelectedRegion.Count == 0)
            {
                if (this.cbcZone.SelectedItems.Count == 0)
                {
                    this.lcBrancCode.ItemsSource = null;
                    this.lcBrancCode.ItemsSource = _listBranchMaster;
                    return;
                }

                listSelectedZone = this.cbcZone.SelectedItems.Cast<GetZonalMaster>().ToList();

                //2. Branch list		--> filtered by Zone            
                listFilteredBranch = (from branch in _listBranchMaster
                                      join zone in listSelectedZone on branch.CZOCODE equals zone.CZOCODE
                                      orderby branch.BRANCHCODE
                                      select new GetBranchMaster
                                      {
                                          NSelect = false,
                                          BRANCHCODE = branch.BRANCHCODE,
                                          BRANCHNAME = branch.BRANCHNAME,
                                          CROCODE = branch.CROCODE,
                                          CRONAME = branch.CRONAME,
                                          CZOCODE = branch.CZOCODE,
                                          CZONAME = branch.CZONAME

                                      }).ToList();

                this.lcBrancCode.ItemsSource = null;
                this.lcBrancCode.ItemsSource = listFilteredBranch;
            }
            else
            {
                listFilteredBranch = (from branch in _listBranchMaster
                                      join region in listSelectedRegion on branch.CROCODE equals region.CROCODE
                                      orderby branch.BRANCHCODE
                                      select new GetBranchMaster
                                      {
                                          NSelect = false,
                                          BRANCHCODE = branch.BRANCHCODE,
                                          BRANCHNAME = branch.BRANCHNAME,
                                          CROCODE = branch.CROCODE,
                                          CRONAME = branch.CRONAME,
                                          CZOCODE = branch.CZOCODE,
                                          CZONAME = branch.CZONAME

                                      }).ToList();

                this.lcBrancCode.ItemsSource = null;
                this.lcBrancCode.ItemsSource = listFilteredBranch;

                checkForBranchFilter("");

                this.lcBrancCode.Text = this.chkBranchSelection.IsChecked == true ? string.Empty : "(Not Selected)";
            }
        }

        /// <summary>
        /// Common method to refresh the client data when view button is clicked anf populate the equit level 1 parameters.
        /// </summary>
        void refreshData()
        {
            // Starts the client load. At least one template row must be ticked; those rows are
            // serialized, compressed and uploaded, and oUploader_FileUploadCompletedMarginDetails
            // then asks the service for the matching clients. The template grid has to hold its
            // rows, or the Where call throws.
            mParamLimits = new List<MarginParameterLimits>();
            mParamLimits = grExchangeSegment.ItemsSource as List<MarginParameterLimits>;
            mParamLimits = mParamLimits.Where(x => x.IsSelected).ToList();

            if (mParamLimits.Count == 0)
            {
                AppControls.MessageHelper.Show("Select At least one exchange to continue", "Required");
                return;
            }

            Random random = new Random();
            // The file name is a random number from 1 to 999999 followed by the UTC time of day
            // without ':' and '.'; 48213 at 09:15:02.1234567 gives "482130915021234567.txt".
            this.fileName = string.Format("{0}{1}", random.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            byte[] bytes = ServerSerialization.Client.Serialize(mParamLimits);
            byte[] compressBytes = DeCompressor.GetCompressedByteArray(bytes);

            oUploader = new Uploader(this.fileName, compressBytes);
            oUploader.UploadError += new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
            oUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompletedMarginDetails);
            oUploader.StartUpload();
            // Loading is raised after the upload starts and cleared by the upload error or
            // completion handlers.
            IsLoading = true;
        }

        /// <summary>
        /// Called when save button is clicked. Client can only be added when client is not null.
        /// </summary>
        void addData()
        {
            // Saves the active grid's changed rows. Collecting and serializing run in the
            // background, while the uploader is created and started on the UI thread; when the
            // upload completes, InsertMarginDetails is called with the uploaded file name.
            StartLoadingPanel("Collecting Records..");

            IsLoading = true;

            mParamLimits = null;

            if (_loadedForm == "FT")
                mParamLimits = this.grFrontEndLimits.ItemsSource as List<MarginParameterLimits>;
            else if (_loadedForm == "Equate")
                mParamLimits = grEquateLimits.ItemsSource as List<MarginParameterLimits>;

            Task.Factory.StartNew(() =>
            {
                try
                {
                    // Only a null or empty grid stops here. A grid whose rows are all unchanged
                    // goes on to upload an empty list, since the "I"/"U" filter runs afterwards.
                    if (mParamLimits == null || mParamLimits.Count == 0)
                    {
                        MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                        {
                            AppControls.MessageHelper.Show("No New Data found to add", "Data Not Found");
                            IsLoading = false;
                        }));
                    }
                    else
                    {
                        // Only rows marked by validation, drag-and-drop or template apply are
                        // sent.
                        mParamLimits = mParamLimits.Where(x => x.rowState == "I" || x.rowState == "U").ToList();

                        Random random = new Random();
                        this.fileName = string.Format("{0}{1}", random.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                        byte[] bytes = ServerSerialization.Client.Serialize(mParamLimits);
                        byte[] compressByte = DeCompressor.GetCompressedByteArray(bytes);

                        // The uploader is created and started through the dispatcher, so its
                        // events are wired on the UI thread.
                        MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                        {
                            oUploader = new Uploader(fileName, compressByte);
                            oUploader.UploadError += new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
                            oUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
                            oUploader.StartUpload();
                        }));
                    }
                }
                catch (Exception ex)
                {
                    // Any exception in collecting or serializing is shown to the user and clears
                    // the loading flag.
                    MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                    {
                        AppControls.MessageHelper.Show(ex.Message);
                        IsLoading = false;
                    }));
                }
            });
        }

        /// <summary>
        /// Called to export datas in equit grid to a excel file.
        /// </summary>
        void ExportExcel()
        {
            // Records the Excel click with the add-on service, then exports the active grid to a
            // spreadsheet. Any mode other than "FT" exports the equate grid. A new completion
            // handler is attached for each export and detaches itself when the call completes.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

            if (_loadedForm == "FT")
            {
                if (grFrontEndLimits.ItemsSource != null)
                {
                    mOptionHistory.OptionHistoryAsync("Master", "Client Master - Front End Limits - FT Global Setting  - Excel Click", 1678);
                    this.Cursor = Cursors.Wait;

                    sRepHdr = "Margin Parameters Limit";
                    lcColorField = string.Empty;
                    lcColor = string.Empty;

                    // The result text has its "99~" and "01~" markers removed before it is shown;
                    // an empty result shows no message.
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grFrontEndLimits, "FrontEndLimits.xml", "MarginParameters", sRepHdr, CurrentCompany.Telnofen, lcColorField, lcColor, AppResources.XLVersion);

                    if (lcStr != "")
                    {
                        AppControls.MessageHelper.Show(lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    // Nothing is exported and no history is recorded when the grid has no bound
                    // rows.
                    AppControls.MessageHelper.Show("Data Not Found to Export", "Not Found");
                }
            }
            else
            {
                if (grEquateLimits.ItemsSource != null)
                {
                    mOptionHistory.OptionHistoryAsync("Master", "Client Master - Front End Limits - Equit Global Setting  - Excel Click", 2114);
                    this.Cursor = Cursors.Wait;

                    sRepHdr = "Margin Parameters Limit";
                    lcColorField = string.Empty;
                    lcColor = string.Empty;

                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grEquateLimits, "EquitFrontEndLimits.xml", "MarginParameters", sRepHdr, CurrentCompany.Telnofen, lcColorField, lcColor, AppResources.XLVersion);

                    if (lcStr != "")
                    {
                        AppControls.MessageHelper.Show(lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    AppControls.MessageHelper.Show("Data Not Found to Export", "Not Found");
                }
            }
        }

        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Detaches the handler attached in ExportExcel, so repeated exports do not stack
            // handlers on the same client.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        #endregion

        #region Event Handlings

        void proxy_GetPeriodicityCompleted(object sender, GetPeriodicityCompletedEventArgs e)
        {
            // Loading is cleared before the result is checked, so a failed load also releases the
            // form.
            IsLoading = false;
            proxy.GetPeriodicityCompleted -= new EventHandler<GetPeriodicityCompletedEventArgs>(proxy_GetPeriodicityCompleted);
            listMarginDetailsResult = new List<MarginParameterLimits>();
            
            // The template grid is bound only when the call succeeded and the payload
            // decompressed; otherwise it keeps its previous rows.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<MarginParameterLimits>>(e.Result, out listMarginDetailsResult))
            {
                grExchangeSegment.ItemsSource = listMarginDetailsResult;
            }
        }

        /// <summary>
        /// Handler to close the LoadingPanel and proceed with the rest of the view function on completion of GetMarginDetails.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void proxy_GetMarginDetailsCompleted(object sender, GetMarginDetailsCompletedEventArgs e)
        {
            // Both grids are emptied first so no stale rows remain while the new result is
            // processed.
            grFrontEndLimits.ItemsSource = null;
            grEquateLimits.ItemsSource = null;

            proxy.GetMarginDetailsCompleted -= new EventHandler<GetMarginDetailsCompletedEventArgs>(proxy_GetMarginDetailsCompleted);
            listMarginDetailsResult = new List<MarginParameterLimits>();

            // The result is a set of compressed parts. Each is decompressed in the background and
            // appended, then on the UI thread the new clients take the focused template's values
            // and the whole list is bound. On error only the loading flag is cleared.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                Task.Factory.StartNew(() =>
                {
                    foreach (clsZipFile listZip in e.Result)
                    {
                        listMarginDetails = new List<MarginParameterLimits>();
                        // Each part decompresses into a fresh list that is appended to the running
                        // result.
                        DeCompressor.Execute<List<MarginParameterLimits>>(listZip, out listMarginDetails);

                        listMarginDetailsResult.AddRange(listMarginDetails);
                    }

                    MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                    {
                        if (listMarginDetailsResult.Count != 0)
                        {
                            //Pass Selected Parameter

                            lolist = new List<MarginParameterLimits>();
                            // New clients are picked out so they can be given the focused
                            // template's parameters before anything is shown.
                            lolist = (listMarginDetailsResult.Where(x => x.IsNewClient)).ToList();

                            if (lolist.Count > 0)
                            {
                                // A local that hides the field of the same name: only the focused
                                // template row is used here, not the ticked ones.
                                var loParameter = gvExchangeSegment.FocusedRowData.Row as MarginParameterLimits;

                                grFrontEndLimits.ItemsSource = null;

                                // These rows are the same objects held in listMarginDetailsResult,
                                // so the copied values appear in whichever grid the full result is
                                // bound to below.
                                lolist.ForEach(x =>
                                    {
                                        if (x.periodicity == loParameter.periodicity)
                                        {
                                            x.GEMultiplier = loParameter.GEMultiplier;
                                            x.GrossCheck = loParameter.GrossCheck;
                                            x.IEMargin = loParameter.IEMargin;
                                            x.IMMultiplier = loParameter.IMMultiplier;
                                            x.IncludeMTMP = loParameter.IncludeMTMP;
                                            x.INPremium = loParameter.INPremium;
                                            x.MOQuantity = loParameter.MOQuantity;
                                            x.MOValue = loParameter.MOValue;
                                            x.MTMOrderMultiplier = loParameter.MTMOrderMultiplier;
                                            x.NEMultiplier = loParameter.NEMultiplier;
                                            x.NPMultiplier = loParameter.NPMultiplier;
                                            x.NQLimit = loParameter.NQLimit;
                                            x.NSMultiplier = loParameter.NSMultiplier;
                                            x.POrderMultiplier = loParameter.POrderMultiplier;
                                            x.RetainMultiplier = loParameter.RetainMultiplier;
                                            x.SingleTrnLimit = loParameter.SingleTrnLimit;
                                            x.SingleTrnQty = loParameter.SingleTrnQty;
                                            x.TurnOverMultiplier = loParameter.TurnOverMultiplier;
                                            x.rowState = x.rowState == "I" ? "I" : "U";

                                            x.BEMultiplier = loParameter.BEMultiplier;
                                            x.GEAlertPercent1 = loParameter.GEAlertPercent1;
                                            x.GEAlertPercent2 = loParameter.GEAlertPercent2;
                                            x.GEAlertPercent3 = loParameter.GEAlertPercent3;
                                            x.MTMAlertPercent1 = loParameter.MTMAlertPercent1;
                                            x.MTMAlertPercent2 = loParameter.MTMAlertPercent2;
                                            x.MTMAlertPercent3 = loParameter.MTMAlertPercent3;
                                            x.NEAlertPercent1 = loParameter.NEAlertPercent1;
                                            x.NEAlertPercent2 = loParameter.NEAlertPercent2;
                                            x.NEAlertPercent3 = loParameter.NEAlertPercent3;
                                            x.PenAlertPercent1 = loParameter.PenAlertPercent1;
                                            x.PenAlertPercent2 = loParameter.PenAlertPercent2;
                                            x.PenAlertPercent3 = loParameter.PenAlertPercent3;
                                            x.SEAlertPercent1 = loParameter.SEAlertPercent1;
                                            x.SEAlertPercent2 = loParameter.SEAlertPercent2;
                                            x.SEAlertPercent3 = loParameter.SEAlertPercent3;

                                            x.TurnAlertPercent1 = loParameter.TurnAlertPercent1;
                                            x.TurnAlertPercent2 = loParameter.TurnAlertPercent2;
                                            x.TurnAlertPercent3 = loParameter.TurnAlertPercent3;
                                            x.UseMultiplier = loParameter.UseMultiplier;
                                            x.Multiplier = loParameter.Multiplier;

                                            x.ClientLimit = loParameter.ClientLimit;
                                            x.NMTMLIMITINCLUSION = loParameter.NMTMLIMITINCLUSION;
                                            x.NMAREXPLIMITINCLUSION = loParameter.NMAREXPLIMITINCLUSION;
                                            x.NOPTIONLIMITINCLUSION = loParameter.NOPTIONLIMITINCLUSION;
                                            x.NOPTIONPREMULTIPLIER = loParameter.NOPTIONPREMULTIPLIER;
                                            x.NOPTIONWRITERMULTIPLIER = loParameter.NOPTIONWRITERMULTIPLIER;

                                            x.POValue = loParameter.POValue;
                                            x.NMarginOrderAllowed = loParameter.NMarginOrderAllowed;
                                            x.NDeliveryOrderAllowed = loParameter.NDeliveryOrderAllowed;
                                            x.NMarginPercent = loParameter.NMarginPercent;
                                            x.NDeliveryPercent = loParameter.NDeliveryPercent;
                                        }
                                    });

                                lgMarginParamLimits = new List<MarginParameterLimits>(lolist);

                                grEquateLimits.ItemsSource = lgMarginParamLimits;

                                lolist = null;
                                loParameter = null;
                            }

                            // FT rows are bound sorted by client name, then periodicity; Equate
                            // rows are bound in the order the service returned.
                            if (_loadedForm == "FT")
                                grFrontEndLimits.ItemsSource = listMarginDetailsResult.OrderBy(x => x.CCLIENTNAME).ThenBy(x => x.cPeriodicity).ToList();
                            else if (_loadedForm == "Equate")
                                grEquateLimits.ItemsSource = listMarginDetailsResult;
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("No Data found for selected Criteria.", "Data Not Found");
                        }

                        IsLoading = false;
                    }));
                });
            }
            else
            {
                IsLoading = false;
            }
        }

        /// <summary>
        /// Handler to close the loading panel on completion InsertMarginDetailsCompleted.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void proxy_InsertMarginDetailsCompleted(object sender, InsertMarginDetailsCompletedEventArgs e)
        {
            // Detaches itself, clears loading and sets the operation bar back to its Refresh state
            // whether or not the save succeeded.
            proxy.InsertMarginDetailsCompleted -= new EventHandler<InsertMarginDetailsCompletedEventArgs>(proxy_InsertMarginDetailsCompleted);

            IsLoading = false;
            this.myOperation.CurrButtonState = ButtonType.Refresh;

            // On success the transaction is committed, the server's message is shown, the editor
            // and both grids are cleared and every template is unticked. On error the grids keep
            // their edits.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                myOperation.CommitTransaction();
                AppControls.MessageHelper.Show(e.Result.ToString(), "Completed");

                lgMarginParam.DataContext = null;
                this.grEquateLimits.ItemsSource = null;
                this.grFrontEndLimits.ItemsSource = null;

                _listRule = grExchangeSegment.ItemsSource as List<MarginParameterLimits>;
                foreach (var item in _listRule)
                {
                    item.IsSelected = false;
                }

                // A new list instance is bound so the grid redraws the cleared IsSelected ticks.
                grExchangeSegment.ItemsSource = new List<MarginParameterLimits>(_listRule);
            }
        }

        void proxy_GetGlobalSelectionDetailsCompleted(object sender, GetGlobalSelectionDetailsCompletedEventArgs e)
        {
            // Reads lists from the returned containers by position: 0 branch, 1 family, 2
            // subfamily, 3 zone, 4 region, 5 team leader, 6 introducer, 7 relation, 8 dealer. The
            // user state chooses which entries are read. Loading is cleared even when the call
            // fails.
            proxy.GetGlobalSelectionDetailsCompleted -= new EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);

            List<ListContainer> listGlobleSelection = new List<ListContainer>();

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out listGlobleSelection))
            {
                if (e.UserState.ToString() == "Branch")
                {
                    // Each list is stored as the master and bound as the lookup source in one
                    // chained assignment, so the lookup starts with the master objects themselves.
                    this.lcBrancCode.ItemsSource = _listBranchMaster = DeCompressor.Execute<List<GetBranchMaster>>(listGlobleSelection[0].ListItem);
                    this.cbcZone.ItemsSource = _listZone = DeCompressor.Execute<List<GetZonalMaster>>(listGlobleSelection[3].ListItem);
                    this.lookUpRegion.ItemsSource = _listRegion = DeCompressor.Execute<List<GetRegionMaster>>(listGlobleSelection[4].ListItem);
                }

                if (e.UserState.ToString() == "Family")
                {
                    // Family and subfamily are stored as masters and then passed through the
                    // branch filter, so only families of ticked branches are offered.
                    _listFamily = DeCompressor.Execute<List<GetFamilyMaster>>(listGlobleSelection[1].ListItem);
                    checkForBranchFilter("Family");
                }

                if (e.UserState.ToString() == "SubFamily")
                {
                    _listSubFamily = DeCompressor.Execute<List<GetSubfamily>>(listGlobleSelection[2].ListItem);
                    checkForBranchFilter("SubFamily");
                }

                if (e.UserState.ToString() == "Team")
                {
                    // Team, introducer and relation lists are bound directly, with no branch
                    // filtering.
                    var listTeam = DeCompressor.Execute<List<GetTeamLeaderMaster>>(listGlobleSelection[5].ListItem);
                    this.lookUpTeamLeader.ItemsSource = null;
                    this.lookUpTeamLeader.ItemsSource = listTeam;
                }

                if (e.UserState.ToString() == "Introducer")
                {
                    var listIntroducer = DeCompressor.Execute<List<GetIntroducerMaster>>(listGlobleSelection[6].ListItem);
                    this.lookUpIntroducer.ItemsSource = null;
                    this.lookUpIntroducer.ItemsSource = listIntroducer;
                }

                if (e.UserState.ToString() == "Relation")
                {
                    var listRelation = DeCompressor.Execute<List<GetRelationshipMaster>>(listGlobleSelection[7].ListItem);
                    this.lookUpRelation.ItemsSource = null;
                    this.lookUpRelation.ItemsSource = listRelation;
                }

                if (e.UserState.ToString() == "Dealer")
                {
                    // Dealers are stored as the master and narrowed by the ticked branches.
                    _listDealerMaster = DeCompressor.Execute<List<GetDealerMaster>>(listGlobleSelection[8].ListItem);
                    checkForBranchFilter("Dealer");
                }
            }

            IsLoading = false;
        }

        /// <summary>
        /// After the template rows have uploaded, builds the client filters and requests the
        /// matching margin details with the uploaded file's name. A failed upload only clears the
        /// loading flag.
        /// </summary>
        void oUploader_FileUploadCompletedMarginDetails(object sender, UploadItemEventArgs e)
        {
            oUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompletedMarginDetails);

            if (e.ItemInfo.State == UploadDataState.Uploaded)
            {
                proxy = ServiceFactory.CreateMasterClient();
                proxy.GetMarginDetailsCompleted += new EventHandler<GetMarginDetailsCompletedEventArgs>(proxy_GetMarginDetailsCompleted);

                // Lookup texts are passed as the codes, for example "A01,B02"; "(All Selected)"
                // becomes an empty string, while "(Not Selected)" is passed unchanged.
                branchCode = this.lcBrancCode.Text == "(All Selected)" ? string.Empty : this.lcBrancCode.Text;
                familyCode = this.lookupFamily.Text == "(All Selected)" ? string.Empty : this.lookupFamily.Text;
                subFamilyCode = this.lookupSubFamily.Text == "(All Selected)" ? string.Empty : this.lookupSubFamily.Text;

                // Each "entire" flag becomes 1 when ticked and 0 when unticked; a null IsChecked
                // also converts to 0.
                int tcZFilter = Convert.ToInt16(chkEntireZone.IsChecked);
                tcZonefilter = this.cbcZone.Text == "(All Selected)" ? string.Empty : this.cbcZone.Text;

                int tcRegionFilter = Convert.ToInt16(chkEntireRegion.IsChecked);
                tcRegionfilter = this.lookUpRegion.Text == "(All Selected)" ? string.Empty : this.lookUpRegion.Text;

                int tcbranchFilter = Convert.ToInt16(chkBranchSelection.IsChecked);
                int tcFMFilter = Convert.ToInt16(chkFamilySelection.IsChecked);

                int tcDFilter = Convert.ToInt16(chkEntireDealer.IsChecked);
                tcDealerfilter = this.lookUpDealer.Text == "(All Selected)" ? string.Empty : this.lookUpDealer.Text;

                int tcTeamFilter = Convert.ToInt16(chkEntireTeam.IsChecked);
                tcTeamfilter = this.lookUpTeamLeader.Text == "(All Selected)" ? string.Empty : this.lookUpTeamLeader.Text;

                int tcIntroFilter = Convert.ToInt16(chkEntireIntroducer.IsChecked);
                tcIntrofilter = this.lookUpIntroducer.Text == "(All Selected)" ? string.Empty : this.lookUpIntroducer.Text;

                int tcRelationFilter = Convert.ToInt16(chkEntireRelation.IsChecked);
                tcRelationfilter = this.lookUpRelation.Text == "(All Selected)" ? string.Empty : this.lookUpRelation.Text;

                int tcSGFilter = Convert.ToInt16(chkSubGroupSelection.IsChecked);

                // Form type 2 for FT and 9 for Equate, matching the periodicity codes requested in
                // setDetails; any other mode sends 0.
                int formtype = 0;

                if (_loadedForm == "FT")
                    formtype = 2;
                else if (_loadedForm == "Equate")
                    formtype = 9;

                // The check box value is converted to a short, so a null value is sent as 0.
                short isIgnoe = Convert.ToInt16(chkIgSoftProvider.EditValue);

                // The uploaded file name is the first argument, which is how the service receives
                // the selected template rows sent by refreshData.
                proxy.GetMarginDetailsAsync(e.ItemInfo.Name, "", tcZFilter, tcZonefilter, tcRegionFilter, tcRegionfilter,
                                        tcbranchFilter, branchCode, tcFMFilter, familyCode, tcDFilter, tcDealerfilter, tcTeamFilter, tcTeamfilter,
                                        tcIntroFilter, tcIntrofilter, tcRelationFilter, tcRelationfilter, tcSGFilter, subFamilyCode, formtype, isIgnoe);
            }
            else
            {
                IsLoading = false;
            }
        }

        /// <summary>
        /// Save path: after the changed rows have uploaded, asks the service to insert them,
        /// passing the mode string itself rather than a numeric code.
        /// </summary>
        void oUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            oUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);

            if (e.ItemInfo.State == UploadDataState.Uploaded)
            {
                LoadingText = "Adding Records..";
                proxy = ServiceFactory.CreateMasterClient();
                proxy.InsertMarginDetailsCompleted += new EventHandler<InsertMarginDetailsCompletedEventArgs>(proxy_InsertMarginDetailsCompleted);
                proxy.InsertMarginDetailsAsync(e.ItemInfo.Name, this._loadedForm);
            }
            else
            {
                IsLoading = false;
            }
        }

        private void oUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Clears loading, detaches this error handler from the current uploader and shows the
            // upload's message.
            IsLoading = false;
            oUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);

            AppControls.MessageHelper.Show(e.Message);
        }


        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Get Title for the current User Control
        /// </summary>
        /// <returns>Title for the current User Control</returns>
        public string GetTitle()
        {
            // Any mode other than "FT" is titled as the Equate form.
            return _loadedForm == "FT" ? "FT Front End Limits" : "Equate Front End Limits";
        }

        #endregion

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The "entire client" check box gets focus first, since the filter selection starts
            // there.
            get { return this.chkEntireClient; }
        }

        public void Dispose()
        {
            // Aborts the most recent service client and detaches every completion handler from it
            // before dropping the reference; earlier clients created for finished calls are not
            // held here.
            if (proxy != null)
            {
                proxy.Abort();
                proxy.GetPeriodicityCompleted -= new EventHandler<GetPeriodicityCompletedEventArgs>(proxy_GetPeriodicityCompleted);
                proxy.GetMarginDetailsCompleted -= new EventHandler<GetMarginDetailsCompletedEventArgs>(proxy_GetMarginDetailsCompleted);
                proxy.InsertMarginDetailsCompleted -= new EventHandler<InsertMarginDetailsCompletedEventArgs>(proxy_InsertMarginDetailsCompleted);
                proxy.GetGlobalSelectionDetailsCompleted -= new EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
                proxy = null;
            }

            // Detaches the popup, key, grid and check box handlers from the controls before those
            // controls are released below.
            lcBrancCode.PopupClosed -= new ClosePopupEventHandler(lcBrancCode_PopupClosed);
            lookupFamily.PopupClosed -= new ClosePopupEventHandler(lookupFamily_PopupClosed);
            lookupSubFamily.PopupClosed -= new ClosePopupEventHandler(lookupSubFamily_PopupClosed);
            lookUpRegion.PopupClosed -= new ClosePopupEventHandler(leRegion_PopupClosed);
            lookUpTeamLeader.PopupClosed -= new ClosePopupEventHandler(lookUpTeamLeader_PopupClosed);
            lookUpIntroducer.PopupClosed -= new ClosePopupEventHandler(lookUpIntroducer_PopupClosed);
            lookUpRegion.PopupClosed -= new ClosePopupEventHandler(lookUpRelation_PopupClosed);
            lookUpDealer.PopupClosed -= new ClosePopupEventHandler(lookUpDealer_PopupClosed);
            lookUpRelation.PopupClosed -= new ClosePopupEventHandler(lookUpRelation_PopupClosed);
            chkEntireClient.EditValueChanged -= new EditValueChangedEventHandler(chkEntireClient_EditValueChanged);
            cbcZone.PopupClosed -= cbcZone_PopupClosed;
            this.cbcZone.KeyDown -= new System.Windows.Input.KeyEventHandler(cbcZone_KeyDown);
            gvExchangeSegment.CellValueChanging -= TableView_CellValueChanging;
            gvExchangeSegment.RowUpdated -= new DevExpress.Xpf.Grid.RowEventHandler(gvExchangeSegment_RowUpdated);
            chkEntireRegion.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkBranchSelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkFamilySelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkSubGroupSelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireTeam.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireIntroducer.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireRelation.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireDealer.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);

            // ClearValue removes any locally set IsEnabled value from these filter controls.
            chkRecentAddedClient.ClearValue(IsEnabledProperty);
            chkBranchSelection.ClearValue(IsEnabledProperty);
            lcBrancCode.ClearValue(IsEnabledProperty);
            chkFamilySelection.ClearValue(IsEnabledProperty);
            lookupFamily.ClearValue(IsEnabledProperty);
            chkSubGroupSelection.ClearValue(IsEnabledProperty);
            lookupSubFamily.ClearValue(IsEnabledProperty);

            // Remove the Converter resources to the loading form level
            // to provide more efficiency in loading UI
            Resources.Remove("GridYelloBackGround");
            Resources.Remove("GetReversBoolValue");
            Resources.Remove("MyGridRowStateTemplateConverter");
            Resources.Remove("GridRowIndicatorContentTemplate");
            Resources.Remove("dragElementTemplate");

            // Grid and lookup sources are cleared before the named control fields are set to null
            // below, because afterwards there is no reference left to clear them through.
            grFrontEndLimits.ItemsSource = null;

            oUploader = null;
            oGSHelper = null;

            // Dropping the master lists means filtering cannot run after Dispose.
            _listSubFamily = null;
            _listFamily = null;
            _listBranchMaster = null;
            _listZone = null;
            _listRegion = null;
            _listDealerMaster = null;

            #region Variables

            selectedBranch = null;
            selectedFamily = null;
            selectedSubFamily = null;
            selectedRegion = null;
            selectedTeamLeader = null;
            selectedIntroducer = null;
            selectedRelation = null;
            selectedDealer = null;
            selectionCriteria = null;
            fileName = null;
            sRepHdr = null;
            lcColorField = null;
            lcColor = null;
            lcStr = null;
            branchCode = null;
            familyCode = null;
            subFamilyCode = null;
            tcZonefilter = null;
            tcRegionfilter = null;
            tcDealerfilter = null;
            tcTeamfilter = null;
            tcIntrofilter = null;
            tcRelationfilter = null;
            lstShortcutInfo = null;

            lolist = null;
            loParameter = null;
            listBranchMaster = null;
            listBranch = null;
            listFilterFamily = null;
            listFamily = null;
            listSubFamily = null;
            listfilterSubFamily = null;
            listDealer = null;
            listSelectedZone = null;
            listFilteredRegion = null;
            listFilteredBranch = null;
            listSelectedRegion = null;
            mParamLimits = null;
            temp = null;
            listRegion = null;
            listTeamLeader = null;
            listIntroducer = null;
            listRelation = null;
            listMarginParameters = null;
            listMarginParametersCopy = null;
            listZone = null;
            listDealerFilter = null;
            listMarginDetailsResult = null;
            listMarginDetails = null;
            _listRule = null;

            #endregion

            grEquateLimits.ItemsSource = null;
            lcBrancCode.ItemsSource = null;
            lookupSubFamily.ItemsSource = null;
            lookUpRegion.ItemsSource = null;
            lookUpIntroducer.ItemsSource = null;
            lookUpRelation.ItemsSource = null;
            lookUpDealer.ItemsSource = null;
            grFrontEndLimits.ItemsSource = null;
            cbcZone.ItemsSource = null;
            lookupFamily.ItemsSource = null;
            lookUpTeamLeader.ItemsSource = null;
            grExchangeSegment.ItemsSource = null;

            // With the mode cleared, GetTitle returns the Equate title from here on.
            _loadedForm = null;
            LayoutRoot = null;
            brMgr = null;
            myOperation = null;
            grpEntireClient = null;

            chkEntireClient = null;
            chkRecentAddedClient = null;
            chkEntireZone = null;
            lblZone = null;
            cbcZone = null;
            chkEntireRegion = null;
            lookUpRegion = null;
            chkBranchSelection = null;
            lcBrancCode = null;
            chkFamilySelection = null;
            lookupFamily = null;
            chkSubGroupSelection = null;
            lookupSubFamily = null;
            chkEntireTeam = null;
            lookUpTeamLeader = null;
            chkEntireIntroducer = null;
            lookUpIntroducer = null;
            chkEntireRelation = null;
            lookUpRelation = null;
            chkEntireDealer = null;
            lookUpDealer = null;
            grExchangeSegment = null;
            gcProductName = null;
            gvExchangeSegment = null;
            panelMarginParameters = null;
            layMarginParam = null;
            lgMarginParam = null;
            grFrontEndLimits = null;
            gcGEMultiplier = null;
            gcNEMultiplier = null;
            gcNSMultiplier = null;
            gcTurnover = null;
            gcPOMultiplier = null;
            gcMTMOrder = null;
            gcNPMultiplier = null;
            gcNQLimit = null;
            gcSingleTrnLimit = null;
            gcSingleTrnQty = null;
            gcRetain = null;
            gcIncludeMTMP = null;
            gcIMMultiplier = null;
            gcGrossCheck = null;
            gcCleanLimit = null;
            gcMOQuantity = null;
            gCMOValue = null;
            gcINPremium = null;
            gcIEMargin = null;
            gcPOLimit = null;
            grViewFrontEndLimits = null;
            grEquateLimits = null;
            gceCheck = null;
            gceGEMultiplier = null;
            gceNEMultiplier = null;
            gceNSMultiplier = null;
            gceTurnover = null;
            gcePOMultiplier = null;
            gceMTMOrder = null;
            gceNPMultiplier = null;
            gceNQLimit = null;
            gceSingleTrnLimit = null;
            gceSingleTrnQty = null;
            gceRetain = null;
            gceIncludeMTMP = null;
            gceIMMultiplier = null;
            gceGrossCheck = null;
            gceCleanLimit = null;
            gceMOQuantity = null;
            gCeMOValue = null;
            gceINPremium = null;
            gceIEMargin = null;
            gceBEMultiplier = null;
            gceUseMultiplier = null;
            gceGEAlert1 = null;
            gceGEAlert2 = null;
            gceGEAlert3 = null;
            gceMTMAlert1 = null;
            gceMTMAlert2 = null;
            gceMTMAlert3 = null;
            gceNEAlert1 = null;
            gceNEAlert2 = null;
            gceNEAlert3 = null;
            gcePenAlert1 = null;
            gcePenAlert2 = null;
            gcePenAlert3 = null;
            gceSEAlert1 = null;
            gceSEAlert2 = null;
            gceSEAlert3 = null;
            gceTurnAlert1 = null;
            gceTurnAlert2 = null;
            gceTurnAlert3 = null;
            gcePOLimit = null;
            gceMultiplier = null;
            gceMTMPinclusion = null;
            gceMArginExpoInclusion = null;
            gceOptionLimit = null;
            gceOptionPremium = null;
            gceOptionWriter = null;
            grViewEquateLimits = null;

            // Clearing the data context last releases anything still bound through it after the
            // controls have been detached.
            this.DataContext = null;
        }
    }
}
