/*
 * Drives the selection panel of a client risk screen and its Add and Refresh actions. Nine
 * "entire" checkboxes (zone, region, branch, family, sub-group, team leader, introducer, relation,
 * dealer) each pair with a multi-select lookup, and a separate entire-client box governs the
 * client lookup. Ticking a box clears and locks its lookup and calls that dimension's filter
 * routine; unticking reopens it, and for six dimensions asks the master service for a list that
 * arrives in proxy_GetGlobalSelectionDetailsCompleted. Each popup-closed handler joins the ticked
 * codes into the lookup text and falls back to ticking the box when nothing is chosen. Refresh
 * fills gcProductRiskID from the chosen template's rows, or from default rows when no template
 * matches.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Data;
using AppControls;
using Model;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Editors;
using FenraTo.Master;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Core.ConditionalFormatting;
using DevExpress.XtraGrid.Export;
using System.Windows.Interactivity;
using DevExpress.Xpf.Grid.Printing;

namespace FenraTo.MISReports
{
    public partial class ClientRiskDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// One handler serves all nine dimension boxes and tells them apart by comparing sender
        /// with each field. Checked means the whole dimension applies; unchecked means the user
        /// will pick items from the paired lookup.
        /// </summary>
        private void chkEdit_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            DevExpress.Xpf.Editors.CheckEdit chkedt = sender as DevExpress.Xpf.Editors.CheckEdit;

            // Convert.ToBoolean turns a null NewValue into false, so an indeterminate box takes
            // the unchecked branch.
            if (Convert.ToBoolean(e.NewValue))
            {
                // Blanking selectionCriteria stops the service call below, since no master
                // list is needed while a whole dimension applies.
                selectionCriteria = string.Empty;
                if (chkedt == chkEntireZone)
                {
                    listZone = cbcZone.ItemsSource as List<GetZonalMaster>;
                    // Each zone is rebuilt as a new item with NSelect false and the list is
                    // rebound. Only code and name are copied. For example, Z1 ticked and Z2
                    // unticked become two fresh, unticked items.
                    listZone = listZone.Select(zone => new GetZonalMaster { CZOCODE = zone.CZOCODE, CZONAME = zone.CZONAME, NSelect = false }).ToList();
                    cbcZone.Text = string.Empty;
                    // UnselectAllItems clears the combo's own selection, which cbcZone_PopupClosed
                    // reads through SelectedItems.
                    cbcZone.UnselectAllItems();
                    cbcZone.ItemsSource = listZone;
                    this.checkForZoneFilter();
                }
                else if (chkedt == chkEntireRegion)
                {
                    listRegion = lookUpRegion.ItemsSource as List<GetRegionMaster>;
                    // This is the same reset as for zones. The parent zone code and name are
                    // carried onto each rebuilt region.
                    listRegion = listRegion.Select(region => new GetRegionMaster { CROCODE = region.CROCODE, CRONAME = region.CRONAME, CZOCODE = region.CZOCODE, CZONAME = region.CZONAME, NSelect = false }).ToList();
                    lookUpRegion.Text = string.Empty;
                    lookUpRegion.ItemsSource = listRegion;
                    this.checkForRegionFilter();
                    // The lookup is disabled after the filter call and stays locked until this box
                    // is unticked again.
                    lookUpRegion.IsEnabled = false;
                }
                else if (chkedt == chkBranchSelection)
                {
                    listBranchMaster = leBrancCode.ItemsSource as List<GetBranchMaster>;
                    leBrancCode.Text = string.Empty;
                    // Branch rows are rebuilt unticked, with their region and zone columns copied.
                    listBranchMaster = listBranchMaster.Select(branch => new GetBranchMaster { NSelect = false, BRANCHCODE = branch.BRANCHCODE, BRANCHNAME = branch.BRANCHNAME, CROCODE = branch.CROCODE, CRONAME = branch.CRONAME, CZOCODE = branch.CZOCODE, CZONAME = branch.CZONAME }).ToList();
                    leBrancCode.ItemsSource = listBranchMaster;
                    // The client lookup is rebound to the rows of _listSearch whose FIBSTYPE is
                    // "CLIENT". The same row objects are reused, so their NSelect ticks are kept.
                    leCldetails.ItemsSource = null;
                    leCldetails.ItemsSource = _listSearch.Where(p => p.FIBSTYPE.Equals("CLIENT")).ToList();
                    leBrancCode.IsEnabled = false;
                }
                else if (chkedt == chkFamilySelection)
                {
                    // Unlike zone, region and branch, the family items' NSelect flags are not
                    // reset here. Only the text is cleared and the lookup locked.
                    lookupFamily.IsEnabled = false;
                    lookupFamily.Text = string.Empty;
                    this.checkForFamilyFilter("");
                }
                else if (chkedt == chkSubGroupSelection)
                {
                    lookupSubFamily.Text = string.Empty;
                    lookupSubFamily.IsEnabled = false;
                    this.checkForSubFamilyFilter("");
                }
                else if (chkedt == chkEntireTeam)
                {
                    lookUpTeamLeader.Text = string.Empty;
                    lookUpTeamLeader.IsEnabled = false;
                    this.checkForTeamLeader("");
                }
                else if (chkedt == chkEntireIntroducer)
                {
                    lookUpIntroducer.Text = string.Empty;
                    lookUpIntroducer.IsEnabled = false;
                    this.checkForIntroducer("");
                }
                else if (chkedt == chkEntireRelation)
                {
                    lookUpRelation.Text = string.Empty;
                    lookUpRelation.IsEnabled = false;
                    this.checkForRelation("");
                }
                else if (chkedt == chkEntireDealer)
                {
                    lookUpDealer.Text = string.Empty;
                    lookUpDealer.IsEnabled = false;
                    this.checkForDealer("");
                }

            }
            else
            {
                // The criterion is reset first. Zone, region and branch never set it, so unticking
                // them re-enables the lookup without reloading its list.
                selectionCriteria = string.Empty;
                if (chkedt == chkFamilySelection)
                {
                    selectionCriteria = "Family";
                    // "(Not Selected)" is the placeholder until a popup-closed handler replaces it
                    // with the joined codes.
                    lookupFamily.Text = "(Not Selected)";
                    lookupFamily.IsEnabled = true;
                }
                else if (chkedt == chkBranchSelection)
                {
                    leBrancCode.IsEnabled = true;
                    leBrancCode.Text = "(Not Selected)";
                }
                else if (chkedt == chkEntireRegion)
                {
                    lookUpRegion.IsEnabled = true;
                    lookUpRegion.Text = "(Not Selected)";
                }

                // cbcZone only gets its placeholder text here, because the checked branch never
                // disabled it.
                if (chkedt == chkEntireZone)
                {
                    cbcZone.Text = "(Not Selected)";
                }
                else if (chkedt == chkSubGroupSelection)
                {
                    lookupSubFamily.IsEnabled = true;
                    selectionCriteria = "SubFamily";
                    lookupSubFamily.Text = "(Not Selected)";
                }
                else if (chkedt == chkEntireTeam)
                {
                    lookUpTeamLeader.IsEnabled = true;
                    selectionCriteria = "Team";
                    lookUpTeamLeader.Text = "(Not Selected)";
                }
                else if (chkedt == chkEntireIntroducer)
                {
                    lookUpIntroducer.IsEnabled = true;
                    selectionCriteria = "Introducer";
                    lookUpIntroducer.Text = "(Not Selected)";
                }
                else if (chkedt == chkEntireRelation)
                {
                    lookUpRelation.IsEnabled = true;
                    selectionCriteria = "Relation";
                    lookUpRelation.Text = "(Not Selected)";
                }
                else if (chkedt == chkEntireDealer)
                {
                    lookUpDealer.IsEnabled = true;
                    selectionCriteria = "Dealer";
                    lookUpDealer.Text = "(Not Selected)";
                }
            }

            // Only family, sub-family, team, introducer, relation and dealer reach this call. A
            // new proxy is created and its completion handler attached on every call, and the
            // criterion is passed as both arguments.
            if (!string.IsNullOrEmpty(selectionCriteria))
            {
                // IsLoading is raised before the asynchronous request starts; this method never
                // lowers it.
                IsLoading = true;
                proxy = ServiceFactory.CreateMasterClient();
                proxy.GetGlobalSelectionDetailsCompleted += new EventHandler<MasterProxy.GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
                proxy.GetGlobalSelectionDetailsAsync(selectionCriteria, selectionCriteria);

            }

        }

        /// <summary>
        /// Runs when the client lookup closes. It stores the bound list back into _listSearch, so
        /// popup ticks become the shared client list that btnbasic_AddClick later unticks.
        /// </summary>
        private void leCldetails_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (leCldetails.ItemsSource == null)
                return;

            // If ItemsSource is another list type, the cast gives null and the text is left
            // unchanged.
            _listSearch = leCldetails.ItemsSource as List<getClientlisttable>;

            // OOWNCODE of the ticked rows is comma-joined: C01 ticked, C02 not and C03 ticked give
            // "C01,C03".
            if (_listSearch != null)
                leCldetails.Text = string.Join(",", _listSearch.Where(x => x.NSelect.Equals(true)).Select(y => y.OOWNCODE));
        }

        /// <summary>
        /// Warns when a percentage column exceeds 100. It only shows a message and leaves the
        /// entered value in the cell. The sender grid is null-checked, but the value is read from
        /// gcProductRiskID at its focused row.
        /// </summary>
        private void grProductRiskID_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (grProductRiskID != null)
            {
                string FieldName = (e as CellValueEventArgs).Column.FieldName;

                if (FieldName.Equals("AdditionalMarginPercent") || FieldName.Equals("TopUpPerSpan") ||
                    FieldName.Equals("TopUpPerExposure")
                    || FieldName.Equals("MarginPercent") || FieldName.Equals("DeliveryPercent"))
                {
                    // For a double or decimal cell, Convert.ToInt32 rounds to nearest with ties to
                    // even. So 100.4 and 100.5 both give 100 and pass, while 100.6 gives 101 and
                    // warns. A null cell gives 0.
                    int intValue = Convert.ToInt32(gcProductRiskID.GetCellValue(gcProductRiskID.View.FocusedRowHandle,
                                                                                FieldName));
                    if (intValue > 100)
                        MessageHelper.Show((e as CellValueEventArgs).Column.Header +
                                           " cannot be greater than 100.");

                }
            }
        }


        /// <summary>
        /// Called by chkEntireClient_EditValueChanged with the new box value. True collapses the
        /// dimension group, ticks all nine boxes and blanks every lookup text and the zone
        /// selection. False only expands the group and leaves boxes and lookups as they are.
        /// </summary>
        private void setSelectionCriteria(bool value)
        {

            grpEntireClient.IsCollapsed = value;
            if (value)
            {
                // Boxes that are already ticked do not change value, so only the others raise a
                // change event.
                chkBranchSelection.IsChecked = true;
                chkFamilySelection.IsChecked = true;
                chkSubGroupSelection.IsChecked = true;
                chkEntireDealer.IsChecked = true;
                chkEntireIntroducer.IsChecked = true;
                chkEntireRegion.IsChecked = true;
                chkEntireRelation.IsChecked = true;
                chkEntireZone.IsChecked = true;
                chkEntireTeam.IsChecked = true;
                // The texts are blanked after the boxes are ticked, so these empty strings are the
                // final text.
                leBrancCode.Text = string.Empty;
                lookupFamily.Text = string.Empty;
                lookupSubFamily.Text = string.Empty;
                lookUpDealer.Text = string.Empty;
                lookUpIntroducer.Text = string.Empty;
                lookUpRegion.Text = string.Empty;
                lookUpRelation.Text = string.Empty;
                lookUpTeamLeader.Text = string.Empty;
                cbcZone.Text = string.Empty;
                cbcZone.UnselectAllItems();
            }
        }

        /// <summary>
        /// Ticked branch codes become selectedBranch and the lookup text; B1 and B3 ticked give
        /// "B1,B3". Unlike most lookups, the branch filter runs before the empty check, so it runs
        /// even with nothing ticked. An empty result then ticks chkBranchSelection.
        /// </summary>
        private void leBrancCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (leBrancCode.ItemsSource == null)
                return;

            listBranch = leBrancCode.ItemsSource as List<GetBranchMaster>;
            selectedBranch = string.Join(",", listBranch.Where(x => x.NSelect == true).Select(y => y.BRANCHCODE));
            leBrancCode.Text = selectedBranch;
            this.checkForBranchFilter("");
            if (string.IsNullOrEmpty(selectedBranch))
                chkBranchSelection.IsChecked = true;
               
        }

        /// <summary>
        /// Ticked family codes become selectedFamily and the text. With none ticked, ticking
        /// chkFamilySelection hands the reset to the checked branch of chkEdit_EditValueChanged,
        /// which calls checkForFamilyFilter itself. So the filter is called here only for a
        /// non-empty selection.
        /// </summary>
        private void lookupFamily_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lookupFamily.ItemsSource == null)
                return;

            listFamily = lookupFamily.ItemsSource as List<GetFamilyMaster>;
            selectedFamily = string.Join(",", listFamily.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
            lookupFamily.Text = selectedFamily;

            if (string.IsNullOrEmpty(selectedFamily))
                chkFamilySelection.IsChecked = true;
            else
                this.checkForFamilyFilter("");
                
        }

        /// <summary>
        /// This follows the same flow as the family lookup, with sub-group codes and
        /// chkSubGroupSelection.
        /// </summary>
        private void lookupSubFamily_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lookupSubFamily.ItemsSource == null)
                return;

            listSubFamily = lookupSubFamily.ItemsSource as List<GetSubfamily>;
            selectedSubFamily = string.Join(",", listSubFamily.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
            lookupSubFamily.Text = selectedSubFamily;

            if (string.IsNullOrEmpty(selectedSubFamily))
                chkSubGroupSelection.IsChecked = true;
            else
                this.checkForSubFamilyFilter("");
        }

        /// <summary>
        /// Zones come from the combo's SelectedItems, not NSelect flags. The filter runs first. An
        /// empty selection then ticks chkEntireZone, while a null SelectedItems leaves the box
        /// untouched.
        /// </summary>
        private void cbcZone_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            checkForZoneFilter();

            if (cbcZone.SelectedItems != null && cbcZone.SelectedItems.Count == 0)
                chkEntireZone.IsChecked = true;
        }

        /// <summary>
        /// Like branch, the region filter runs on every close, and an empty region selection ticks
        /// chkEntireRegion.
        /// </summary>
        private void leRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lookUpRegion.ItemsSource == null)
                return;

            listRegion = lookUpRegion.ItemsSource as List<GetRegionMaster>;
            selectedRegion = string.Join(",", listRegion.Where(x => x.NSelect == true).Select(y => y.CROCODE));
            lookUpRegion.Text = selectedRegion;
            checkForRegionFilter();

            if (string.IsNullOrEmpty(selectedRegion))
                chkEntireRegion.IsChecked = true;
        }

        /// <summary>
        /// Same pattern as family: the comma-joined OOWNCODE of ticked rows becomes both
        /// selectedTeamLeader and the text. An empty result ticks chkEntireTeam; otherwise
        /// checkForTeamLeader runs.
        /// </summary>
        private void lookUpTeamLeader_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lookUpTeamLeader.ItemsSource == null)
                return;

            listTeamLeader = lookUpTeamLeader.ItemsSource as List<GetTeamLeaderMaster>;
            selectedTeamLeader = string.Join(",", listTeamLeader.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
            lookUpTeamLeader.Text = selectedTeamLeader;

            if (string.IsNullOrEmpty(selectedTeamLeader))
                chkEntireTeam.IsChecked = true;
            else
                this.checkForTeamLeader("");
        }

        /// <summary>
        /// This is the family pattern for introducers: an empty result ticks chkEntireIntroducer,
        /// otherwise checkForIntroducer runs.
        /// </summary>
        private void lookUpIntroducer_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lookUpIntroducer.ItemsSource == null)
                return;

            listIntroducer = lookUpIntroducer.ItemsSource as List<GetIntroducerMaster>;
            selectedIntroducer = string.Join(",", listIntroducer.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
            lookUpIntroducer.Text = selectedIntroducer;

            if (string.IsNullOrEmpty(selectedIntroducer))
                chkEntireIntroducer.IsChecked = true;
            else
                this.checkForIntroducer("");
        }

        /// <summary>
        /// This is the family pattern for relations, using chkEntireRelation and checkForRelation.
        /// </summary>
        private void lookUpRelation_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lookUpRelation.ItemsSource == null)
                return;

            listRelation = lookUpRelation.ItemsSource as List<GetRelationshipMaster>;
            selectedRelation = string.Join(",", listRelation.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
            lookUpRelation.Text = selectedRelation;

            if (string.IsNullOrEmpty(selectedRelation))
                chkEntireRelation.IsChecked = true;
            else
                this.checkForRelation("");
        }

        /// <summary>
        /// Space opens the zone popup from the keyboard; other keys are left to the combo.
        /// </summary>
        private void cbcZone_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cbcZone.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// This is the family pattern for dealers, using chkEntireDealer and checkForDealer.
        /// </summary>
        private void lookUpDealer_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lookUpDealer.ItemsSource == null)
                return;

            listDealer = lookUpDealer.ItemsSource as List<GetDealerMaster>;
            selectedDealer = string.Join(",", listDealer.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
            lookUpDealer.Text = selectedDealer;

            if (string.IsNullOrEmpty(selectedDealer))
                chkEntireDealer.IsChecked = true;
            else
                this.checkForDealer("");
        }

        /// <summary>
        /// Unticking, to choose specific clients, loads the client list and requests the branch
        /// master list. It also locks the region, branch and family lookups and opens the client
        /// lookup. Ticking makes the client lookup read-only and disables Add. setSelectionCriteria
        /// follows in both cases, so ticking also ticks all nine dimension boxes.
        /// </summary>
        private void chkEntireClient_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (!Convert.ToBoolean(e.NewValue))
            {
                IsLoading = true;
                this.GetClientList();
                proxy = ServiceFactory.CreateMasterClient();
                proxy.GetGlobalSelectionDetailsCompleted += new EventHandler<MasterProxy.GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
                // "Branch" is sent directly on a fresh proxy rather than through
                // selectionCriteria, and its result reaches the same completion handler.
                proxy.GetGlobalSelectionDetailsAsync("Branch", "Branch");
                // The dimension boxes keep their state here, because setSelectionCriteria(false)
                // does not untick them.
                this.lookUpRegion.IsEnabled = false;
                this.leBrancCode.IsEnabled = false;
                lookupFamily.IsEnabled = false;
                this.leCldetails.IsEnabled = true;
                RecAddClient = true;
                this.crud.SetEnable(ButtonType.Add, true);
                this.crud.SetEnable(ButtonType.Refresh, true);
            }

            else
            {
                this.leCldetails.IsEnabled = false;
                this.leCldetails.IsReadOnly = true;
                this.crud.SetEnable(ButtonType.Add, false);
            }
            setSelectionCriteria(Convert.ToBoolean(e.NewValue));
        }

        private void btnbasic_RefreshClick(object sender, BasicButtonArgs e)
        {
            // The prompt appears only when the client text is empty, the template text is empty or
            // two spaces, and chkEntireClient is true or null. With the box unticked, an empty
            // client text still reaches the loading branch.
            if (leCldetails.Text == string.Empty
                && (ccboRiskTemplateCode.Text == string.Empty || ccboRiskTemplateCode.Text == "  ")
                && chkEntireClient.IsChecked != false)
            {
                MessageHelper.Show("Enter the Client Code or Template Code");
                // Both branches reset the form to New and cancel the pending transaction. They
                // differ in whether Save stays enabled.
                crud.CurrFormState = FormStates.New;
                crud.CancelTransaction();
                this.crud.SetEnable(ButtonType.Save, true);
                this.crud.SetEnable(ButtonType.Add, true);
            }
            else
            {
                crud.CurrFormState = FormStates.New;
                crud.CancelTransaction();
                this.crud.SetEnable(ButtonType.Add, true);
                this.crud.SetEnable(ButtonType.Save, false);
                // Template rows are picked by exact match of RiskTemplateCode with the combo text.
                // A blank or two-space text normally matches nothing and falls to the default
                // rows.
                string str = ccboRiskTemplateCode.Text;
                List<GetClientRiskTemplate> TempDetails = new List<GetClientRiskTemplate>();
                TempDetails = Model.ListHelper.copy(_listRiskTempDetails.Where(rec => rec.RiskTemplateCode == str).ToList());
                if (TempDetails.Count == 0)
                {
                    // With no matching template, every row copied from _listRiskID is labelled
                    // DEFAULT MARGIN, whatever its stored code.
                    List<GetClientRiskTemplate> copyID = Model.ListHelper.copy(_listRiskID);
                    foreach (var item in copyID)
                    {
                        item.MarginType = "DEFAULT MARGIN"; //Display as Default Margin
                    }
                    gcProductRiskID.ItemsSource = copyID;
                    lytSlecttion.IsCollapsed = true;
                }
                else
                {

                    // Single-letter margin codes become display labels; for example, "H" shows as
                    // "HIGHEST OF VAR OR DEFAULT MARGIN". Any other code is shown unchanged.
                    for (int i = 0; i < TempDetails.Count; i++)
                    {
                        if (TempDetails[i].MarginType == "V")
                            TempDetails[i].MarginType = "VAR MARGIN"; //Display as Var Margin
                        else if (TempDetails[i].MarginType == "D")
                            TempDetails[i].MarginType = "DEFAULT MARGIN"; //Display as Default Margin
                        else if (TempDetails[i].MarginType == "H")
                            TempDetails[i].MarginType = "HIGHEST OF VAR OR DEFAULT MARGIN"; //Display as Highest of Var or Default Margin
                        else if (TempDetails[i].MarginType == "B")
                            TempDetails[i].MarginType = "BROKER MARGIN"; //Display as Broker Margin

                    }
                    gcProductRiskID.ItemsSource = TempDetails;
                    lytSlecttion.IsCollapsed = true;
                }
                // This is set only when rows were loaded; the prompt path leaves CurrCRUDState as
                // it was.
                CurrCRUDState = "Inserted";
            }
            // This runs on both paths, so the client and template code columns are hidden and
            // SaveFlag becomes "N" even after the prompt.
            colClientcode.Visible = colRiskTemplatecode.Visible = false;
            SaveFlag = "N";


        }

        /// <summary>
        /// A blank, null or two-space template text counts as no template and allows editing. Any
        /// other text locks editing through AllowEditing(false), using the same placeholder test as
        /// btnbasic_RefreshClick.
        /// </summary>
        private void ccboRiskTemplateCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            ComboBoxEdit cbe = (ComboBoxEdit)sender;
            if (((DevExpress.Xpf.Editors.TextEditBase)cbe).Text == "  " || ((DevExpress.Xpf.Editors.TextEditBase)cbe).Text == null || ((DevExpress.Xpf.Editors.TextEditBase)cbe).Text == "")
                AllowEditing(true);
            else
                AllowEditing(false);
        }

        /// <summary>
        /// Prepares a new entry: it clears the bound record and texts, unlocks editors, disables
        /// the pager and the navigation and exit buttons, and empties the client lookup.
        /// </summary>
        private void btnbasic_AddClick(object sender, BasicButtonArgs e)
        {
            this.crud.SetEnable(ButtonType.Save, true);
            this.crud.SetEnable(ButtonType.Add, true);
            this.ccboRiskTemplateCode.IsEnabled = true;
            // Focus is queued on the dispatcher, so it runs after this handler finishes, including
            // the enabling or disabling of leCldetails below.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
            {
                this.leCldetails.Focus();
            }));
            // Clearing DataContext detaches the layout from the previous record before ClearsText
            // runs.
            LayoutRoot.DataContext = null;
            ClearsText();
            AllowEditing(true);
            EnableDisable(true);
            Readonly(false);
            myPager.IsEnabled = false;
            this.crud.SetEnable(ButtonType.Previous, false);
            this.crud.SetEnable(ButtonType.Next, false);
            this.crud.SetEnable(ButtonType.Exit, false);
            this.btnBasic.IsEnabled = true;
            this.chkRecAddClient.IsEnabled = true;
            this.leCldetails.Text = "";
            this.leCldetails.ItemsSource = null;
            // Every row of the shared client list is unticked, so the next popup join in
            // leCldetails_PopupClosed starts from no selection. These are the same row objects
            // that chkEdit_EditValueChanged rebinds in the branch case.
            for (int i = 0; i < _listSearch.Count; i++)
            {
                if (_listSearch[i].NSelect == true)
                {
                    _listSearch[i].NSelect = false;
                }
            }
            // The client lookup and Add follow the entire-client box. A ticked or null box
            // overrides the Add enabling made at the top.
            if (chkEntireClient.IsChecked == false)
            {
                this.leCldetails.IsEnabled = true;
                this.crud.SetEnable(ButtonType.Add, true);

            }
            else
            {
                this.leCldetails.IsEnabled = false;
                this.crud.SetEnable(ButtonType.Add, false);

            }
        }



    }
}
