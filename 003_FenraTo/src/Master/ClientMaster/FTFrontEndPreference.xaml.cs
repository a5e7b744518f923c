/*
 * Runs a screen where the user filters a set of clients or templates, fetches their front-end
 * preference rows for chosen exchange rules, edits them, and uploads the result. The constructor
 * wires the toolbar callbacks, fills the combos and requests the exchange-rule list. Each "entire"
 * checkbox either clears its filter or asks the server for the list to pick from. Picks made in
 * zone, region and branch narrow the lists below them through checkForZoneFilter,
 * checkForRegionFilter and checkForBranchFilter, which read the cached master lists held in the
 * fields. Refresh sends the ticked rules and every filter to the server, RefreshData copies the
 * focused rule's parameters onto matching rows, and Save serializes, compresses and uploads the
 * rows, then asks the server to apply the uploaded file. loData is replaced for every request, and
 * each completion handler unsubscribes itself from whichever client the field holds when the reply
 * arrives.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using FenraTo.MasterProxy;
using Model;
using AppControls;
using FenraTo.AddonProxy;
using System.Reflection;
using System.ComponentModel;

using System.Windows.Input;
using TalteTra;


namespace FenraTo.Master.ClientMaster
{
    public partial class FTFrontEndPreference : BaseControl, IBaseControl
    {
        #region Declarations
        /// <summary>
        /// File name set in btnok_Click when the upload starts and read again in
        /// objUploader_FileUploadCompleted to tell the server which upload to apply, so both steps
        /// see the same value.
        /// </summary>
        string lcXmlFileName = string.Empty;

        /// <summary>
        /// Unfiltered master lists as the server returned them. The filter methods join against
        /// these and give the editors new filtered copies, so the caches keep every row even while
        /// an editor shows fewer. Family, subfamily and dealer are cleared when their "entire" box
        /// is checked, which makes the next uncheck fetch them again.
        /// </summary>
        List<GetSubfamily> _listSubFamily = new List<GetSubfamily>();
        List<GetFamilyMaster> _listFamily = new List<GetFamilyMaster>();
        List<GetBranchMaster> _listBranchMaster = new List<GetBranchMaster>();
        List<GetZonalMaster> _listZone = new List<GetZonalMaster>();
        List<GetRegionMaster> _listRegion = new List<GetRegionMaster>();
        List<GetDealerMaster> _listDealerMaster = new List<GetDealerMaster>();
        /// <summary>
        /// Rows shown in the lower grid. It is replaced by a new collection on each fetch and in
        /// RefreshData, and copied into a plain list when saving.
        /// </summary>
        ObservableCollection<RenbevexFrontEndPrefSC> _listFrontendpref = new ObservableCollection<RenbevexFrontEndPrefSC>();
        /// <summary>
        /// Exchange rules bound to the upper grid. Their nSelect flags decide which periodicities
        /// btnRefresh_Click sends, and a successful save unticks them all.
        /// </summary>
        List<RenbevexFrontEndPrefSC> _listRule = new List<RenbevexFrontEndPrefSC>();
        List<tblld> _Selctioncriteria = new List<tblld>();
        List<DepositHeadssc> _Depositheads = new List<DepositHeadssc>();
        /// <summary>
        /// Both clients are replaced on every call, so Dispose can only abort and detach the
        /// instance each field holds at that moment.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        MasterServiceClient loData = null;
        #endregion

        #region Constructor
        public FTFrontEndPreference()
        {
            InitializeComponent();
            // Wires the toolbar callbacks, fills the combos and starts the exchange-rule request.
            // The rule grid stays empty until loData_getExchRuleCompleted binds the reply.
            ActionFunction();
            FillCombo();
            Setdetails();
            // Save starts disabled and Ok enabled. loData_GetRelifrontendprefCompleted swaps them
            // once a fetch returns rows, and objUploader_FileUploadCompleted swaps them back after
            // an upload finishes.
            myOperation.SetEnable(ButtonType.Save, false);
            myOperation.SetEnable(ButtonType.Ok, true);
            ShortCutBind();
        }
        #endregion

        #region Control Events

        /// <summary>
        /// Requests the exchange-rule list with the arguments as given. IsLoading stays true until
        /// loData_getExchRuleCompleted clears it.
        /// </summary>
        void Setdetails()
        {
            IsLoading = true;
            loData = ServiceFactory.CreateMasterClient();
            loData.getExchRuleCompleted += loData_getExchRuleCompleted;
            loData.getExchRuleAsync(2, "");
        }
       

        /// <summary>
        /// Maps the toolbar buttons to this screen: Refresh fetches rows, Save uploads them, Excel
        /// exports the grid and Info shows the shortcut list. Each callback returns true as soon as
        /// its work has started, before any server reply arrives.
        /// </summary>
        void ActionFunction()
        {
                _CurrCRUDControl = myOperation;
                myOperation.RefreshFunc = () =>
                {
                    btnRefresh_Click();
                    return true;
                };
                myOperation.SaveFunc = () =>
                {
                    btnok_Click();
                    return true;
                };
                myOperation.ExcelFunc = () =>
                {
                    btnExcel_click();
                    return true;
                };
                myOperation.InfoFunc = () =>
                {
                    InfoClick();
                    return true;
                };
        }

        /// <summary>
        /// Relabels the first two columns of the result grid to match the chosen criterion.
        /// "Client" in any letter case gives client headings, and any other value gives template
        /// headings.
        /// </summary>
        private void cboSelectioncriteria_Editvaluechanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (e.NewValue.ToString().ToUpperInvariant().Equals("CLIENT"))
            {
                grConFrontendpref.Columns[0].Header = "Client Code";
                grConFrontendpref.Columns[1].Header = "Client Name";
            }
            else
            {
                grConFrontendpref.Columns[0].Header = "Template ID";
                grConFrontendpref.Columns[1].Header = "Template Name";
            }
        }

        /// <summary>
        /// Shared handler for the "entire" checkboxes. Checking a box drops that filter: it blanks
        /// the editor and either resets the list's selection flags or empties the list and its
        /// cache, then re-runs the filters below it. Unchecking a box shows "(Not Selected)" and,
        /// for family, subfamily, team, introducer, relation and dealer, fetches the list to pick
        /// from. Zone, region and branch fetch nothing here because their lists arrive with the
        /// "Branch" request from chkEntireClient_EditValueChanged.
        /// </summary>
        private void chkEdit_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            try
            {
                DevExpress.Xpf.Editors.CheckEdit chkbox = sender as DevExpress.Xpf.Editors.CheckEdit;
                if (Convert.ToBoolean(e.NewValue))
                {
                    if (chkbox == chkEntireZone)
                    {
                        List<GetZonalMaster> zoneList = cbcZone.ItemsSource as List<GetZonalMaster>;
                        zoneList = zoneList.Select(zone => new Model.GetZonalMaster
                        {
                            CZOCODE = zone.CZOCODE,
                            CZONAME = zone.CZONAME,
                            NSelect = false
                        }).ToList();
                        // checkForZoneFilter rebuilds the region and branch lists from whatever
                        // cbcZone.SelectedItems still holds. With nothing selected, both lists
                        // fall back to the full caches.
                        cbcZone.Text = string.Empty;
                        checkForZoneFilter();
                    }
                    else if (chkbox == chkEntireRegion)
                    {
                        // Replacing the source with copies whose NSelect is false unticks every
                        // region. checkForRegionFilter then finds no ticked region and falls back
                        // to the branches of the selected zones, or to all branches.
                        List<GetRegionMaster> regionList = leRegion.ItemsSource as List<GetRegionMaster>;
                        regionList = regionList.Select(region => new Model.GetRegionMaster
                        {
                            CROCODE = region.CROCODE,
                            CRONAME = region.CRONAME,
                            CZOCODE = region.CZOCODE,
                            CZONAME = region.CZONAME,
                            NSelect = false
                        }).ToList();
                        leRegion.Text = string.Empty;
                        leRegion.ItemsSource = regionList;
                        checkForRegionFilter();
                    }
                    else if (chkbox == chkBranchSelection)
                    {
                        List<GetBranchMaster> branchList = lcBrancCode.ItemsSource as List<GetBranchMaster>;

                        // Branch copies with NSelect false replace the list.
                        // checkForBranchFilter("") then sees no ticked branch and shows family,
                        // subfamily and dealer unfiltered from their caches.
                        lcBrancCode.Text = string.Empty;
                        branchList = branchList.Select(branch => new Model.GetBranchMaster
                        {
                            NSelect = false,
                            BRANCHCODE = branch.BRANCHCODE,
                            BRANCHNAME = branch.BRANCHNAME,
                            CRONAME = branch.CRONAME,
                            CROCODE = branch.CROCODE,
                            CZOCODE = branch.CZOCODE,
                            CZONAME = branch.CZONAME
                        }).ToList();
                        lcBrancCode.ItemsSource = branchList;
                        checkForBranchFilter("");
                    }
                    else if (chkbox == chkFamilySelection)
                    {
                        // Emptying the cache as well as the editor means the next uncheck fetches
                        // the family list again instead of reusing stale rows.
                        leFamily.ItemsSource = null;
                        leFamily.Text = string.Empty;
                        _listFamily.Clear();
                    }
                    else if (chkbox == chkSubGroupSelection)
                    {
                        leSubFamily.Text = string.Empty;
                        leSubFamily.ItemsSource = null;
                        _listSubFamily.Clear();
                    }
                    else if (chkbox == chkEntireTeam)
                    {
                        // Team, introducer and relation lists are not cached, so only the editor
                        // is cleared.
                        leTeamLeader.Text = string.Empty;
                        leTeamLeader.ItemsSource = null;
                    }
                    else if (chkbox == chkEntireIntroducer)
                    {
                        leIntroducer.Text = string.Empty;
                        leIntroducer.ItemsSource = null;
                    }
                    else if (chkbox == chkEntireRelation)
                    {
                        leRelation.Text = string.Empty;
                        leRelation.ItemsSource = null;
                    }
                    else if (chkbox == chkEntireDealer)
                    {
                        leDealer.Text = string.Empty;
                        leDealer.ItemsSource = null;
                        _listDealerMaster.Clear();
                    }

                }
                else
                {
                    // myValue names the list to fetch. It stays empty for branch, region and zone,
                    // whose lists are already loaded.
                    string myValue = string.Empty;

                    if (chkbox == chkFamilySelection)
                    {
                        myValue = "Family";
                        // Unchecking family re-checks subfamily, and the subfamily branch below
                        // does the reverse, so only one of the two lists is open for picking at a
                        // time.
                        chkSubGroupSelection.IsChecked = true;
                        leFamily.Text = "(Not Selected)";
                    }
                    else if (chkbox == chkBranchSelection)
                    {
                        lcBrancCode.Text = "(Not Selected)";
                    }
                    else if (chkbox == chkEntireRegion)
                    {
                        leRegion.Text = "(Not Selected)";
                    }

                    // A second if-chain begins here. Each comparison tests a different checkbox,
                    // so a sender matches at most one case across both chains.
                    if (chkbox == chkEntireZone)
                    {
                        cbcZone.Text = "(Not Selected)";
                    }
                    else if (chkbox == chkSubGroupSelection)
                    {
                        myValue = "SubFamily";
                        leSubFamily.Text = "(Not Selected)";
                        chkFamilySelection.IsChecked = true;
                    }
                    else if (chkbox == chkEntireTeam)
                    {
                        myValue = "Team";
                        leTeamLeader.Text = "(Not Selected)";
                    }
                    else if (chkbox == chkEntireIntroducer)
                    {
                        myValue = "Introducer";
                        leIntroducer.Text = "(Not Selected)";

                    }
                    else if (chkbox == chkEntireRelation)
                    {
                        myValue = "Relation";
                        leRelation.Text = "(Not Selected)";
                    }
                    else if (chkbox == chkEntireDealer)
                    {
                        myValue = "Dealer";
                        leDealer.Text = "(Not Selected)";
                    }

                    // The same string goes out as both the request argument and the user state,
                    // and loData_GetGlobalSelectionDetailsCompleted compares the user state with
                    // "Family", "SubFamily", "Team", "Introducer", "Relation" and "Dealer" to pick
                    // the result slot and editor.
                    if (!string.IsNullOrEmpty(myValue))
                    {
                        IsLoading = true;
                        // A fresh client is made for each request. Its completion handler
                        // unsubscribes itself, so only one reply per subscription is handled.
                        loData = ServiceFactory.CreateMasterClient();
                        loData.GetGlobalSelectionDetailsCompleted += new EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(loData_GetGlobalSelectionDetailsCompleted);
                        loData.GetGlobalSelectionDetailsAsync(myValue, myValue);
                    }
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Re-filters regions and branches when the zone popup closes. An empty selection re-checks
        /// Entire Zone, which runs the checked path of chkEdit_EditValueChanged.
        /// </summary>
        private void cbcZone_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                checkForZoneFilter();
                if (cbcZone.SelectedItems != null && cbcZone.SelectedItems.Count == 0)
                    chkEntireZone.IsChecked = true;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Writes the ticked regions' CROCODE values, comma-joined, into the editor text; ticking
        /// R1 and R3 gives "R1,R3". btnRefresh_Click sends that text as the region filter. If
        /// nothing is ticked, Entire Region is checked again.
        /// </summary>
        private void leRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {

            try
            {
                if (leRegion.ItemsSource == null)
                    return;
                List<GetRegionMaster> branchList = leRegion.ItemsSource as List<GetRegionMaster>;
                string selectedItems = string.Join(",", branchList.Where(x => x.NSelect == true).Select(y => y.CROCODE));
                leRegion.Text = selectedItems;
                checkForRegionFilter();
                if (string.IsNullOrEmpty(selectedItems))
                    chkEntireRegion.IsChecked = true;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Same pattern as the region popup using BRANCHCODE. checkForBranchFilter("") then narrows
        /// the family, subfamily and dealer lists to the ticked branches. An empty pick re-checks
        /// Entire Branch.
        /// </summary>
        private void lcBrancCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (lcBrancCode.ItemsSource == null)
                    return;
                List<GetBranchMaster> branchList = lcBrancCode.ItemsSource as List<GetBranchMaster>;
                string selectedItems = string.Join(",", branchList.Where(x => x.NSelect == true).Select(y => y.BRANCHCODE));
                lcBrancCode.Text = selectedItems;
                checkForBranchFilter("");
                if (string.IsNullOrEmpty(selectedItems))
                    chkBranchSelection.IsChecked = true;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Joins the ticked families' OOWNCODE values into the text sent by btnRefresh_Click. No
        /// further list depends on the family pick.
        /// </summary>
        private void leFamily_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (leFamily.ItemsSource == null)
                    return;
                List<GetFamilyMaster> familyList = leFamily.ItemsSource as List<GetFamilyMaster>;
                string selectedItems = string.Join(",", familyList.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
                leFamily.Text = selectedItems;
                if (string.IsNullOrEmpty(selectedItems))
                    chkFamilySelection.IsChecked = true;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same as the family popup for subfamilies, also keyed on OOWNCODE.
        /// </summary>
        private void leSubFamily_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (leSubFamily.ItemsSource == null)
                    return;
                List<GetSubfamily> subfamilyList = leSubFamily.ItemsSource as List<GetSubfamily>;
                string selectedItems = string.Join(",", subfamilyList.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
                leSubFamily.Text = selectedItems;
                if (string.IsNullOrEmpty(selectedItems))
                    chkSubGroupSelection.IsChecked = true;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Joins the ticked team leaders' OOWNCODE values into the editor text. An empty pick
        /// re-checks Entire Team.
        /// </summary>
        private void leTeamLeader_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                List<GetTeamLeaderMaster> teamLeaderList = leTeamLeader.ItemsSource as List<GetTeamLeaderMaster>;
                string selectedItems = string.Join(",", teamLeaderList.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
                leTeamLeader.Text = selectedItems;
                if (string.IsNullOrEmpty(selectedItems))
                    chkEntireTeam.IsChecked = true;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Introducer counterpart of the team-leader popup, using OOWNCODE.
        /// </summary>
        private void leIntroducer_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                List<GetIntroducerMaster> IntroList = leIntroducer.ItemsSource as List<GetIntroducerMaster>;
                string selectedItems = string.Join(",", IntroList.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
                leIntroducer.Text = selectedItems;
                if (string.IsNullOrEmpty(selectedItems))
                    chkEntireIntroducer.IsChecked = true;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Relation counterpart of the team-leader popup, using OOWNCODE.
        /// </summary>
        private void leRelation_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                List<GetRelationshipMaster> relationList = leRelation.ItemsSource as List<GetRelationshipMaster>;
                string selectedItems = string.Join(",", relationList.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
                leRelation.Text = selectedItems;
                if (string.IsNullOrEmpty(selectedItems))
                    chkEntireRelation.IsChecked = true;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Rule-grid cell handler. Committing the edit when nSelect changes writes the tick into
        /// the bound row right away, which is where btnRefresh_Click reads it through _listRule.
        /// The parameter panel is enabled exactly when the new value is true.
        /// </summary>
        private void TableView_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                if (e.Column.FieldName == "nSelect")
                {
                    grExchangeSegment.View.CommitEditing();
                }

                if ((bool)e.Value)
                {
                    panelParameters.IsEnabled = true;
                }
                else
                    panelParameters.IsEnabled = false;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the parameter panel to the newly focused rule. Setting DataContext to null first
        /// makes the panel's bindings re-read even when the same row object is set again. The panel
        /// is editable only for a ticked rule.
        /// </summary>
        private void grVwExchangeSegment_FocusedRowchanged(object sender, DevExpress.Xpf.Grid.FocusedRowChangedEventArgs e)
        {
            try
            {
                if (gvExchangeSegment.FocusedRowHandle >= 0)
                {
                    RenbevexFrontEndPrefSC loCurrentRow = e.NewRow as RenbevexFrontEndPrefSC;
                    layFrontendpref.DataContext = null;
                    layFrontendpref.DataContext = loCurrentRow;
                    

                    if (loCurrentRow.nSelect)
                    {
                        panelParameters.IsEnabled = true;
                    }
                    else
                        panelParameters.IsEnabled = false;


                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// After a rule row is committed, the panel is locked and rebound to that row so it shows
        /// the committed values.
        /// </summary>
        private void grVwExchangeSegment_RowUpdated(object sender, DevExpress.Xpf.Grid.RowEventArgs e)
        {
            try
            {
                if (gvExchangeSegment.FocusedRowHandle >= 0)
                {
                    RenbevexFrontEndPrefSC loCurrentRow = e.Row as RenbevexFrontEndPrefSC;
                    panelParameters.IsEnabled = false;
                    layFrontendpref.DataContext = null;
                    layFrontendpref.DataContext = loCurrentRow;
                    
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Validates cells of the result grid. A margin indicator above 2 only shows a warning and
        /// the edit is kept. For the four margin-percent columns, a row whose nMarginIndicator is
        /// above 0 rejects a value of 0; for example, indicator 1 with 0 entered gives false, and
        /// indicator 0 accepts any value.
        /// </summary>
        private void GridColumn_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            try
            {
                if (e.RowHandle >= 0)
                {
                    RenbevexFrontEndPrefSC loCurrentRow = e.Row as RenbevexFrontEndPrefSC;
                    bool lbMarginIndicator = true;
                    switch (e.Column.Name)
                    {
                        case "gcMarginInd":
                            if (Convert.ToInt16(e.Value) > 2)
                                MessageHelper.Show("Margin Indicator cannot be greater than 2 ");
                            break;
                        case "gceClmarginperc":
                            // The check reads e.Value, so it tests the value being typed, not
                            // the value the row already holds.
                            lbMarginIndicator = Convert.ToInt16(loCurrentRow.nMarginIndicator) > 0 ? (Convert.ToDouble(e.Value) == 0 ? false : true) : true;
                            if (!lbMarginIndicator)
                                MessageHelper.Show("Client Margin should be greater than 0 when Margin Indicator is not 0 ");
                            break;
                        case "gceMTFMargperc":
                            lbMarginIndicator = Convert.ToInt16(loCurrentRow.nMarginIndicator) > 0 ? (Convert.ToDouble(e.Value) == 0 ? false : true) : true;
                            if (!lbMarginIndicator)
                                MessageHelper.Show("MTF Margin should be greater than 0 when Margin Indicator is not 0 ");
                            break;
                        case "gcePTSTMargperc":
                            lbMarginIndicator = Convert.ToInt16(loCurrentRow.nMarginIndicator) > 0 ? (Convert.ToDouble(e.Value) == 0 ? false : true) : true;
                            if (!lbMarginIndicator)
                                MessageHelper.Show("PTST Margin should be greater than 0 when Margin Indicator is not 0 ");
                            break;
                        case "gceDelMargperc":
                            lbMarginIndicator = Convert.ToInt16(loCurrentRow.nMarginIndicator) > 0 ? (Convert.ToDouble(e.Value) == 0 ? false : true) : true;
                            if (!lbMarginIndicator)
                                MessageHelper.Show("Delivery Margin should be greater than 0 when Margin Indicator is not 0 ");
                            break;
                    }
                    // Cancels the whole row edit, not just the cell, then reopens the editor on
                    // the same column so the user must enter the value again.
                    if (!lbMarginIndicator)
                    {
                        grVwFrontendpref.CancelRowEdit();
                        grVwFrontendpref.ShowEditor(e.Column.FieldName);
                    }
                }

            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Commits each changed cell at once so the value lands in the row object held by
        /// _listFrontendpref before RefreshData or Save reads it.
        /// </summary>
        private void grVwFrontendpref_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                if (e.RowHandle >= 0)
                {
                    grVwFrontendpref.CommitEditing();
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Joins the ticked dealers' OOWNCODE values into the editor text. An empty pick re-checks
        /// Entire Dealer.
        /// </summary>
        private void leDealer_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                List<GetDealerMaster> dealerList = leDealer.ItemsSource as List<GetDealerMaster>;
                string selectedItems = string.Join(",", dealerList.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
                leDealer.Text = selectedItems;
                if (string.IsNullOrEmpty(selectedItems))
                    chkEntireDealer.IsChecked = true;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unchecking Entire Client loads the branch, zone and region lists in one "Branch"
        /// request. setSelectionCriteria then collapses the filter group and resets every filter
        /// when the box is checked, or only expands the group when it is unchecked.
        /// </summary>
        private void chkEntireClient_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            try
            {
                if (!Convert.ToBoolean(e.NewValue))
                {
                    IsLoading = true;
                    loData = ServiceFactory.CreateMasterClient();
                    loData.GetGlobalSelectionDetailsCompleted += new EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(loData_GetGlobalSelectionDetailsCompleted);
                    loData.GetGlobalSelectionDetailsAsync("Branch", "Branch");
                }
                setSelectionCriteria((bool)e.NewValue);
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Space opens the deposit-head popup, unless the combo is read-only.
        /// </summary>
        private void cboMargindepoheads_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
                if (!((DevExpress.Xpf.Editors.ComboBoxEdit)sender).IsReadOnly)
                    ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
        }
        #endregion

        #region ToolBar Events

        /// <summary>
        /// The parameters button applies the focused rule's values to the fetched rows.
        /// </summary>
        private void btnBasic_Click(object sender, MouseButtonEventArgs e)
        {
                RefreshData();
        }

        /// <summary>
        /// A plain O key applies the parameters. This handler reacts to KeyUp anywhere on the
        /// screen, but an O typed into a text editor is ignored.
        /// </summary>
        private void Form_Keydown(object sender, KeyEventArgs e)
        {
            switch (e.Key)
            {
                case Key.O:
                    if (!(e.OriginalSource is TextBox))
                        RefreshData();
                    break;
            }
        }
        /// <summary>
        /// Copies every parameter of the focused rule onto each fetched row that has the same
        /// nPeriodicity; rows of other periodicities keep their own values. With the focused rule
        /// at periodicity 1 and fetched rows at 1, 1 and 2, the first two take the rule's values
        /// and the third is unchanged. Clearing ItemsSource before the loop and assigning a new
        /// collection after it makes the grid reload the changed rows.
        /// </summary>
        public void RefreshData()
        {
            try
            {
                grConFrontendpref.ShowLoadingPanel = true;

                // The new list copies references, so the loop changes the very row objects the old
                // collection held.
                var Filteredrow = new List<RenbevexFrontEndPrefSC>(_listFrontendpref);
                // The source of the copied values is the focused row of the upper rule grid, not
                // the rule-bound panel's current DataContext.
                var loParameter = gvExchangeSegment.FocusedRowData.Row as RenbevexFrontEndPrefSC ;
                grConFrontendpref.ItemsSource = null;
                Filteredrow.ForEach(x => {
                    if(x.nPeriodicity == loParameter.nPeriodicity)
                    {
                        x.nAllowaddlong = loParameter.nAllowaddlong;
                        x.nAllowaddshort = loParameter.nAllowaddshort;
                        x.nAllowautosquareoff = loParameter.nAllowautosquareoff;
                        x.nAllowdelordershortselling = loParameter.nAllowdelordershortselling;
                        x.nAllowonlysqrofforders = loParameter.nAllowonlysqrofforders;
                        x.nAutosquareoffmode = loParameter.nAutosquareoffmode;
                        x.nBrokermarginpercent = loParameter.nBrokermarginpercent;
                        x.nClienmarginperc = loParameter.nClienmarginperc;
                        x.nDeliveryallowed = loParameter.nDeliveryallowed;
                        x.nDeliveryallowedlist = loParameter.nDeliveryallowedlist;
                        x.nDeliverydephead = loParameter.nDeliverydephead;
                        x.nDeliverymarginpercentage = loParameter.nDeliverymarginpercentage;
                        x.NewClient = loParameter.NewClient;
                        x.nExposureallow = loParameter.nExposureallow;
                        x.nForcesquareoffmode = loParameter.nForcesquareoffmode;
                        x.nInactonmtmsqoff = loParameter.nInactonmtmsqoff;
                        x.nInclbookprofonmtm = loParameter.nInclbookprofonmtm;
                        x.nInclmtmprofitonmtm = loParameter.nInclmtmprofitonmtm;
                        x.nIncludebookedloss = loParameter.nIncludebookedloss;
                        x.nIncludebookedprofit = loParameter.nIncludebookedprofit;
                        x.nIncludebrokerage = loParameter.nIncludebrokerage;
                        x.nIncludecollateralbenefit = loParameter.nIncludecollateralbenefit;
                        x.nIncludecreditforsale = loParameter.nIncludecreditforsale;
                        x.nIncludeexpmargin = loParameter.nIncludeexpmargin;
                        x.nIncludemtml = loParameter.nIncludemtml;
                        x.nincludemtmp = loParameter.nincludemtmp;
                        x.nIncludenetpremium = loParameter.nIncludenetpremium;
                        x.nIncludesurveillance = loParameter.nIncludesurveillance;
                        x.nInitialallow = loParameter.nInitialallow;
                        x.nMarginallowed = loParameter.nMarginallowed;
                        x.nMarginallowedlist = loParameter.nMarginallowedlist;
                        x.nMargindephead = loParameter.nMargindephead;
                        x.nMarginIndicator = loParameter.nMarginIndicator;
                        x.nMarginpercent = loParameter.nMarginpercent;
                        x.nMarginplusallowed = loParameter.nMarginplusallowed;
                        x.nMarginplusallowedlist = loParameter.nMarginplusallowedlist;
                        x.nMarginplusdephead = loParameter.nMarginplusdephead;
                        x.nMaxorders = loParameter.nMaxorders;
                        x.nMTFallowed = loParameter.nMTFallowed;
                        x.nMTFallowedlist = loParameter.nMTFallowedlist;
                        x.nMTFdeposithead = loParameter.nMTFdeposithead;
                        x.nMTFMarginperc = loParameter.nMTFMarginperc;
                        x.nMTMautosquareoffpercentage = loParameter.nMTMautosquareoffpercentage;
                        x.nMTMpresquareoffpercentage = loParameter.nMTMpresquareoffpercentage;
                        x.nOwnordersallowed = loParameter.nOwnordersallowed;
                        x.nPresquareoffmode = loParameter.nPresquareoffmode;
                        x.nPTSTallowed = loParameter.nPTSTallowed;
                        x.nPTSTallowedlist = loParameter.nPTSTallowedlist;
                        x.nPTSTdeposithead = loParameter.nPTSTdeposithead;
                        x.nPTSTMarginperc = loParameter.nPTSTMarginperc;
                        x.nPTSTsquareoffmode = loParameter.nPTSTsquareoffmode;
                        x.nSpeciallong = loParameter.nSpeciallong;
                        x.nSpecialshort = loParameter.nSpecialshort;
                        x.nStopbuying = loParameter.nStopbuying;
                        x.nStopselling = loParameter.nStopselling;
                        x.nSurvtrademodify = loParameter.nSurvtrademodify;
                        x.nT2Tpercent = loParameter.nT2Tpercent;
                        x.nTopupMargin = loParameter.nTopupMargin;
                        x.cMargintemplateid = loParameter.cMargintemplateid;
                        x.cDeliverytemplateid = loParameter.cDeliverytemplateid;
                        x.cMarginplustemplateid = loParameter.cMarginplustemplateid;
                        x.cMTFtemplateid = loParameter.cMTFtemplateid;
                        x.cPTSTtemplateid = loParameter.cPTSTtemplateid;
                    }
                });
                // Replaces the field with a collection over the same updated rows. This is the
                // collection btnok_Click uploads.
                _listFrontendpref = new ObservableCollection<RenbevexFrontEndPrefSC>(Filteredrow);
                grConFrontendpref.ItemsSource = _listFrontendpref;
                Filteredrow = null;
                loParameter = null;
                // The loading panel is hidden on both the success path and the exception path.
                grConFrontendpref.ShowLoadingPanel = false;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                grConFrontendpref.ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// Sets the base-control flag that shows the shortcut list built in ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Each entry holds the action, its key combination and a description. Only the Save entry
        /// carries a fourth value, the screen identifier. The second argument to FillGrid is passed
        /// as is.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> loshortcut = new List<tbllds>();
            loshortcut.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            loshortcut.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            loshortcut.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            loshortcut.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data",STr4 = "FTFRONTENDPREFERENCE" });
            loshortcut.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok to Proceed" });
            ShortcutKeyInfo.FillGrid(loshortcut,true);

        }

        /// <summary>
        /// Fills the selection-criterion combo with Client and Template, and all five deposit-head
        /// combos with one shared list of fifteen choices. The labels follow a sum pattern: 1
        /// Deposit, 2 Ad Hoc, 4 Collateral and 8 Credit for Sale, with every other index equal to
        /// the sum of its parts. For example, 13 = 1 + 4 + 8 is "Deposit+Collateral+Credit for
        /// Sale".
        /// </summary>
        void FillCombo()
        {
            _Selctioncriteria = new List<tblld>();
            _Depositheads = new List<DepositHeadssc>();
            _Selctioncriteria.Add(new Model.tblld() { Str1 = "Client" });
            _Selctioncriteria.Add(new Model.tblld() { Str1 = "Template" });

            cboSelectioncriteria.ItemsSource = _Selctioncriteria;
            cboSelectioncriteria.DisplayMember = "Str1";
            cboSelectioncriteria.ValueMember = "Str1";
            // Index 0 selects Client, so the grid starts with client column headings through
            // cboSelectioncriteria_Editvaluechanged.
            cboSelectioncriteria.SelectedIndex = 0;
            

            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 1, Deposithead = "Deposit" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 2, Deposithead = "Ad Hoc" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 3, Deposithead = "Deposit+Ad Hoc" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 4, Deposithead = "Collateral" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 5, Deposithead = "Deposit+Collateral" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 6, Deposithead = "Ad Hoc+Collateral" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 7, Deposithead = "Deposit+Ad Hoc+Collateral" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 8, Deposithead = "Credit for Sale" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 9, Deposithead = "Deposit+Credit for Sale" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 10, Deposithead = "Ad Hoc+Credit for Sale" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 11, Deposithead = "Deposit+Ad Hoc+Credit for Sale" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 12, Deposithead = "Collateral+Credit for Sale" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 13, Deposithead = "Deposit+Collateral+Credit for Sale" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 14, Deposithead = "Ad Hoc+Collateral+Credit for Sale" });
            _Depositheads.Add(new DepositHeadssc { Depositheadindex = 15, Deposithead = "Deposit+Ad Hoc+Collateral+Credit for Sale" });

            // ValueMember is the numeric index, so a bound deposit-head value is a number from 1
            // to 15. SelectedIndex 0 selects index 1, "Deposit".
            cboDelidepoheads.ItemsSource = _Depositheads;
            cboDelidepoheads.DisplayMember = "Deposithead";
            cboDelidepoheads.ValueMember = "Depositheadindex";
            cboDelidepoheads.SelectedIndex = 0;

            cbomtfdepoheads.ItemsSource = _Depositheads;
            cbomtfdepoheads.DisplayMember = "Deposithead";
            cbomtfdepoheads.ValueMember = "Depositheadindex";
            cbomtfdepoheads.SelectedIndex = 0;

            cboMargindepoheads.ItemsSource = _Depositheads;
            cboMargindepoheads.DisplayMember = "Deposithead";
            cboMargindepoheads.ValueMember = "Depositheadindex";
            cboMargindepoheads.SelectedIndex = 0;

            cbomarginplusdepoheads.ItemsSource = _Depositheads;
            cbomarginplusdepoheads.DisplayMember = "Deposithead";
            cbomarginplusdepoheads.ValueMember = "Depositheadindex";
            cbomarginplusdepoheads.SelectedIndex = 0;

            cboptstdepoheads.ItemsSource = _Depositheads;
            cboptstdepoheads.DisplayMember = "Deposithead";
            cboptstdepoheads.ValueMember = "Depositheadindex";
            cboptstdepoheads.SelectedIndex = 0;

        }

        /// <summary>
        /// With true, collapses the filter group, checks every "entire" box (each one runs the
        /// checked path of chkEdit_EditValueChanged), blanks every editor and unselects all zones.
        /// With false, the group is only expanded; the lists come from the "Branch" request and
        /// from later unchecks.
        /// </summary>
        void setSelectionCriteria(bool value)
        {
            grpEntireClient.IsCollapsed = value;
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
                lcBrancCode.Text = string.Empty;
                leFamily.Text = string.Empty;
                leSubFamily.Text = string.Empty;
                leDealer.Text = string.Empty;
                leIntroducer.Text = string.Empty;
                leRegion.Text = string.Empty;
                leRelation.Text = string.Empty;
                leTeamLeader.Text = string.Empty;
                cbcZone.Text = string.Empty;
                cbcZone.UnselectAllItems();
            }
        }

        /// <summary>
        /// Narrows family, subfamily and dealer lists to the ticked branches. An empty
        /// filterCriteria rebuilds all three, while "Family", "SubFamily" or "Dealer" rebuilds only
        /// that one. With branches B1 and B2 ticked and families in B1, B2 and B3, only the B1 and
        /// B2 families remain, as new objects with NSelect false, so earlier ticks in those lists
        /// are dropped. With no branch ticked, the whole cache is shown as it is.
        /// </summary>
        void checkForBranchFilter(string filterCriteria)
        {
            try
            {
                //Branch Based Selection
                List<GetBranchMaster> BranchList = (lcBrancCode.ItemsSource as List<GetBranchMaster>).Where(x => x.NSelect == true).ToList();
                if (filterCriteria == "" || filterCriteria == "Family")
                {
                    if (BranchList.Count != 0)
                    {
                        var results1 = (from list in _listFamily
                                        join listBranch in BranchList
                                        on list.BRCODE equals listBranch.BRANCHCODE
                                        select new Model.GetFamilyMaster { BRCODE = list.BRCODE, FIBSACCT = list.FIBSACCT, OOWNCODE = list.OOWNCODE, NSelect = false }).ToList();
                        leFamily.ItemsSource = null;
                        leFamily.ItemsSource = results1;
                    }
                    else
                    {
                        leFamily.ItemsSource = _listFamily;
                    }
                    // The text is empty when the Entire box is checked and "(Not Selected)"
                    // otherwise. Any ticks made before this rebuild are not reflected.
                    leFamily.Text = chkFamilySelection.IsChecked == true ? string.Empty : "(Not Selected)";
                }

                if (filterCriteria == "" || filterCriteria == "SubFamily")
                {
                    if (BranchList.Count != 0)
                    {
                        var results2 = (from list in _listSubFamily
                                        join listBranch in BranchList
                                        on list.BRCODE equals listBranch.BRANCHCODE
                                        select new Model.GetSubfamily { BRCODE = list.BRCODE, FIBSACCT = list.FIBSACCT, OOWNCODE = list.OOWNCODE, NSelect = false, CINTERESTCODE = list.CINTERESTCODE }).ToList();
                        leSubFamily.ItemsSource = null;
                        leSubFamily.ItemsSource = results2;
                    }
                    else
                    {
                        leSubFamily.ItemsSource = _listSubFamily;
                    }
                    leSubFamily.Text = chkSubGroupSelection.IsChecked == true ? string.Empty : "(Not Selected)";
                }
                // Dealer rows are copied field by field into new objects so the editor's ticks
                // never touch the cached _listDealerMaster rows on the filtered path.
                if (filterCriteria == "" || filterCriteria == "Dealer")
                {

                    if (BranchList.Count != 0)
                    {
                        var results2 = (from list in _listDealerMaster
                                        join listBranch in BranchList
                                        on list.BRCODE equals listBranch.BRANCHCODE
                                        select new Model.GetDealerMaster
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
                                            NSelect = false
                                        }).ToList();
                        leDealer.ItemsSource = null;
                        leDealer.ItemsSource = results2;
                    }
                    else
                    {
                        leDealer.ItemsSource = _listDealerMaster;
                    }
                    leDealer.Text = chkEntireDealer.IsChecked == true ? string.Empty : "(Not Selected)";
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// With no zone selected, restores the full branch and region caches. Otherwise, regions
        /// and branches whose CZOCODE matches a selected zone are copied, ordered by code with
        /// NSelect false, and checkForBranchFilter re-narrows the lists that depend on branch.
        /// Setting ItemsSource to null before each assignment makes the editor reload even when the
        /// list is the same instance.
        /// </summary>
        void checkForZoneFilter()
        {
            try
            {

                // Only the non-empty path re-runs checkForBranchFilter and resets the branch and
                // region texts.
                if (cbcZone.SelectedItems.Count == 0)
                {
                    lcBrancCode.ItemsSource = null;
                    lcBrancCode.ItemsSource = _listBranchMaster;
                    leRegion.ItemsSource = null;
                    leRegion.ItemsSource = _listRegion;
                }
                else
                {
                    var zoneItems = cbcZone.SelectedItems.Cast<GetZonalMaster>().ToList();

                    var results = (from region in _listRegion
                                   join zone in zoneItems
                                   on region.CZOCODE equals zone.CZOCODE
                                   select new { region, zone }).OrderBy(a => a.region.CROCODE)
                                   .Select(a => new Model.GetRegionMaster { CROCODE = a.region.CROCODE, CRONAME = a.region.CRONAME, CZOCODE = a.region.CZOCODE, CZONAME = a.region.CZONAME, NSelect = false })
                                   .ToList();

                    var results1 = (from branch in _listBranchMaster
                                    join zone in zoneItems
                                    on branch.CZOCODE equals zone.CZOCODE
                                    select new { branch, zone }).OrderBy(a => a.branch.BRANCHCODE)
                                    .Select(a => new Model.GetBranchMaster
                                    {
                                        NSelect = false,
                                        BRANCHCODE = a.branch.BRANCHCODE,
                                        BRANCHNAME = a.branch.BRANCHNAME,
                                        CRONAME = a.branch.CRONAME,
                                        CROCODE = a.branch.CROCODE, 
                                        CZOCODE = a.branch.CZOCODE,
                                        CZONAME = a.branch.CZONAME,
                                    })
                                    .ToList();
                    leRegion.ItemsSource = null;
                    leRegion.ItemsSource = results;
                    lcBrancCode.ItemsSource = null;
                    lcBrancCode.ItemsSource = results1;
                    checkForBranchFilter("");
                    lcBrancCode.Text = chkBranchSelection.IsChecked == true ? string.Empty : "(Not Selected)";
                    leRegion.Text = chkEntireRegion.IsChecked == true ? string.Empty : "(Not Selected)";

                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// With no region ticked, branches fall back to those of the selected zones, or to all
        /// branches when no zone is selected. With regions ticked, the branches whose CROCODE
        /// matches one of them are copied with NSelect false, and the lists that depend on branch
        /// are re-narrowed. Only that second path resets the branch text.
        /// </summary>
        void checkForRegionFilter()
        {
            try
            {
                var regionList = (leRegion.ItemsSource as List<GetRegionMaster>).Where(x => x.NSelect == true).ToList();
                if (regionList.Count == 0)
                {
                    if (cbcZone.SelectedItems.Count == 0)
                    {
                        lcBrancCode.ItemsSource = null;
                        lcBrancCode.ItemsSource = _listBranchMaster;
                    }
                    else
                    {
                        var zoneItems = cbcZone.SelectedItems.Cast<GetZonalMaster>().ToList();
                        var results1 = (from branch in _listBranchMaster
                                        join zone in zoneItems
                                        on branch.CZOCODE equals zone.CZOCODE
                                        select new { branch, zone }).OrderBy(a => a.branch.BRANCHCODE)
                                        .Select(a => new Model.GetBranchMaster
                                        {
                                            NSelect = false,
                                            BRANCHCODE = a.branch.BRANCHCODE,
                                            BRANCHNAME = a.branch.BRANCHNAME,
                                            CRONAME = a.branch.CRONAME,
                                            CROCODE = a.branch.CROCODE,
                                            CZOCODE = a.branch.CZOCODE,
                                            CZONAME = a.branch.CZONAME,
                                        })
                                        .ToList();
                        lcBrancCode.ItemsSource = null;
                        lcBrancCode.ItemsSource = results1;
                    }
                }
                else
                {
                    var results = (from branch in _listBranchMaster
                                   join region in regionList
                                   on branch.CROCODE equals region.CROCODE
                                   select new { branch, region }).OrderBy(a => a.branch.BRANCHCODE)
                                   .Select(a => new Model.GetBranchMaster
                                   {
                                       NSelect = false,
                                       BRANCHCODE = a.branch.BRANCHCODE,
                                       BRANCHNAME = a.branch.BRANCHNAME,
                                       CRONAME = a.branch.CRONAME,
                                       CROCODE = a.branch.CROCODE,
                                       CZOCODE = a.branch.CZOCODE,
                                       CZONAME = a.branch.CZONAME,
                                   })
                                   .ToList();
                    lcBrancCode.ItemsSource = null;
                    lcBrancCode.ItemsSource = results;
                    checkForBranchFilter("");
                    lcBrancCode.Text = chkBranchSelection.IsChecked == true ? string.Empty : "(Not Selected)";
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }


        }

        /// <summary>
        /// Records the export through the add-on service, then writes the result grid to the named
        /// file through ExportToExcel. A non-empty result is shown with the "99~" and "01~" markers
        /// removed. The check is on ItemsSource, so after a successful save clears the grid this
        /// reports that no data was found.
        /// </summary>
        void btnExcel_click()
        {
            try
            {
                if (grConFrontendpref.ItemsSource != null)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Master", "Client Masters - FT Front End Preference - Excel Click", 1461);
                    this.Cursor = Cursors.Wait;
                    string mssubtitle = "Ft Front End Preference";
                    string ManageRefnumSelectedval = string.Empty;
                    string exavable = string.Empty;
                    string msXML = ExportToExcel.ExportDataGrid(grConFrontendpref, "FTFrontEndPref.xml", "FTFrontEndPref", mssubtitle, CurrentCompany.Telnofen, ManageRefnumSelectedval, exavable, AppResources.XLVersion);
                    if (msXML != "")
                    {
                        MessageHelper.Show(msXML.Replace("99~", "").Replace("01~", ""), "Excel Generated");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("Data Not Found to Export", "Not Found");
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Only detaches itself; the reply to the history call is not read.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

        }

        /// <summary>
        /// First of three asynchronous save steps: the rows are serialized, compressed and uploaded
        /// as a fixed-name zip. objUploader_FileUploadCompleted then asks the server to apply that
        /// file, and loData_UpdatefrontndprefCompleted commits or cancels. IsLoading stays true
        /// until the upload error handler or one of those completions clears it.
        /// </summary>
        void btnok_Click()
        {
            IsLoading = true;
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master", "Client Masters - FT Front End Preference - Save Click", 1461);
                // A snapshot of the current row references, so the serialized data is whatever
                // edits and copies have reached the row objects by now.
                List<RenbevexFrontEndPrefSC> Filteredrow = new List<RenbevexFrontEndPrefSC>(_listFrontendpref);
                lcXmlFileName = "Frontendpr.zip";
                Byte[] xmlBytes = ServerSerialization.Client.Serialize(Filteredrow);
                Byte[] CompressedBytes = DeCompressor.GetCompressedByteArray(xmlBytes);
                var objUploader = new Uploader(lcXmlFileName,
                    CompressedBytes);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted +=
                    new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
            catch (Exception loEx)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds a comma list from the ticked rules' periodicities; rules with periodicity 1 and 3
        /// ticked give "1,3". With none ticked, a validation message is shown and no request is
        /// sent. Otherwise each filter goes out as a flag and a text, and the reply is handled by
        /// loData_GetRelifrontendprefCompleted.
        /// </summary>
        void btnRefresh_Click()
        {
            try
            {
                string Exchagnerule = string.Empty;
                foreach (RenbevexFrontEndPrefSC item in _listRule)
                {
                    if (item.nSelect.Equals(true))
                        Exchagnerule = string.IsNullOrWhiteSpace(Exchagnerule) ? Convert.ToString(item.nPeriodicity) : Exchagnerule + "," + Convert.ToString(item.nPeriodicity);
                }
                if (!string.IsNullOrWhiteSpace(Exchagnerule))
                {
                    IsLoading = true;
                    int Branchsel; string Branch; int Zone; string zone;
                    int Region, Family; string region; string Frmily; int Dealer; string Dealername; int Team; string Teamname;
                    int intro; string Intro; int Rel; string Rela; int Subfam; string Subfamily;
                    // A checked Entire box sends flag 1 with empty text. An unchecked one sends 0
                    // with the editor's comma-joined codes; branch unchecked with text "B1,B2"
                    // gives Branchsel 0 and Branch "B1,B2". IsChecked is a nullable bool, so an
                    // indeterminate box counts as unchecked.
                    Branchsel = chkBranchSelection.IsChecked == true ? 1 : 0; Branch = chkBranchSelection.IsChecked == true ? "" : lcBrancCode.Text;
                    Zone = chkEntireZone.IsChecked == true ? 1 : 0; zone = chkEntireZone.IsChecked == true ? "" : cbcZone.Text;
                    Region = chkEntireRegion.IsChecked == true ? 1 : 0; region = chkEntireRegion.IsChecked == true ? "" : leRegion.Text;
                    Family = chkFamilySelection.IsChecked == true ? 1 : 0; Frmily = chkFamilySelection.IsChecked == true ? "" : leFamily.Text;
                    Dealer = chkEntireDealer.IsChecked == true ? 1 : 0; Dealername = chkEntireDealer.IsChecked == true ? "" : leDealer.Text;
                    Team = chkEntireTeam.IsChecked == true ? 1 : 0; Teamname = chkEntireTeam.IsChecked == true ? "" : leTeamLeader.Text;
                    intro = chkEntireIntroducer.IsChecked == true ? 1 : 0; Intro = chkEntireIntroducer.IsChecked == true ? "" : leIntroducer.Text;
                    Rel = chkEntireRelation.IsChecked == true ? 1 : 0; Rela = chkEntireRelation.IsChecked == true ? "" : leRelation.Text;
                    Subfam = chkSubGroupSelection.IsChecked == true ? 1 : 0; Subfamily = chkSubGroupSelection.IsChecked == true ? "" : leSubFamily.Text;
                    // Selectioncriteria is sent as the fixed value 2. Globalvalues is 0 when the
                    // criterion reads Client in any letter case, and 1 otherwise.
                    int Selectioncriteria = 2;
                    int Globalvalues = cboSelectioncriteria.Text.ToString().ToUpperInvariant().Equals("CLIENT") ? 0 : 1;
                    loData = ServiceFactory.CreateMasterClient();
                    loData.GetRelifrontendprefCompleted += new EventHandler<GetRelifrontendprefCompletedEventArgs>(loData_GetRelifrontendprefCompleted);
                    loData.GetRelifrontendprefAsync(Exchagnerule, Zone, zone, Region, region, Branchsel, Branch, Family, Frmily, Dealer, Dealername, Team, Teamname, intro, Intro, Rel, Rela, Subfam, Subfamily, Selectioncriteria, Globalvalues);
                }
                else
                { MessageHelper.Show("Select atleast one Exchange Rule ID", "Validation Error", grConFrontendpref); }
                Exchagnerule = string.Empty;
            }
            catch (Exception loEx)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Clears the busy state and shows the upload error; the Save and Ok buttons keep their
        /// current state.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Only an item whose state reads "Uploaded" leads to the server call that applies the file
        /// under lcXmlFileName; any other state just clears the busy flag. In both cases Save is
        /// disabled and Ok enabled, so a new fetch is needed before saving again.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    loData = ServiceFactory.CreateMasterClient();
                    loData.UpdatefrontndprefCompleted += new EventHandler<UpdatefrontndprefCompletedEventArgs>(loData_UpdatefrontndprefCompleted);
                    loData.UpdatefrontndprefAsync(lcXmlFileName);
                }
                else
                    IsLoading = false;
                myOperation.SetEnable(ButtonType.Save, false);
                myOperation.SetEnable(ButtonType.Ok, true);
            }
            catch (Exception loEx)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself first and clears the busy flag. On success it commits the toolbar
        /// transaction, empties the grid and panel, disables Save and unticks every rule, so the
        /// next Refresh needs a fresh rule choice. On a service error it shows the message and
        /// cancels the transaction.
        /// </summary>
        private void loData_UpdatefrontndprefCompleted(object sender, UpdatefrontndprefCompletedEventArgs e)
        {
            loData.UpdatefrontndprefCompleted -= loData_UpdatefrontndprefCompleted;
            IsLoading = false;
            try
            {
                if (e.Error == null)
                {
                    myOperation.CommitTransaction();
                    MessageHelper.Show("Front End Preference Updated Successfully");
                    layFrontendpref.DataContext = null;
                    grConFrontendpref.ItemsSource =null;
                    panelParameters.IsEnabled =false;
                    myOperation.SetEnable(ButtonType.Save, false);

                    foreach (RenbevexFrontEndPrefSC item in _listRule)
                    {
                        item.nSelect = false;
                    }
                }
                else
                {
                    MessageHelper.Show(e.Error.Message);
                    myOperation.CancelTransaction();
                }
            }
            catch (Exception loEx)
            {
                IsLoading = false;
                myOperation.CancelTransaction();
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unpacks the reply into a list of containers read by fixed position: 0 branch, 1 family,
        /// 2 subfamily, 3 zone, 4 region, 5 team leader, 6 introducer, 7 relation, 8 dealer. The
        /// user state names which request this was. "Branch" fills three editors and caches at
        /// once. Family, subfamily and dealer are cached and then narrowed by the ticked branches,
        /// while team, introducer and relation are shown unfiltered and not cached.
        /// </summary>
        private void loData_GetGlobalSelectionDetailsCompleted(object sender, GetGlobalSelectionDetailsCompletedEventArgs e)
        {
            try
            {
                loData.GetGlobalSelectionDetailsCompleted -= loData_GetGlobalSelectionDetailsCompleted;
                List<ListContainer> loitemlist = new List<ListContainer>();
                // Nothing is bound unless ErrorHandle accepts e.Error and Execute unpacks
                // e.Result; the busy flag is cleared either way.
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute(e.Result, out loitemlist))
                    {
                        if (e.UserState.ToString() == "Branch")
                        {
                            lcBrancCode.ItemsSource = _listBranchMaster = DeCompressor.Execute<List<GetBranchMaster>>(loitemlist[0].ListItem);
                            cbcZone.ItemsSource = _listZone = DeCompressor.Execute<List<GetZonalMaster>>(loitemlist[3].ListItem);
                            leRegion.ItemsSource = _listRegion = DeCompressor.Execute<List<GetRegionMaster>>(loitemlist[4].ListItem);
                        }
                        if (e.UserState.ToString() == "Family")
                        {
                            List<GetFamilyMaster> familyList = _listFamily = DeCompressor.Execute<List<GetFamilyMaster>>(loitemlist[1].ListItem);
                            checkForBranchFilter("Family");
                        }
                        if (e.UserState.ToString() == "SubFamily")
                        {
                            List<GetSubfamily> subfamilyList = _listSubFamily = DeCompressor.Execute<List<GetSubfamily>>(loitemlist[2].ListItem);
                            checkForBranchFilter("SubFamily");
                        }
                        if (e.UserState.ToString() == "Team")
                        {
                            List<GetTeamLeaderMaster> teamLeaderList = DeCompressor.Execute<List<GetTeamLeaderMaster>>(loitemlist[5].ListItem);
                            leTeamLeader.ItemsSource = null;
                            leTeamLeader.ItemsSource = teamLeaderList;
                        }
                        if (e.UserState.ToString() == "Introducer")
                        {
                            List<GetIntroducerMaster> introList = DeCompressor.Execute<List<GetIntroducerMaster>>(loitemlist[6].ListItem);
                            leIntroducer.ItemsSource = null;
                            leIntroducer.ItemsSource = introList;
                        }
                        if (e.UserState.ToString() == "Relation")
                        {
                            List<GetRelationshipMaster> relationList = DeCompressor.Execute<List<GetRelationshipMaster>>(loitemlist[7].ListItem);
                            leRelation.ItemsSource = null;
                            leRelation.ItemsSource = relationList;
                        }
                        if (e.UserState.ToString() == "Dealer")
                        {
                            List<GetDealerMaster> dealerList = _listDealerMaster = DeCompressor.Execute<List<GetDealerMaster>>(loitemlist[8].ListItem);
                            checkForBranchFilter("Dealer");
                        }
                    }
                IsLoading = false;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the rule list to the upper grid and the parameter panel to the first rule. Execute
        /// writes straight into _listRule through its out argument.
        /// </summary>
        void loData_getExchRuleCompleted(object sender, getExchRuleCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                loData.getExchRuleCompleted -= loData_getExchRuleCompleted;
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute<List<RenbevexFrontEndPrefSC>>(e.Result, out _listRule))
                    {
                        grExchangeSegment.ItemsSource = _listRule;
                        layFrontendpref.DataContext =  _listRule[0];
                       
                    }
            }
            catch (Exception loEx)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// A non-empty reply replaces the result rows, enables Save and disables Ok. An empty
        /// reply, or one that fails to unpack, leaves the grid and buttons as they were.
        /// </summary>
        private void loData_GetRelifrontendprefCompleted(object sender, GetRelifrontendprefCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                loData.GetRelifrontendprefCompleted -= loData_GetRelifrontendprefCompleted;
                List<RenbevexFrontEndPrefSC> Exchangesegment = new List<RenbevexFrontEndPrefSC>();
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute<List<RenbevexFrontEndPrefSC>>(e.Result, out Exchangesegment))
                    {
                        if (Exchangesegment != null)
                        {
                            if (Exchangesegment.Count > 0)
                            {
                                _listFrontendpref = new ObservableCollection<RenbevexFrontEndPrefSC>(Exchangesegment);
                                grConFrontendpref.ItemsSource = _listFrontendpref;
                                myOperation.SetEnable(ButtonType.Save, true);
                                myOperation.SetEnable(ButtonType.Ok, false);
                            }
                        }
                    }
                Exchangesegment = null;
            }
            catch (Exception loEx)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

       

        #endregion


        #region IBaseControl Members

        /// <summary>
        /// Title the host shows for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "FT Front End Preference";
        }

        /// <summary>
        /// No control is named for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl => null;

        /// <summary>
        /// Aborts the current service clients, detaches the code and XAML event handlers, clears
        /// locally set IsEnabled values, removes resources and sets every list and named element to
        /// null. Almost every method here reads those fields, so call this only when the screen is
        /// closing and not before any further use.
        /// </summary>
        public void Dispose()
        {
            if (loData != null)
            {
                // Aborting comes before unhooking, so a reply already on its way cannot reach a
                // handler of the closing screen.
                loData.Abort();
                loData.getExchRuleCompleted -= loData_getExchRuleCompleted;
                loData.GetGlobalSelectionDetailsCompleted -= loData_GetGlobalSelectionDetailsCompleted;
                loData.GetRelifrontendprefCompleted -= loData_GetRelifrontendprefCompleted;
                loData.UpdatefrontndprefCompleted -= loData_UpdatefrontndprefCompleted;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
            }
            //Events
            leFamily.PopupClosed -= leFamily_PopupClosed;
            leSubFamily.PopupClosed -= leSubFamily_PopupClosed;
            leRegion.PopupClosed -= leRegion_PopupClosed;
            leTeamLeader.PopupClosed -= leTeamLeader_PopupClosed;
            leIntroducer.PopupClosed -= leIntroducer_PopupClosed;
            leRegion.PopupClosed -= leRelation_PopupClosed;
            leDealer.PopupClosed -= leDealer_PopupClosed;
            leRelation.PopupClosed -= leRelation_PopupClosed;
            chkEntireClient.EditValueChanged -= chkEntireClient_EditValueChanged;
            chkEntireRegion.EditValueChanged -= chkEdit_EditValueChanged;
            chkBranchSelection.EditValueChanged -= chkEdit_EditValueChanged;
            chkFamilySelection.EditValueChanged -= chkEdit_EditValueChanged;
            chkSubGroupSelection.EditValueChanged -= chkEdit_EditValueChanged;
            chkEntireTeam.EditValueChanged -= chkEdit_EditValueChanged;
            chkEntireIntroducer.EditValueChanged -= chkEdit_EditValueChanged;
            chkEntireRelation.EditValueChanged -= chkEdit_EditValueChanged;
            chkEntireDealer.EditValueChanged -= chkEdit_EditValueChanged;
            cbcZone.PopupClosed -= cbcZone_PopupClosed;
            // ClearValue removes a locally set IsEnabled and leaves the property to its default or
            // other value sources.
            chkRecentAddedClient.ClearValue(UIElement.IsEnabledProperty);
            chkBranchSelection.ClearValue(UIElement.IsEnabledProperty);
            lcBrancCode.ClearValue(UIElement.IsEnabledProperty);
            chkFamilySelection.ClearValue(UIElement.IsEnabledProperty);
            leFamily.ClearValue(UIElement.IsEnabledProperty);
            chkSubGroupSelection.ClearValue(UIElement.IsEnabledProperty);
            leSubFamily.ClearValue(UIElement.IsEnabledProperty);
            // These keys are removed from this control's own resource dictionary.
            this.Resources.Remove("GridYelloBackGround");
            this.Resources.Remove("GetReversBoolValue");
            this.Resources.Remove("MyGridRowStateTemplateConverter");
            this.Resources.Remove("GridRowIndicatorContentTemplate");
            this.Resources.Remove("dragElementTemplate");
            // The grid source is cleared before the lists are set to null, so the grid no longer
            // holds the row collection.
            grConFrontendpref.ItemsSource = null;
            _listSubFamily=null;
             _listFamily = null;
             _listBranchMaster = null;
             _listZone = null;
             _listRegion = null;
             _listDealerMaster = null;
             _listFrontendpref = null;
             _listRule = null;
             _Selctioncriteria = null;
             _Depositheads = null;
             _CurrActionControl = null;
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
            leRegion = null;
            chkBranchSelection = null;
            lcBrancCode = null;
            chkFamilySelection = null;
            leFamily = null;
            chkSubGroupSelection = null;
            leSubFamily = null;
            chkEntireTeam = null;
            leTeamLeader = null;
            chkEntireIntroducer = null;
            leIntroducer = null;
            chkEntireRelation = null;
            leRelation = null;
            chkEntireDealer = null;
            leDealer = null;
            cboSelectioncriteria = null;
            grExchangeSegment = null;
            gcProductName = null;
            gvExchangeSegment = null;
            panelParameters = null;
            layFrontendpref = null;
            ntxtMarginIndicator = null;
            nClienmarginperc = null;
            ntxtTopupMargin = null;
            ntxtmtfMargin = null;
            ntxtptstMargin = null;
            ntxtMTMpresquareoffper = null;
            ntxtMTMautosquareoffper= null;
            ntxtdeliveryMargin = null;
            nchkincludemtmp = null;
            nchkincludemtml = null;
            nchkincludeexpmargin = null;
            nchkautosquareoffmode= null;
            nchkinclBrok = null;
            nchkforcesquareoffmode= null;
            nchkptstsquareoffmode= null;
            nchkinclbookedprofit = null;
            nchkinclbookedloss = null;
            nchkinclnetpremium= null;
            nchkinclsurvforAMO= null;
            nchkpresquareoffmode = null;
            nchkdeliveryallowed = null;
            nchkmarginplusallowed= null;
            nchkmtfallowed = null;
            nchkptstallowed = null;
            nchkmarginallowedlist = null;
            nchkdeliveryallowedlist = null;
            ntxtmaxorders = null;
            ctxtmargintemplateid = null;
            ctxtdeliverytemplateid = null;
            ctxtmargplustemplateid = null;
            ctxtMTFtemplateid = null;
            ctxtptsttemplateid = null;
            nchkmarginplusallowedlist= null;
            nchkMTFallowedlist = null;
            nchkPTSTallowedlist= null;
            nchkinactuseronmtmsqoff= null;
            nchkinclmtmprofformtm= null;
            nchkinclbookedrofformtm= null;
            nchksurvfortradmodif= null;
            cboMargindepoheads = null;
            cboDelidepoheads= null;
            cbomtfdepoheads = null;
            cboptstdepoheads = null;
            cbomarginplusdepoheads= null;
            btnBasic = null;
            grConFrontendpref = null;
            gcMarginInd = null;
            gceClmarginperc = null;
            gceTopupmargin = null;
            gceMaxorders= null;
            gceMTFMargperc= null;
            gcePTSTMargperc= null;
            gceDelMargperc= null;
            gceinclMTMP= null;
            gceinclMTML= null;
            gceinclExpMarg= null;
            gceinclBookedprofit= null;
            gceinclBookedloss= null;
            gceinclPremium= null;
            gceinclSurveiliance= null;
            gcePreSqoffmode= null;
            gceAutoSqoffmode= null;
            gceForceSqoffmode= null;
            gcePTSTSqoffmode= null;
            gceMTMPreSqoffperc= null;
            gceMTMAutoSqoffperc= null;
            gceAllowedMargin= null;
            gceAllowedDelivery= null;
            gceAllowedMarginplus= null;
            gceAllowedMTF= null;
            gceAllowedPTST= null;
            gceMarginTempl= null;
            gceDeliveryTempl= null;
            gceMarginPlusTempl= null;
            gcenmtfTempl= null;
            gcePTSTTempl= null;
            gceAllowedlistMargin= null;
            gceAllowedlistDel= null;
            gceAllowedlistMarginplus= null;
            gceAllowedlistMTF= null;
            gceAllowedlistPTST= null;
            gceInactiveuseronMTMsqoff= null;
            gceInclMTMprofitonMTM= null;
            gceInclBookedprofitonMTM= null;
            gceMarginDepohead= null;
            gceDelDepohead= null;
            gceMTFDepohead= null;
            gcePTSTDepohead= null;
            gceMarginplusDepohead= null;
            gceSurvModify= null;
            gceInclBrokerage= null;
            grVwFrontendpref = null;
            DataContext = null;
        }
        #endregion
    }
}
