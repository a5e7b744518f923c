/*
 * Narrows the client risk screen's lookups by the zones and branches picked, and moves the record
 * pager to a chosen row. checkForZoneFilter limits the region, branch and client lookups to the
 * zones selected in cbcZone, and rebuilds the branch items with NSelect cleared.
 * checkForBranchFilter then reads whichever branches are ticked in that branch lookup and limits
 * the family, subfamily, dealer, team leader, introducer, relation and client lookups to them.
 * FetchRecords1 renumbers the filtered client list when the entire-client box is unticked, then
 * points myPager and the client code text at the rows whose NROWNUMBER matches the requested
 * record. The methods share state through fields such as listForNavi, _listSearch and
 * listBranchMaster, so the branch filter's reset of _listSearch feeds the zone filter's client
 * list.
 */
using AppControls;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.MISReports
{
    public partial class ClientRiskDetails : BaseControl
    {
        #region FetchRecords for Holding
        /// <summary>
        /// Shows the record whose row number is RecordNumber. Several rows can carry the same
        /// NROWNUMBER; they are ordered by RiskID, and the first of them supplies the client code
        /// shown in leCldetails.
        /// </summary>
        public void FetchRecords1(int? RecordNumber)
        {
            // Comparing IsChecked with false skips the renumbering both when the box is ticked and
            // when it is null, and listForNavi then keeps whatever it already held.
            if (this.chkEntireClient.IsChecked == false)
            {
                if (_lstfilterClient.Count > 0)
                {
                    // Numbers the filtered clients from 1 in list order, so three entries get 1, 2
                    // and 3 and the pager's range matches this list.
                    for (int i = 0; i < _lstfilterClient.Count; i++)
                    {
                        _lstfilterClient[i].NROWNUMBER = i + 1;
                    }
                    // listForNavi now refers to the same list object as _lstfilterClient rather
                    // than a copy, so later changes to either one are seen through both.
                    this.listForNavi = _lstfilterClient;
                }
            }

            List<GetClientRiskTemplate> lnq_data = new List<GetClientRiskTemplate>();

            lnq_data = (from obj in listForNavi.Where(p => p.NROWNUMBER == RecordNumber) orderby obj.RiskID select obj).ToList();

            // This runs only when some row carries RecordNumber, so lnq_data[0] below always
            // exists. Otherwise the pager is left as it was.
            if (listForNavi.Count > 0 && lnq_data.Count > 0)
            {
                // The pager's upper bound is the highest row number, for example 3 after the
                // renumbering above, not the list's count, which can differ when rows share a
                // number.
                LastRecordNumber = listForNavi.Max(p => p.NROWNUMBER);
                myPager.InitializePager(LastRecordNumber);
                leCldetails.Text = lnq_data[0].ClientCode;
                myPager.IsEnabled = true;

                // ln_RecNo, the pager's text box and _CurrRec are all set to the same record, so
                // the pager both shows and steps from the chosen position.
                ln_RecNo = RecordNumber;
                myPager.TxtTop.Text = Convert.ToString(RecordNumber);
                myPager._CurrRec = ln_RecNo.Value;

            }
        }
        #endregion

        /// <summary>
        /// Restricts the dependent lookups to the branches ticked in leBrancCode. An empty
        /// filterCriteria refreshes all six lookups, while "Family", "SubFamily", "Dealer", "Team",
        /// "Introducer" or "Relation" refreshes only that one and any other value refreshes none.
        /// The client lookup at the end is rebuilt on every call, whatever filterCriteria is.
        /// </summary>
        private void checkForBranchFilter(string filterCriteria)
        {
            // The direct cast needs leBrancCode to be bound to a List<GetBranchMaster>. The field
            // is then replaced by only the ticked branches, so after this call listBranchMaster
            // holds the selection, not the whole branch list.
            listBranchMaster = (List<GetBranchMaster>)this.leBrancCode.ItemsSource;
            listBranchMaster = listBranchMaster.Where(x => x.NSelect).ToList();


            #region filter for family
            if (filterCriteria == "" || filterCriteria == "Family")
            {
                // With no branch ticked, the full master list is bound instead, and its items keep
                // their own NSelect values.
                if (listBranchMaster.Count != 0)
                {
                    // The inner join keeps families whose BRCODE matches a ticked branch code and
                    // builds new objects with NSelect false, so earlier ticks in the family lookup
                    // are dropped. A family is emitted once for each matching branch entry.
                    listFilterFamily = (from list in _listFamily
                                        join listBranch in listBranchMaster on list.BRCODE equals listBranch.BRANCHCODE
                                        select new GetFamilyMaster()
                                        {
                                            BRCODE = list.BRCODE,
                                            FIBSACCT = list.FIBSACCT,
                                            OOWNCODE = list.OOWNCODE,
                                            NSelect = false
                                        }).ToList();
                    // Clearing ItemsSource before assigning the new list makes the lookup rebind
                    // to the fresh items.
                    lookupFamily.ItemsSource = null;
                    lookupFamily.ItemsSource = listFilterFamily;
                }
                    
                else
                    lookupFamily.ItemsSource = _listFamily;
            }
            #endregion

            #region filter for subfamily
            if (filterCriteria == "" || filterCriteria == "SubFamily")
            {
                if (listBranchMaster.Count != 0)
                {
                    // Same branch join as the family filter, with CINTERESTCODE also carried over.
                    listfilterSubFamily = (from list in _listSubFamily
                                           join listBranch in listBranchMaster on list.BRCODE equals listBranch.BRANCHCODE
                                           select new GetSubfamily()
                                           {
                                               BRCODE = list.BRCODE,
                                               FIBSACCT = list.FIBSACCT,
                                               OOWNCODE = list.OOWNCODE,
                                               NSelect = false,
                                               CINTERESTCODE = list.CINTERESTCODE
                                           }).ToList();
                    lookupSubFamily.ItemsSource = null;
                    lookupSubFamily.ItemsSource = listfilterSubFamily;
                }

                else
                    lookupSubFamily.ItemsSource = _listSubFamily;

                // A ticked subgroup box gives empty text, while unticked or null shows "(Not
                // Selected)". The dealer, team, introducer and relation sections below follow the
                // same rule with their own boxes; the family section sets no text.
                lookupSubFamily.Text = this.chkSubGroupSelection.IsChecked != null && (bool)this.chkSubGroupSelection.IsChecked ? string.Empty : "(Not Selected)";
            }
            #endregion

            #region filter for dealer
            if (filterCriteria == "" || filterCriteria == "Dealer")
            {
                if (listBranchMaster.Count != 0)
                {
                    // Dealers are matched on BRCODE and copy their address and front-code fields;
                    // fields not listed here are not copied from the source item.
                    listDealerFilter = (from list in _listDealerMaster
                                        join listBranch in listBranchMaster on list.BRCODE equals listBranch.BRANCHCODE
                                        select new GetDealerMaster()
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
                                            NSelect=false
                                        }).ToList();
                    lookUpDealer.ItemsSource = null;
                    lookUpDealer.ItemsSource = listDealerFilter;
                }
                    
                else
                    lookUpDealer.ItemsSource = _listDealerMaster;

                lookUpDealer.Text = this.chkEntireDealer.IsChecked != null && (bool)this.chkEntireDealer.IsChecked ? string.Empty : "(Not Selected)";
            }
            #endregion

            #region filter for teamleader
            if (filterCriteria == "" || filterCriteria == "Team")
            {
                if (listBranchMaster.Count != 0)
                {
                    // Team leaders, introducers and relations are matched on OOWNCODE rather than
                    // BRCODE against the branch code.
                    listFilterTeamLeader = (from list in _listTeamLeaderMaster
                                            join listBranch in listBranchMaster on list.OOWNCODE equals listBranch.BRANCHCODE
                                            select new GetTeamLeaderMaster()
                                            {
                                                OOWNCODE = list.OOWNCODE,
                                                FIBSACCT = list.FIBSACCT,
                                                CTEAMLEADERSTATE = list.CTEAMLEADERSTATE,
                                                NSelect=false
                                            }).ToList();
                    lookUpTeamLeader.ItemsSource = null;
                    lookUpTeamLeader.ItemsSource = listFilterTeamLeader;
                }
                    
                else
                    lookUpTeamLeader.ItemsSource = _listTeamLeaderMaster;

                lookUpTeamLeader.Text = this.chkEntireTeam.IsChecked != null && (bool)this.chkEntireTeam.IsChecked ? string.Empty : "(Not Selected)";
            }
            #endregion

            #region filter for introducer
            if (filterCriteria == "" || filterCriteria == "Introducer")
            {
                if (listBranchMaster.Count != 0)
                {
                    // Same OOWNCODE join as the team leader filter, carrying CINTRODUCERSTATE.
                    listIntroducer = (from list in _listIntroducerMaster
                                      join listBranch in listBranchMaster on list.OOWNCODE equals listBranch.BRANCHCODE
                                      select new GetIntroducerMaster()
                                      {
                                          OOWNCODE = list.OOWNCODE,
                                          FIBSACCT = list.FIBSACCT,
                                          CINTRODUCERSTATE = list.CINTRODUCERSTATE,
                                          NSelect = false
                                      }).ToList();
                    lookUpIntroducer.ItemsSource = null;
                    lookUpIntroducer.ItemsSource = listIntroducer;
                }
                    
                else
                    lookUpIntroducer.ItemsSource = _listIntroducerMaster;

                lookUpIntroducer.Text = this.chkEntireIntroducer.IsChecked != null && (bool)this.chkEntireIntroducer.IsChecked ? string.Empty : "(Not Selected)";
            }
            #endregion

            #region filter for relation
            if (filterCriteria == "" || filterCriteria == "Relation")
            {
                if (listBranchMaster.Count != 0)
                {
                    // Same OOWNCODE join, copying the relationship's contact and address fields.
                    listRelation = (from list in _listRelationshipMaster
                                    join listBranch in listBranchMaster on list.OOWNCODE equals listBranch.BRANCHCODE
                                    select new GetRelationshipMaster()
                                    {
                                        OOWNCODE = list.OOWNCODE,
                                        FIBSACCT = list.FIBSACCT,
                                        CMOBILENO = list.CMOBILENO,
                                        CRELATIONSHIPADDRESS1 = list.CRELATIONSHIPADDRESS1,
                                        CRELATIONSHIPADDRESS2 = list.CRELATIONSHIPADDRESS2,
                                        CRELATIONSHIPADDRESS3 = list.CRELATIONSHIPADDRESS3,
                                        CRELATIONSHIPCITY = list.CRELATIONSHIPCITY,
                                        CRELATIONSHIPCOUNTRY = list.CRELATIONSHIPCOUNTRY,
                                        CRELATIONSHIPSTATE = list.CRELATIONSHIPSTATE,
                                        NRELATIONSHIPPINCODE = list.NRELATIONSHIPPINCODE,
                                        CTELEPHONE1 = list.CTELEPHONE1,
                                        NSelect = false
                                    }).ToList();

                    lookUpRelation.ItemsSource = null;
                    lookUpRelation.ItemsSource = listRelation;
                }
                    
                else
                    lookUpRelation.ItemsSource = _listRelationshipMaster;

                lookUpRelation.Text = this.chkEntireRelation.IsChecked != null && (bool)this.chkEntireRelation.IsChecked ? string.Empty : "(Not Selected)";
               
            }
            #endregion

            #region filter for client list

            // _listSearch is pointed at _listMain itself. checkForZoneFilter later reads
            // _listSearch, so after this call the zone filter starts from the full client list.
            _listSearch = _listMain;

            // Unlike the lookups above, the client list has no fallback to the full list: with no
            // branch ticked the join yields no rows and leCldetails is left empty.
            listFilteredClient = (from client in _listSearch
                                  join branch in listBranchMaster on client.BRCODE equals branch.BRANCHCODE
                                  orderby client.FIBSACCT
                                  select new getClientlisttable()
                                  {
                                      NSelect = false,
                                      OOWNCODE = client.OOWNCODE,
                                      FIBSACCT = client.FIBSACCT,
                                      FIBSTYPE = client.FIBSTYPE,
                                      DEALERCODE = client.DEALERCODE,
                                      FAMILY = client.FAMILY,
                                      SUBFAMILY = client.SUBFAMILY,
                                      BRCODE = client.BRCODE,
                                      ZONE = client.ZONE,
                                      REGION = client.REGION,
                                      TEAMLEADER = client.TEAMLEADER,
                                      CINTRODUCERCODE = client.CINTRODUCERCODE,
                                      CRELATIONSHIPCODE = client.CRELATIONSHIPCODE,
                                  }).ToList();

            leCldetails.ItemsSource = null;
            // listFilteredClient keeps every FIBSTYPE, but only entries whose FIBSTYPE is exactly
            // "CLIENT", a case-sensitive match, are bound.
            leCldetails.ItemsSource = listFilteredClient.Where(p => p.FIBSTYPE.Equals("CLIENT")).ToList<getClientlisttable>(); ;
            #endregion
        }

        /// <summary>
        /// Limits regions, branches and clients to the zones selected in cbcZone, or restores the
        /// unfiltered lists when none is selected.
        /// </summary>
        private void checkForZoneFilter()
        {
            // With no zone selected, the master branch and region lists are rebound, and the
            // client lookup gets _listSearch as it stands, without the CLIENT type filter that
            // checkForBranchFilter applies.
            if (cbcZone.SelectedItems.Count == 0)
            {
                this.leBrancCode.ItemsSource = null;
                this.leBrancCode.ItemsSource = _listBranchMaster;

                this.lookUpRegion.ItemsSource = null;
                this.lookUpRegion.ItemsSource = _listRegion;

                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = _listSearch;

            }
            else
            {
                // The cast requires every selected item to be a GetZonalMaster.
                listSelectedZone = (from lookUpItem in cbcZone.SelectedItems.Cast<GetZonalMaster>()
                                    select lookUpItem).ToList();

                // Keeps regions whose CZOCODE matches any selected zone, sorted by CROCODE, so
                // selecting two zones yields the regions of both in one list.
                listFilteredRegion = (from region in _listRegion
                                      join zone in listSelectedZone on region.CZOCODE equals zone.CZOCODE
                                      orderby region.CROCODE
                                      select new GetRegionMaster()
                                      {
                                          CROCODE = region.CROCODE,
                                          CRONAME = region.CRONAME,
                                          CZOCODE = region.CZOCODE,
                                          CZONAME = region.CZONAME,
                                          NSelect = false
                                      }).ToList();

                   

                // Branches are rebuilt with NSelect false, so any branch ticks are lost, and a
                // checkForBranchFilter call after this sees no ticked branch until the user ticks
                // one again.
                listFilteredBranch = (from branch in _listBranchMaster
                                      join zone in listSelectedZone on branch.CZOCODE equals zone.CZOCODE
                                      orderby branch.BRANCHCODE
                                      select new GetBranchMaster()
                                      {
                                          NSelect = false,
                                          BRANCHCODE = branch.BRANCHCODE,
                                          BRANCHNAME = branch.BRANCHNAME,
                                          CROCODE = branch.CROCODE,
                                          CRONAME = branch.CRONAME,
                                          CZOCODE = branch.CZOCODE,
                                          CZONAME = branch.CZONAME,
                                      }).ToList();

                // Clients are matched on their ZONE code, starting from _listSearch, and every
                // FIBSTYPE is kept.
                listFilteredClient = (from client in _listSearch
                                      join zone in listSelectedZone on client.ZONE equals zone.CZOCODE
                                      orderby client.FIBSACCT
                                      select new getClientlisttable()
                                      {
                                          NSelect = false,
                                          OOWNCODE = client.OOWNCODE,
                                          FIBSACCT = client.FIBSACCT,
                                          FIBSTYPE = client.FIBSTYPE,
                                          DEALERCODE = client.DEALERCODE,
                                          FAMILY = client.FAMILY,
                                          SUBFAMILY = client.SUBFAMILY,
                                          BRCODE = client.BRCODE,
                                          ZONE = client.ZONE,
                                          REGION = client.REGION,
                                          TEAMLEADER = client.TEAMLEADER,
                                          CINTRODUCERCODE = client.CINTRODUCERCODE,
                                          CRELATIONSHIPCODE = client.CRELATIONSHIPCODE,
                                      }).ToList();



                this.leCldetails.ItemsSource = null;
                this.leCldetails.ItemsSource = listFilteredClient;

                this.lookUpRegion.ItemsSource = null;
                this.lookUpRegion.ItemsSource = listFilteredRegion;

                this.leBrancCode.ItemsSource = null;
                this.leBrancCode.ItemsSource = listFilteredBranch;
                // The text reset follows the same rule as in checkForBranchFilter, using
                // chkBranchSelection and chkEntireRegion.
                leBrancCode.Text = chkBranchSelection.IsChecked != null && (bool)chkBranchSelection.IsChecked ? string.Empty : "(Not Selected)";
                this.lookUpRegion.Text = this.chkEntireRegion.IsChecked != null && (bool)this.chkEntireRegion.IsChecked ? string.Empty : "(Not Selected)";
            }
        }
    }
}
