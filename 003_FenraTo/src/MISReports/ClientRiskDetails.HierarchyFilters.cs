/*
 * Narrows the branch and client lookups to what the user has ticked in the region, zone, family,
 * subfamily, team leader and introducer selectors. Each method reads the current selection from
 * the NSelect flags on the items bound to its lookup, or from the zone combo's SelectedItems. It
 * joins the full client list _listSearch or the branch list _listBranchMaster against that
 * selection and rebinds leBrancCode and leCldetails with newly built copies whose NSelect starts
 * false. When nothing is ticked, the full lists are bound again instead. The results go into the
 * shared fields listFilteredBranch and listFilteredClient, so whichever method ran last decides
 * what the client lookup shows.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Threading;

namespace FenraTo.MISReports
{
    public partial class ClientRiskDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Region selection takes precedence over zone selection. Zones are consulted only when no
        /// region is ticked, and when neither is ticked both lookups get their full master lists
        /// back.
        /// </summary>
        private void checkForRegionFilter()
        {
            // Requires lookUpRegion.ItemsSource to be a List<GetRegionMaster>. With any other
            // source the as cast gives null and Where throws ArgumentNullException.
            listSelectedRegion = (lookUpRegion.ItemsSource as List<GetRegionMaster>).Where(x => x.NSelect == true).ToList();
            if (listSelectedRegion.Count == 0)
            {

                if (cbcZone.SelectedItems.Count == 0)
                {
                    // Setting null first makes the editor rebind even when the same list instance
                    // is assigned again, which is the case here with the master lists.
                    leBrancCode.ItemsSource = null;
                    leBrancCode.ItemsSource = _listBranchMaster;
                    leCldetails.ItemsSource = null;
                    leCldetails.ItemsSource = _listSearch;
                }
                else
                {
                    listSelectedZone = cbcZone.SelectedItems.Cast<GetZonalMaster>().ToList();
                    // The inner join on zone code keeps only branches in a ticked zone, sorted by
                    // branch code. New GetBranchMaster objects are built, so their NSelect ticks
                    // start cleared and the entries in _listBranchMaster keep their own flags.
                    listFilteredBranch = _listBranchMaster.Join(listSelectedZone, branch => branch.CZOCODE, zone => zone.CZOCODE, (branch, zone) => new { branch, zone })
                     .OrderBy(a => a.branch.BRANCHCODE).Select(a => new GetBranchMaster()
                     {
                         NSelect = false,
                         BRANCHCODE = a.branch.BRANCHCODE,
                         BRANCHNAME = a.branch.BRANCHNAME,
                         CROCODE = a.branch.CROCODE,
                         CRONAME = a.branch.CRONAME,
                         CZOCODE = a.branch.CZOCODE,
                         CZONAME = a.branch.CZONAME
                     }).ToList();

                    leBrancCode.ItemsSource = null;
                    leBrancCode.ItemsSource = listFilteredBranch;

                    // Clients are matched on their own ZONE field rather than through the filtered
                    // branch list, unlike the region path below. For example, with zones Z1 and Z2
                    // ticked, a client whose ZONE is Z3 is dropped.
                    listFilteredClient = _listSearch.Join(listSelectedZone, client => client.ZONE, zone => zone.CZOCODE, (client, zone) => new { client, zone })
                         .OrderBy(a => a.client.FIBSACCT).Select(a => new getClientlisttable
                         {
                             NSelect = false,
                             OOWNCODE = a.client.OOWNCODE,
                             FIBSACCT = a.client.FIBSACCT,
                             FIBSTYPE = a.client.FIBSTYPE,
                             DEALERCODE = a.client.DEALERCODE,
                             FAMILY = a.client.FAMILY,
                             SUBFAMILY = a.client.SUBFAMILY,
                             BRCODE = a.client.BRCODE,
                             ZONE = a.client.ZONE,
                             REGION = a.client.REGION,
                             TEAMLEADER = a.client.TEAMLEADER,
                             CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                             CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE
                         }
                             ).ToList();

                    leCldetails.ItemsSource = null;
                    leCldetails.ItemsSource = listFilteredClient;
                }
            }
            else
            {
                // A branch is kept when its CROCODE matches a ticked region. Example: with region
                // R1 ticked and branches B1 (R1), B2 (R2) and B3 (R1), listFilteredBranch becomes
                // B1, B3.
                listFilteredBranch = _listBranchMaster.Join(listSelectedRegion, branch => branch.CROCODE, region => region.CROCODE, (branch, region) => new { branch, region })
                     .OrderBy(a => a.branch.BRANCHCODE).Select(a => new GetBranchMaster()
                     {
                         NSelect = false,
                         BRANCHCODE = a.branch.BRANCHCODE,
                         BRANCHNAME = a.branch.BRANCHNAME,
                         CROCODE = a.branch.CROCODE,
                         CRONAME = a.branch.CRONAME,
                         CZOCODE = a.branch.CZOCODE,
                         CZONAME = a.branch.CZONAME
                     }).ToList();

                // Clients are then filtered through that branch list by BRCODE, so in the example
                // only clients of B1 or B3 remain, sorted by FIBSACCT. Join emits one row per
                // matching pair, so a client appears once for each branch row carrying its code.
                listFilteredClient = _listSearch.Join(listFilteredBranch, client => client.BRCODE, branch => branch.BRANCHCODE, (client, branch) => new { client, branch })
                    .OrderBy(a => a.client.FIBSACCT).Select(a => new getClientlisttable
                    {
                        NSelect = false,
                        OOWNCODE = a.client.OOWNCODE,
                        FIBSACCT = a.client.FIBSACCT,
                        FIBSTYPE = a.client.FIBSTYPE,
                        DEALERCODE = a.client.DEALERCODE,
                        FAMILY = a.client.FAMILY,
                        SUBFAMILY = a.client.SUBFAMILY,
                        BRCODE = a.client.BRCODE,
                        ZONE = a.client.ZONE,
                        REGION = a.client.REGION,
                        TEAMLEADER = a.client.TEAMLEADER,
                        CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                        CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE
                    }
                        ).ToList();

                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = listFilteredClient;

                leBrancCode.ItemsSource = null;
                leBrancCode.ItemsSource = listFilteredBranch;
                // When chkBranchSelection is ticked the branch editor text is cleared; otherwise
                // it shows the "(Not Selected)" placeholder. The zone path above leaves this text
                // as it was.
                leBrancCode.Text = chkBranchSelection.IsChecked == true ? string.Empty : "(Not Selected)";
            }

        }
        /// <summary>
        /// Restricts the client lookup to clients whose FAMILY equals the OOWNCODE of a ticked
        /// family, or restores the full client list when no family is ticked.
        /// </summary>
        private void checkForFamilyFilter(string filterCriteria)
        {
            listFamily = null;
            // lookupFamily.ItemsSource must be a List<GetFamilyMaster>. Otherwise listFamily is
            // null and the Where on the next line throws.
            listFamily = lookupFamily.ItemsSource as List<GetFamilyMaster>;
            List<GetFamilyMaster> listSelectedFamily = listFamily.Where(p => p.NSelect == true).ToList();
            if (listSelectedFamily.Count == 0)
            {
                // Rebinding the same list refreshes the family lookup's display, and the client
                // lookup goes back to all of _listSearch.
                lookupFamily.ItemsSource = null;
                lookupFamily.ItemsSource = listFamily;
                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = _listSearch;
                // checkForBranchFilter is re-applied only when the checkbox is explicitly
                // unchecked; an indeterminate (null) state skips it as well as a ticked one.
                if (chkBranchSelection.IsChecked == false) checkForBranchFilter("Client");
            }
            else
            {
                // This filter alone trims FIBSACCT in the copied rows. The sort still uses the
                // untrimmed value, because OrderBy runs before Select.
                listFilteredClient = _listSearch.Join(listSelectedFamily, client => client.FAMILY, family => family.OOWNCODE, (client, family) => new { client, family })
                    .OrderBy(a => a.client.FIBSACCT).Select(a => new getClientlisttable
                    {
                        NSelect = false,
                        OOWNCODE = a.client.OOWNCODE,
                        FIBSACCT = a.client.FIBSACCT.Trim(),
                        FIBSTYPE = a.client.FIBSTYPE,
                        DEALERCODE = a.client.DEALERCODE,
                        FAMILY = a.client.FAMILY,
                        SUBFAMILY = a.client.SUBFAMILY,
                        BRCODE = a.client.BRCODE,
                        ZONE = a.client.ZONE,
                        REGION = a.client.REGION,
                        TEAMLEADER = a.client.TEAMLEADER,
                        CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                        CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE
                    }
                        ).ToList();

                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = listFilteredClient;
                // The field holds the lookup's list only during the call. It is read again from
                // lookupFamily at the start of the next call.
                listFamily = null;
            }
        }
        /// <summary>
        /// Same pattern as the family filter, keyed on the client's SUBFAMILY against the OOWNCODE
        /// of each ticked subfamily.
        /// </summary>
        private void checkForSubFamilyFilter(string filterCriteria)
        {
            listSubFamily = null;
            // lookupSubFamily.ItemsSource must be a List<GetSubfamily>, or the as cast yields null
            // and the following Where throws.
            listSubFamily = lookupSubFamily.ItemsSource as List<GetSubfamily>;
            List<GetSubfamily> listSelectedSubFamily = listSubFamily.Where(p => p.NSelect == true).ToList();
            if (listSelectedSubFamily.Count == 0)
            {
                lookupSubFamily.ItemsSource = null;
                lookupSubFamily.ItemsSource = listSubFamily;
                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = _listSearch;
                // With no subfamily ticked, the branch filter is re-applied only when
                // chkBranchSelection is explicitly unchecked.
                if (chkBranchSelection.IsChecked == false) checkForBranchFilter("Client");
            }
            else
            {
                // Example: with subfamilies S1 and S2 ticked, clients in either one survive and
                // are ordered by FIBSACCT. A client whose SUBFAMILY matches neither is dropped.
                listFilteredClient = _listSearch.Join(listSelectedSubFamily, client => client.SUBFAMILY, subfamily => subfamily.OOWNCODE, (client, subfamily) => new { client, subfamily })
                    .OrderBy(a => a.client.FIBSACCT).Select(a => new getClientlisttable
                    {
                        NSelect = false,
                        OOWNCODE = a.client.OOWNCODE,
                        FIBSACCT = a.client.FIBSACCT,
                        FIBSTYPE = a.client.FIBSTYPE,
                        DEALERCODE = a.client.DEALERCODE,
                        FAMILY = a.client.FAMILY,
                        SUBFAMILY = a.client.SUBFAMILY,
                        BRCODE = a.client.BRCODE,
                        ZONE = a.client.ZONE,
                        REGION = a.client.REGION,
                        TEAMLEADER = a.client.TEAMLEADER,
                        CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                        CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE
                    }
                        ).ToList();

                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = listFilteredClient;
                // Cleared after the rebind; the next call reloads it from lookupSubFamily.
                listSubFamily = null;
            }
        }
        /// <summary>
        /// Same pattern again, matching the client's TEAMLEADER against the OOWNCODE of each ticked
        /// team leader.
        /// </summary>
        private void checkForTeamLeader(string filterCriteria)
        {
            listTeamLeader = null;
            // lookUpTeamLeader.ItemsSource must be a List<GetTeamLeaderMaster> for the selection
            // query below to run.
            listTeamLeader = lookUpTeamLeader.ItemsSource as List<GetTeamLeaderMaster>;
            List<GetTeamLeaderMaster> listSelectedTeamLeader = listTeamLeader.Where(p => p.NSelect == true).ToList();
            if (listSelectedTeamLeader.Count == 0)
            {
                lookUpTeamLeader.ItemsSource = null;
                lookUpTeamLeader.ItemsSource = listTeamLeader;
                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = _listSearch;
                if (chkBranchSelection.IsChecked == false) checkForBranchFilter("Client");
            }
            else
            {
                // Each selected team leader contributes its own clients; the combined rows are
                // sorted by FIBSACCT with NSelect reset to false.
                listFilteredClient = _listSearch.Join(listSelectedTeamLeader, client => client.TEAMLEADER, teamleader => teamleader.OOWNCODE, (client, teamleader) => new { client, teamleader })
                    .OrderBy(a => a.client.FIBSACCT).Select(a => new getClientlisttable
                    {
                        NSelect = false,
                        OOWNCODE = a.client.OOWNCODE,
                        FIBSACCT = a.client.FIBSACCT,
                        FIBSTYPE = a.client.FIBSTYPE,
                        DEALERCODE = a.client.DEALERCODE,
                        FAMILY = a.client.FAMILY,
                        SUBFAMILY = a.client.SUBFAMILY,
                        BRCODE = a.client.BRCODE,
                        ZONE = a.client.ZONE,
                        REGION = a.client.REGION,
                        TEAMLEADER = a.client.TEAMLEADER,
                        CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                        CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE
                    }
                        ).ToList();

                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = listFilteredClient;
                listTeamLeader = null;
            }
        }
        /// <summary>
        /// Same pattern, matching the client's CINTRODUCERCODE against the OOWNCODE of each ticked
        /// introducer.
        /// </summary>
        private void checkForIntroducer(string filterCriteria)
        {
            listIntroducer = null;
            // lookUpIntroducer.ItemsSource must be a List<GetIntroducerMaster>, or listIntroducer
            // is null and the Where call throws.
            listIntroducer = lookUpIntroducer.ItemsSource as List<GetIntroducerMaster>;
            List<GetIntroducerMaster> listSelectedIntroducer = listIntroducer.Where(p => p.NSelect == true).ToList();
            if (listSelectedIntroducer.Count == 0)
            {
                lookUpIntroducer.ItemsSource = null;
                lookUpIntroducer.ItemsSource = listIntroducer;
                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = _listSearch;
                if (chkBranchSelection.IsChecked == false) checkForBranchFilter("Client");
            }
            else
            {
                // The key is CINTRODUCERCODE, while CRELATIONSHIPCODE is only copied through. A
                // client with no matching introducer code is excluded.
                listFilteredClient = _listSearch.Join(listSelectedIntroducer, client => client.CINTRODUCERCODE, introducer => introducer.OOWNCODE, (client, introducer) => new { client, introducer })
                    .OrderBy(a => a.client.FIBSACCT).Select(a => new getClientlisttable
                    {
                        NSelect = false,
                        OOWNCODE = a.client.OOWNCODE,
                        FIBSACCT = a.client.FIBSACCT,
                        FIBSTYPE = a.client.FIBSTYPE,
                        DEALERCODE = a.client.DEALERCODE,
                        FAMILY = a.client.FAMILY,
                        SUBFAMILY = a.client.SUBFAMILY,
                        BRCODE = a.client.BRCODE,
                        ZONE = a.client.ZONE,
                        REGION = a.client.REGION,
                        TEAMLEADER = a.client.TEAMLEADER,
                        CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                        CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE
                    }
                        ).ToList();

                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = listFilteredClient;
                // Cleared after the rebind; it is taken from lookUpIntroducer again on the next
                // call.
                listIntroducer = null;
            }
        }
    }
}
