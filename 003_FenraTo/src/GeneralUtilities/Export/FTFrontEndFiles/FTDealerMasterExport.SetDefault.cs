/*
 * Configures an export screen for the export format held in _ReportData.COPTION, which decides
 * nearly every choice made here. SetDefault first appends a common set of selection criteria to
 * ob, adds or replaces entries for a few formats, creates a new mVersion list and puts the current
 * time into the three date pickers. A switch on the format then fills the version combo and writes
 * defaults such as the version number, dates, flags and strRoleName into _ReportData and the
 * control. It also shows, hides or relabels layout items and adds or removes ob entries by their
 * text. After the switch the start and end pickers are enabled only for a fixed set of formats,
 * two client fields are set to 1, and ob is bound to cboSeleCrit last. SetExchangeStatus and
 * EnableDisableBranch are called only after the flag or check box they follow has been set.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Baml2006;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Markup;
using System.IO;


namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    /// <summary>
    /// Interaction logic for FTDealerMasterExport.xaml
    /// </summary>
    public partial class FTDealerMasterExport : BaseControl
    {
        /// <summary>
        /// Takes no arguments and reads the format from _ReportData.COPTION. A null COPTION makes
        /// every equality check above the switch false, and the switch sends it to default. Nothing
        /// hides or restores items before the switch. Running SetDefault again for another format
        /// therefore keeps any visibility, label or margin that an earlier run set and the new
        /// branch does not touch. ob must exist before the call, since it is appended to at once.
        /// </summary>
        private void SetDefault()
        {
            // The common entries are appended, not reset, so ob keeps whatever it already held.
            // Some entries are removed in the switch with Single but are not added by this method
            // before the switch: "Dealer Exchange Selection", "Include Segment", "Ignore
            // Provider", "Include NCL Haircut" and "Include Spread". Each of these has to be in ob
            // exactly once on entry for the formats that remove it.
            ob.Add(new SelectCrit { ComboValue = "Export Only Active Clients" });
            ob.Add(new SelectCrit { ComboValue = "Map Clients Across Dealer" });
            ob.Add(new SelectCrit { ComboValue = "Ignore Internet Clients" });
            ob.Add(new SelectCrit { ComboValue = "MAP Dealer" });
            ob.Add(new SelectCrit { ComboValue = "Exclude Suspended Scrip" });
            // Several cases take "Login Firm" off with Single, which throws
            // InvalidOperationException when no entry or more than one entry matches. Those cases
            // rely on this being the only "Login Firm" in ob at that point.
            ob.Add(new SelectCrit { ComboValue = "Login Firm" });
            // Three case groups remove "Include Margin A/c" with Single against this one copy. One
            // Asian group instead appends a second copy and never looks it up.
            ob.Add(new SelectCrit { ComboValue = "Include Margin A/c" });
            // Runs before the switch, so any case that later rebuilds the list from scratch drops
            // this entry.
            if (_ReportData.COPTION == "brOmnesys1861" || _ReportData.COPTION == "brexrupee2826")
            {
                // The default case adds the same head-office entry for its own formats. Both
                // formats named here have case labels, so they never reach default and no format
                // receives the entry twice from SetDefault.
                ob.Add(new SelectCrit { ComboValue = "Map All Clients to H.O." });
            }
            // This format also has a case label further down, which appends more entries to the
            // same list. The four added here come before those in the combo because ob keeps
            // insertion order.
            if (_ReportData.COPTION == "brBOLTWebFro2502")
            {
                ob.Add(new SelectCrit { ComboValue = "Only Ledger Balance" });
                ob.Add(new SelectCrit { ComboValue = "Include Non Poa Stock" });
                ob.Add(new SelectCrit { ComboValue = "Ignore CUSA Account" });
                ob.Add(new SelectCrit { ComboValue = "Finance+Pledge+Early Credit" });
                // One chained assignment shows both items together. Another format in this
                // format's case group sets the same two items visible again in its own branch.
                lytPOADate.Visibility = lblage.Visibility = Visibility.Visible;
            }
            if (_ReportData.COPTION == "brTradeLABSF2966")
            {
                // The list built above is discarded and only these four entries remain. The switch
                // below still adds to or removes from this new list.
                ob = new List<SelectCrit>();//remove all select crit
                // This format's case removes only with SingleOrDefault, which finds nothing to
                // remove in this list. The format is not among those that append "Ignore Provider"
                // there either. The combo therefore ends with exactly these four entries, in this
                // order.
                ob.Add(new SelectCrit { ComboValue = "Export Only Active Clients" });
                ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                ob.Add(new SelectCrit { ComboValue = "Only Modified" });
                ob.Add(new SelectCrit { ComboValue = "Code Filter" });
            }
            // A new list per call, so versions never pile up if SetDefault runs more than once.
            // Formats that add no version leave the combo's source as it was.
            mVersion = new List<VersionControl>();
            // The pickers get the current date and time, while the request fields below get
            // today's date at midnight. Code that compares the two must allow for that difference.
            dtxtStartdate.DateTime = dtxtEnddate.DateTime = dtxtPOAdate.DateTime = System.DateTime.Now;
            // Format codes are matched exactly and case-sensitively, so a code that differs only
            // in letter case or spacing falls to default. Each case sets only the items it names.
            // Items it leaves alone keep the visibility and text they already had.
            switch (_ReportData.COPTION)
            {
                // Six formats share this block, and each removal here uses SingleOrDefault, so a
                // missing entry is tolerated. That matters for the format whose ob was replaced
                // above. The inner conditions split the six by version list, by which layout items
                // show, and by whether "Ignore Provider" is appended at the end.
                case "brOmnesys1861":
                case "brNOWFrontEn2452":
                case "brMoneyMaker2523":
                case "brBOLTWebFro2497":
                case "brexrupee2826":
                case "brTradeLABSF2966":
                    #region Case
                    // These two formats offer a single version, so that version is also the
                    // default.
                    if (_ReportData.COPTION == "brMoneyMaker2523" || _ReportData.COPTION == "brTradeLABSF2966")
                    {
                        mVersion.Add(new VersionControl { version = "1.1.1.1" });
                    }
                    else
                    {
                        mVersion.Add(new VersionControl { version = "2.0.0.0" });
                        mVersion.Add(new VersionControl { version = "7.7.0.0" });
                        mVersion.Add(new VersionControl { version = "7.8.0.0" });
                        mVersion.Add(new VersionControl { version = "7.16.1.0" });
                    }
                    // The combo is pointed at the list just filled, so it offers exactly the
                    // versions added in the branch above.
                    cboVersionControl.ItemsSource = mVersion;
                    // Settings shared by both formats in this condition come after the inner
                    // branch. The inner branch only decides which layout items show for each.
                    if (_ReportData.COPTION.Equals("brOmnesys1861") || _ReportData.COPTION.Equals("brexrupee2826"))
                    {
                        if (_ReportData.COPTION.Equals("brexrupee2826"))
                        {
                            lytgDateCriteria.Visibility = Visibility.Collapsed;
                            lytBranchId.Visibility = Visibility.Collapsed;
                            lytloginDate.Visibility = Visibility.Collapsed;
                            // cboSelectionCriteria is a different control from cboSeleCrit. Hiding
                            // it here does not stop ob from being bound to cboSeleCrit at the end
                            // of SetDefault.
                            cboSelectionCriteria.Visibility = Visibility.Collapsed;
                            lytitmMapping.Visibility = Visibility.Collapsed;
                            lytgrpUserDefined.Visibility = Visibility.Collapsed;
                        }

                        else
                        {
                            // For the other format of the pair, mapping and the user-defined group
                            // are shown instead. Date criteria, branch id and login date keep
                            // whatever visibility they had.
                            lytitmMapping.Visibility = Visibility.Visible;
                            lytgrpUserDefined.Visibility = Visibility.Visible;
                        }
                        // Both formats of the pair show the modified-data check box, since this
                        // line comes after the branch that differs between them.
                        chkeditModifiedData.Visibility = Visibility.Visible;
                        // One chained assignment collapses four items, so they end with the same
                        // visibility for both formats.
                        lytProd.Visibility = lytClientType.Visibility = lgpBranchDec.Visibility = lytUserDefined7.Visibility = Visibility.Collapsed;
                        // Dealer ID starts at zero with a minimum of zero. Value and EditValue are
                        // both set so the editor and its bound value agree from the start.
                        spinDealerID.MinValue = 0;
                        spinDealerID.Value = 0;
                        spinDealerID.EditValue = 0;
                        spinDealerID.Mask = "0#";
                        // Added only to be taken off again by the removal at the start of the
                        // shared steps below, so it never reaches the combo for these formats.
                        ob.Add(new SelectCrit { ComboValue = "Dealer Exchange Selection" });

                    }
                    // The first version added to mVersion becomes the default in the request, so
                    // the order of the Add calls decides the default. mVersion is never empty in
                    // this group, so FirstOrDefault is not null here.
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    // All six formats get the version label shown and the branch-region label
                    // hidden, whichever version list they received.
                    lytlblversionControl.Visibility = Visibility.Visible;
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    // Formatting today's date and parsing it back with the same day/month/year
                    // pattern gives today's date with a zero time part. Start and end therefore
                    // begin equal, giving a one-day range.
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    // SingleOrDefault returns null when no entry matches, and List.Remove(null)
                    // just returns false. This lets the step run for every format in this group,
                    // including those that never added the entry. For the two formats that did add
                    // it above, the entry is taken off again here.
                    ob.Remove(ob.SingleOrDefault(x => x.ComboValue == "Dealer Exchange Selection"));
                    // This removal also tolerates absence, so ob need not hold "Include Segment"
                    // for these six formats. The blocks below that remove it with Single do need
                    // it.
                    ob.Remove(ob.SingleOrDefault(x => x.ComboValue == "Include Segment"));
                    // The provider option is offered only to these four formats within this group.
                    if (_ReportData.COPTION.Equals("brOmnesys1861") || _ReportData.COPTION == "brNOWFrontEn2452" || _ReportData.COPTION == "brBOLTWebFro2497" || _ReportData.COPTION == "brexrupee2826")
                    {
                        // Appended after both removals, so neither of them can take it off again.
                        ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    }

                    #endregion
                    break;

                // Unlike the block above, this pair removes entries with Single. If an expected
                // entry is missing or duplicated, the exception ends SetDefault at that point. The
                // remaining layout changes, the date-enable step and the final binding of
                // cboSeleCrit then do not run.
                case "brOmnesys2730":
                case "brOmnesys2746":
                    #region Case
                    mVersion.Add(new VersionControl { version = "2.0.0.0" });
                    mVersion.Add(new VersionControl { version = "7.7.0.0" });
                    mVersion.Add(new VersionControl { version = "7.8.0.0" });
                    cboVersionControl.ItemsSource = mVersion;
                    // Only this format shows the ignore-transaction and active options and the RMS
                    // category field.
                    if (_ReportData.COPTION == "brOmnesys2746")
                    { lytUserDefined8.Visibility = lyIgnoreTransaction.Visibility = Visibility.Visible; lyactive.Visibility = Visibility.Visible; lytUserDefined8.Label = " RMS Category"; }
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    // Both request dates get today at midnight. These two formats are also in the
                    // list enabled after the switch, so the user can change the dates on screen.
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    // Single needs exactly one matching entry, so a change to what SetDefault adds
                    // before this point changes whether this line succeeds.
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    // Appended only after the two removals, so it cannot be matched by them.
                    ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    lytlblversionControl.Visibility = Visibility.Visible;
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    lytgFirmnumber.Visibility = Visibility.Collapsed;
                    lblEntireClients.Visibility = Visibility.Collapsed;
                    lytgrpUserDefined.Visibility = Visibility.Visible;
                    // The separate Ignore Provider check box is shown as well as the combo entry
                    // with the same text added above.
                    chkIgnoreProvider.Visibility = Visibility.Visible;
                    if (_ReportData.COPTION == "brOmnesys2730")
                    {
                        // Only this format of the pair gets the cash-com combined check box and, a
                        // few lines below, chkAdhocMar. The other format got its own items in the
                        // condition further up.
                        chkcashcomcombined.Visibility = Visibility.Visible;
                    }
                    lytClientInfo.Visibility = Visibility.Collapsed;
                    lytDealerID.Visibility = Visibility.Collapsed;
                    lytUserDefined7.Visibility = Visibility.Collapsed;
                    lytloginDate.Visibility = Visibility.Collapsed;
                    nchkTimeSelection.Visibility = Visibility.Collapsed;
                    lblSelectionCriteria.Visibility = Visibility.Collapsed;
                    if (_ReportData.COPTION == "brOmnesys2730")
                        chkAdhocMar.Visibility = Visibility.Visible;
                    // The Excel export button is shown but starts disabled. Other code has to
                    // enable it before it can be used.
                    navCrud.ShowExportToExcel = true;
                    navCrud.EnableButton(ButtonType.ExportToExcel, false);
                    // In this layout the two date editors are relabelled as today's date and the
                    // T+2 date. Both use the day/month/year mask.
                    lblStartDate.Label = "Today's Date";
                    dtxtStartdate.Mask = "dd/MM/yyyy";
                    dtxtStartdate.Width = 110;
                    lblEndDate.Label = "T+2 Date";
                    dtxtEnddate.Mask = "dd/MM/yyyy";
                    dtxtEnddate.Width = 110;
                    // These four fields are reused as per-segment category inputs for this format,
                    // so only their labels change.
                    lytPrdctEnabled.Label = "Cash Segment Category";
                    lytBrokerID.Label = "Derivative Segment Category";
                    lytBranchId.Label = "Currency Segment Category";
                    lytDecimalPref.Label = "MTF Segment Category";
                    // The date group header is renamed to go with the relabelled editors. The next
                    // pair of formats does not set this header, so it keeps whatever header it
                    // already had.
                    lytgDateCriteria.Header = "Date Criteria";

                    #endregion
                    break;

                // This pair uses the same version list, removals and hidden items as the pair
                // above. It collapses the four segment fields instead of relabelling them,
                // relabels only the end date, and shows the RMS Category field for both formats.
                case "brOmnesys2747":
                case "brOmnesys2748":
                    #region Case
                    mVersion.Add(new VersionControl { version = "2.0.0.0" });
                    mVersion.Add(new VersionControl { version = "7.7.0.0" });
                    mVersion.Add(new VersionControl { version = "7.8.0.0" });
                    cboVersionControl.ItemsSource = mVersion;
                    // The field is set Visible here and again further down, so either assignment
                    // alone gives the same result.
                    lytUserDefined8.Visibility = Visibility.Visible;
                    // The label is set again further down without the leading space. That later
                    // value is the one the user sees.
                    lytUserDefined8.Label = " RMS Category";
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    lytlblversionControl.Visibility = Visibility.Visible;
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    lytgFirmnumber.Visibility = Visibility.Collapsed;
                    lblEntireClients.Visibility = Visibility.Collapsed;
                    // The user-defined group is shown for this pair, as for the pair above.
                    lytgrpUserDefined.Visibility = Visibility.Visible;
                    lytUserDefined8.Visibility = Visibility.Visible;
                    chkIgnoreProvider.Visibility = Visibility.Visible;
                    lytClientInfo.Visibility = Visibility.Collapsed;
                    lytDealerID.Visibility = Visibility.Collapsed;
                    lytUserDefined7.Visibility = Visibility.Collapsed;
                    lytloginDate.Visibility = Visibility.Collapsed;
                    nchkTimeSelection.Visibility = Visibility.Collapsed;
                    lblSelectionCriteria.Visibility = Visibility.Collapsed;
                    navCrud.ShowExportToExcel = true;
                    navCrud.EnableButton(ButtonType.ExportToExcel, false);
                    // The start date gets only the mask, and its label and width stay as they
                    // were. The end date gets a new label, the same mask and a width of 110.
                    dtxtStartdate.Mask = "dd/MM/yyyy";
                    lblEndDate.Label = "End Date";
                    dtxtEnddate.Mask = "dd/MM/yyyy";
                    dtxtEnddate.Width = 110;
                    lytUserDefined8.Label = "RMS Category";
                    // The four fields that the pair above relabels as segment categories are
                    // simply hidden for this pair.
                    lytPrdctEnabled.Visibility = Visibility.Collapsed;
                    lytBrokerID.Visibility = Visibility.Collapsed;
                    lytBranchId.Visibility = Visibility.Collapsed;
                    lytDecimalPref.Visibility = Visibility.Collapsed;

                    #endregion
                    break;

                // A single format with the same three versions and Single removals as the two
                // pairs above. The check after the switch enables its date editors.
                case "brOmnesys2749":
                    #region Case
                    mVersion.Add(new VersionControl { version = "2.0.0.0" });
                    mVersion.Add(new VersionControl { version = "7.7.0.0" });
                    mVersion.Add(new VersionControl { version = "7.8.0.0" });
                    cboVersionControl.ItemsSource = mVersion;
                    // This format shows the version combo while collapsing the user-defined and
                    // provider options that its neighbour formats show.
                    cboVersionControl.Visibility = Visibility.Visible;
                    lytUserDefined8.Visibility = Visibility.Collapsed;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    // The combo still receives "Ignore Provider" although chkIgnoreProvider is
                    // collapsed further down, so for this format the option appears in the combo
                    // but not as the check box.
                    ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    lytlblversionControl.Visibility = Visibility.Visible;
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    lytgFirmnumber.Visibility = Visibility.Collapsed;
                    lblEntireClients.Visibility = Visibility.Collapsed;
                    // The group is collapsed here, while both pairs above show it.
                    lytgrpUserDefined.Visibility = Visibility.Collapsed;
                    lytUserDefined8.Visibility = Visibility.Collapsed;
                    chkIgnoreProvider.Visibility = Visibility.Collapsed;
                    lytClientInfo.Visibility = Visibility.Collapsed;
                    lytDealerID.Visibility = Visibility.Collapsed;
                    lytUserDefined7.Visibility = Visibility.Collapsed;
                    lytloginDate.Visibility = Visibility.Collapsed;
                    nchkTimeSelection.Visibility = Visibility.Collapsed;
                    lblSelectionCriteria.Visibility = Visibility.Collapsed;
                    navCrud.ShowExportToExcel = true;
                    navCrud.EnableButton(ButtonType.ExportToExcel, false);
                    dtxtStartdate.Mask = "dd/MM/yyyy";
                    lblEndDate.Label = "End Date";
                    dtxtEnddate.Mask = "dd/MM/yyyy";
                    dtxtEnddate.Width = 110;
                    // The four segment fields are hidden, as for the pair above.
                    lytPrdctEnabled.Visibility = Visibility.Collapsed;
                    lytBrokerID.Visibility = Visibility.Collapsed;
                    lytBranchId.Visibility = Visibility.Collapsed;
                    lytDecimalPref.Visibility = Visibility.Collapsed;

                    #endregion
                    break;

                case "brOmnesys1863":
                case "brOmnesys1598":
                case "brNOWFrontEn2547":
                case "brNOWFrontEn2454":
                    #region Case
                    mVersion.Add(new VersionControl { version = "2.0.0.0" });
                    mVersion.Add(new VersionControl { version = "7.6.0.0" });
                    mVersion.Add(new VersionControl { version = "7.7.0.0" });

                    cboVersionControl.ItemsSource = mVersion;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;

                    // These formats set no default start and end dates in the request. The date
                    // criteria group is collapsed below.
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    // DSTARTDATE and DENDDATE therefore keep the values they had before SetDefault
                    // ran.
                    lytgDateCriteria.Visibility = Visibility.Collapsed;
                    lytgrpDealerCode.Visibility = Visibility.Visible;
                    lblEntireClients.Visibility = Visibility.Collapsed;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    // This block also drops "Include Margin A/c" and "Login Firm". Both came from
                    // the common list at the top, so Single finds exactly one of each unless ob
                    // already held them on entry.
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Margin A/c"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    lytlblversionControl.Visibility = Visibility.Visible;
                    // The dealer code range is shown but read-only for these formats.
                    txtFromDealerCode.IsEnabled = false;//to display the ETrader ID alone
                    txttoDealerCode.IsEnabled = false;
                    if (_ReportData.COPTION == "brOmnesys1598")
                    {
                        // Only this format hides the firm-number group. The format handled next
                        // shows it, and the other two leave it as it was.
                        lytgFirmnumber.Visibility = Visibility.Collapsed;
                        ob.Add(new SelectCrit { ComboValue = "Ignore Firmnumber" });
                        // This format also sets the ignore-firm flag in the request, matching the
                        // option added to the combo.
                        _ReportData.NIGNOREFIRM = 1;
                    }
                    if (_ReportData.COPTION == "brNOWFrontEn2547")
                    {
                        lytgFirmnumber.Visibility = Visibility.Visible;
                        // Among these four formats, only this one gets "Ignore Provider", appended
                        // after all the removals above.
                        ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    }

                    #endregion
                    break;

                case "brOmnesys1865":
                case "brNOWFrontEn2455":
                    #region "Case"
                    // The provider option is added before the shared removals. None of those
                    // removals touch it, so it stays.
                    if (_ReportData.COPTION == "brNOWFrontEn2455")
                    {
                        ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    }

                    mVersion.Add(new VersionControl { version = "2.0.0.0" });
                    mVersion.Add(new VersionControl { version = "7.6.0.0" });
                    mVersion.Add(new VersionControl { version = "7.7.0.0" });
                    mVersion.Add(new VersionControl { version = "7.8.0.0" });
                    cboVersionControl.ItemsSource = mVersion;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    // Both formats of this pair show the family account item.
                    lytfamilyAcnt.Visibility = Visibility.Visible;
                    lytlblversionControl.Visibility = Visibility.Visible;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;

                    #endregion
                    break;

                // Eight formats share this block. Two of them get a single version and the
                // market-watch item, and the rest get the longer list. Further conditions add
                // frequency, owner, investor and provider settings for subsets of the eight.
                case "brOmnesys1591":
                case "brNOWFrontEn2445":
                case "brOmnesys1601":
                case "brOmnesys2546":
                case "brNOWFrontEn2449":
                case "brMoneyMaker2522":
                case "brBOLTWebFro2496":
                case "brexrupee2830":
                    #region Case
                    // These two formats offer only one version and show the market-watch item. The
                    // others get the longer version list.
                    if (_ReportData.COPTION == "brMoneyMaker2522" || _ReportData.COPTION == "brexrupee2830")
                    {
                        lytMarketWatch.Visibility = Visibility.Visible;
                        mVersion.Add(new VersionControl { version = "1.1.1.1" });
                    }
                    else
                    {
                        mVersion.Add(new VersionControl { version = "2.0.0.0" });
                        if (_ReportData.COPTION == "brBOLTWebFro2496")
                            mVersion.Add(new VersionControl { version = "2.0.0.1" });
                        mVersion.Add(new VersionControl { version = "7.6.0.0" });
                        mVersion.Add(new VersionControl { version = "7.7.0.0" });
                        mVersion.Add(new VersionControl { version = "7.8.0.0" });
                        mVersion.Add(new VersionControl { version = "7.10.0.0" });
                        mVersion.Add(new VersionControl { version = "7.12.3.0" });
                        mVersion.Add(new VersionControl { version = "7.16.1.0" });
                    }
                    // Only this format of the eight shows the frequency group and the NRI option
                    // here. One more format gets the frequency group further down.
                    if (_ReportData.COPTION == "brOmnesys1591")
                    {
                        lgSeqFrequency.Visibility = Visibility.Visible;
                        lyincludeNRI.Visibility = Visibility.Visible;
                        // Frequency choices are filled only for formats that show the frequency
                        // group.
                        SetFrequency();
                    }
                    // This format shows the user-defined group, hides five items in one chained
                    // assignment, and reuses the product-enabled field under the label "Owner Id".
                    if (_ReportData.COPTION == "brBOLTWebFro2496")
                    {
                        lytgrpUserDefined.Visibility = Visibility.Visible;
                        lytlblBranchRegionCriteria.Visibility = lytBrokerID.Visibility = lgpBranchDec.Visibility = lytClientInfo.Visibility = lytUserDefined7.Visibility = Visibility.Collapsed;
                        lytPrdctEnabled.Label = "Owner Id";
                    }
                    // Bound only after both branches above have finished filling mVersion, so the
                    // combo sees the complete list for every format in the block.
                    cboVersionControl.ItemsSource = mVersion;
                    // All eight formats in this block show the RMS Category field.
                    lytUserDefined8.Visibility = Visibility.Visible;
                    lytUserDefined8.Label = "RMS Category";
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    // The user-defined group stays hidden for the two single-version formats. For
                    // the format handled just above it is set visible a second time.
                    if (_ReportData.COPTION != "brMoneyMaker2522" && _ReportData.COPTION != "brexrupee2830") lytgrpUserDefined.Visibility = Visibility.Visible;
                    lytlblversionControl.Visibility = Visibility.Visible;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    // All eight formats remove these three entries with Single, and "Include
                    // Margin A/c" stays in ob for them.
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));

                    // Both request dates get today at midnight. None of these eight formats is in
                    // the list enabled after the switch, so their date editors stay disabled.
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    // All eight formats show the family ID selection item.
                    fmlyIDSelection.Visibility = Visibility.Visible;
                    // These three and the two single-version formats above make five of the eight
                    // that show the market-watch item.
                    if (_ReportData.COPTION == "brOmnesys1601" || _ReportData.COPTION == "brNOWFrontEn2449" || _ReportData.COPTION == "brOmnesys2546")
                    {
                        lytMarketWatch.Visibility = Visibility.Visible;
                        lytUserDefined7.Label = "Client Type(User Defined Field)";
                        lytInvestr.Visibility = Visibility.Visible;
                        lytClientInfo.Visibility = Visibility.Collapsed;
                        // Among the three formats in the block above, only this one also gets the
                        // frequency group and the reset and event options.
                        if (_ReportData.COPTION == "brOmnesys1601")
                        {
                            lgSeqFrequency.Visibility = Visibility.Visible;
                            SetFrequency();
                            lyEventforsmsandemail.Visibility = lgResetFlag.Visibility = Visibility.Visible;
                        }
                    }
                    // Three formats append "Ignore Provider" last, after the three removals, so
                    // those removals cannot catch it.
                    if (_ReportData.COPTION == "brNOWFrontEn2445" || _ReportData.COPTION == "brNOWFrontEn2449" || _ReportData.COPTION == "brBOLTWebFro2496")
                    {
                        ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    }
                    #endregion
                    break;

                case "brOmnesys1599":
                case "brNOWFrontEn2447":
                    #region Case
                    // Added first in the block, before the removals. None of those removals
                    // matches this text.
                    if (_ReportData.COPTION == "brNOWFrontEn2447")
                    {
                        ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    }
                    mVersion.Add(new VersionControl { version = "2.0.0.0" });
                    cboVersionControl.ItemsSource = mVersion;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lytlblversionControl.Visibility = Visibility.Visible;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Margin A/c"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    #endregion
                    break;

                // A single format with three versions. "4.2" comes first, so it becomes
                // CVERSIONNUMBER, and the check after the switch enables this format's date
                // editors.
                case "brAsianCERCF1277":
                    #region Case
                    // "4.3 DN" is a version label like the others and is passed as text into the
                    // request.
                    mVersion.Add(new VersionControl { version = "4.2" });
                    mVersion.Add(new VersionControl { version = "4.3" });
                    mVersion.Add(new VersionControl { version = "4.3 DN" });
                    cboVersionControl.ItemsSource = mVersion;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lgAsianClientUserDefined.Visibility = Visibility.Visible;
                    // Four removals with Single. One of them is "Ignore Provider", which nothing
                    // in SetDefault adds before this point, so ob must already hold exactly one
                    // such entry when this format is set up.
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Ignore Provider"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    lytlblversionControl.Visibility = Visibility.Visible;
                    chkeditModifiedData.Visibility = Visibility.Visible;
                    // The version and export criteria labels get centred vertical alignment and a
                    // margin of 10, 30, 10, 10.
                    lytlblversionControl.VerticalAlignment = VerticalAlignment.Center;
                    lytlblExportCriteria.VerticalAlignment = VerticalAlignment.Center;
                    lytlblversionControl.Margin = new Thickness(10, 30, 10, 10);
                    lytlblExportCriteria.Margin = new Thickness(10, 30, 10, 10);
                    // Most Asian formats below also hide the grid; only one of them shows it.
                    lyoutGrid.Visibility = Visibility.Collapsed;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    // The time-selection check box is relabelled and starts checked. One other
                    // Asian format further down repeats these two settings.
                    nchkTimeSelection.Content = "Entire Dates";
                    nchkTimeSelection.IsChecked = true;
                    // strRoleName picks the role used for this export format. Each Asian format
                    // below sets its own.
                    strRoleName = "ASIANCLIENT";
                    lblSelectionCriteria.Visibility = lytloginDate.Visibility = Visibility.Collapsed;

                    #endregion
                    break;

                // Two formats with versions "4.2" and "4.3", so "4.2" is the default. Both also
                // get product classification, segment and exchange inputs whose defaults are
                // written straight into _ReportData.
                case "brAsianCERCF1279":
                case "brAsianCERCF2003":

                    #region Case
                    mVersion.Add(new VersionControl { version = "4.2" });
                    mVersion.Add(new VersionControl { version = "4.3" });
                    cboVersionControl.ItemsSource = mVersion;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    // Both lists start with their first item as the request default: "Y" for
                    // product classification and the cash segment.
                    lstProductClassification = new List<GetMarRiskMonitor>();
                    lstProductClassification.Add(new GetMarRiskMonitor { ValueMem = "Y" });
                    lstProductClassification.Add(new GetMarRiskMonitor { ValueMem = "N" });
                    cboProductClassification.ItemsSource = lstProductClassification;
                    _ReportData.cProductClassification = lstProductClassification.FirstOrDefault().ValueMem;
                    lstSegment = new List<GetMarRiskMonitor>();
                    lstSegment.Add(new GetMarRiskMonitor { ValueMem = "Cash Segment" });
                    lstSegment.Add(new GetMarRiskMonitor { ValueMem = "Derivatives Segment" });
                    lstSegment.Add(new GetMarRiskMonitor { ValueMem = "Currency Segment" });
                    cboSegment.ItemsSource = lstSegment;
                    _ReportData.cSegment = lstSegment.FirstOrDefault().ValueMem;
                    // Starts with clear balance and margin off and all exchanges selected.
                    // SetExchangeStatus then applies that choice to the exchange controls, so the
                    // flag must be set first.
                    _ReportData.nExportClearBalance = 0;
                    _ReportData.nIncludeMarginAc = 0;
                    _ReportData.nEntireExchange = 1;
                    SetExchangeStatus();
                    // nSebiProductFlag starts at 0 here. One format in a later block sets the same
                    // flag to 1.
                    _ReportData.nSebiProductFlag = 0;
                    lytlblversionControl.Visibility = Visibility.Visible;
                    lgExchange.Visibility = Visibility.Visible;
                    lgSebiProduct.Visibility = Visibility.Visible;
                    liProductClassification.Visibility = Visibility.Visible;
                    liSegment.Visibility = Visibility.Visible;
                    ob.Add(new SelectCrit { ComboValue = "Export Clear Balance" });
                    ob.Add(new SelectCrit { ComboValue = "Include Margin A/c" });
                    liSegment.Visibility = Visibility.Visible;
                    // These two formats set neither DSTARTDATE nor DENDDATE, so the request keeps
                    // the earlier values while the date criteria group is hidden.
                    lytgDateCriteria.Visibility = Visibility.Collapsed;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    // The four removals run after the two additions above. None of them matches an
                    // added text, so both additions stay in ob.
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Ignore Provider"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    lytfamilyAcnt.Visibility = Visibility.Collapsed;
                    lyoutGrid.Visibility = Visibility.Collapsed;
                    // Only this format adds the NCL file option and a transaction date. It also
                    // switches the role name. Both dates default to today's midnight.
                    if (_ReportData.COPTION == "brAsianCERCF1279")
                    {
                        lgTransDate.Visibility = Visibility.Visible;
                        lgTransDate.View = LayoutGroupView.GroupBox;
                        lgTransDate.Height = 78;
                        lgTransDate.Margin = new Thickness(0, 0, 0, 0);
                        lgTransDate.Header = "Tran Date";
                        ob.Add(new SelectCrit { ComboValue = "Generate NCL File" });
                        // dTransactionDate and dNCLTransactionDate both start at today's midnight.
                        // The other format of this block sets neither.
                        _ReportData.dTransactionDate = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        strRoleName = "ASIANAVAILMARGIN";
                        lytNCLTranDate.Visibility = Visibility.Visible;
                        lytNCLTranDate.Label = "NCL Tran. Date";
                        _ReportData.dNCLTransactionDate = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    }
                    if (_ReportData.COPTION == "brAsianCERCF2003")
                    {
                        strRoleName = "ASIANCASHBALANCE";
                    }
                    #endregion
                    break;

                // No versions and no ob changes, so CVERSIONNUMBER keeps its earlier value and the
                // combo gets ob as it stood after the common additions.
                case "brAsianCERCF1423":
                    #region Case
                    lytgFirmnumber.Visibility = Visibility.Collapsed;
                    lytgDateCriteria.Visibility = Visibility.Collapsed;
                    lgOtherOptions.Visibility = Visibility.Collapsed;
                    lyoutGrid.Visibility = Visibility.Collapsed;
                    lgTransDate.Visibility = Visibility.Visible;
                    // Only the transaction date gets a default. Start and end dates are not set
                    // for this format.
                    _ReportData.dTransactionDate = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    strRoleName = "ASIANCCBCREDIT";
                    #endregion
                    break;

                // This format shares the role name of the previous one. It shows the grid and the
                // other-criteria group, hides the transaction date group and layoutFlip, and fills
                // its own criteria combo.
                case "brAsianCERCF1408":
                    #region Case
                    lytgFirmnumber.Visibility = Visibility.Collapsed;
                    lytgDateCriteria.Visibility = Visibility.Collapsed;
                    lgOtherOptions.Visibility = Visibility.Collapsed;
                    lyoutGrid.Visibility = Visibility.Visible;
                    lgTransDate.Visibility = Visibility.Collapsed;
                    lytgOtherCriteria.Visibility = Visibility.Visible;
                    layoutFlip.Visibility = Visibility.Collapsed;
                    _ReportData.dTransactionDate = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    strRoleName = "ASIANCCBCREDIT";
                    // Selection criteria for this format come from their own list. DisplayMember
                    // and ValueMember are both the Criteria text, so the selected value is that
                    // text.
                    SelCri = new List<GetMarRiskMonitor>();
                    SelCri.Add(new GetMarRiskMonitor { Criteria = "T+1 Basis" });
                    SelCri.Add(new GetMarRiskMonitor { Criteria = "Clearing Holiday" });
                    SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore Today Buying" });
                    cboSelectionCriteria.DisplayMember = "Criteria";
                    cboSelectionCriteria.ValueMember = "Criteria";
                    cboSelectionCriteria.ItemsSource = SelCri;
                    // The grid columns are built after the criteria combo is set up.
                    GridColumnGenerator();
                    #endregion
                    break;

                // A single format whose date editors are enabled after the switch. It shows
                // liClientCustId and the modified-data check box, and removes four entries with
                // Single, so each must be in ob exactly once.
                case "brAsianCERCF1475":
                    #region Case
                    lytgFirmnumber.Visibility = Visibility.Collapsed;
                    chkeditModifiedData.Visibility = Visibility.Visible;
                    lytlblversionControl.Visibility = Visibility.Visible;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Ignore Provider"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    lyoutGrid.Visibility = Visibility.Collapsed;
                    liClientCustId.Visibility = Visibility.Visible;
                    // Version 4.3 is added first, so it is the default here even though 4.2 comes
                    // after it.
                    mVersion.Add(new VersionControl { version = "4.3" });
                    mVersion.Add(new VersionControl { version = "4.2" });
                    mVersion.Add(new VersionControl { version = "4.4" });
                    cboVersionControl.ItemsSource = mVersion;
                    // This gives "4.3", the first version added, while the combo lists 4.3, 4.2
                    // and 4.4 in that order.
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    nchkTimeSelection.Content = "Entire Dates";
                    nchkTimeSelection.IsChecked = true;
                    strRoleName = "ASIANBANKEXPORT";
                    #endregion
                    break;

                // Only two removals here, so "Ignore Provider" and "Include Segment" stay in ob
                // for this format. No versions are added.
                case "brAsianCERCF1537":
                    #region Case
                    lytgFirmnumber.Visibility = Visibility.Collapsed;
                    lyoutGrid.Visibility = Visibility.Collapsed;
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    strRoleName = "ASIANDEALER";
                    #endregion
                    break;

                // Two common items are hidden in one chained assignment. Versions "4.2", "4.3" and
                // "4.3 DN" are added after the removals, and "4.2" becomes the default.
                case "brAsianCERCF1579":
                    #region Case
                    lytgFirmnumber.Visibility = lytgDateCriteria.Visibility = Visibility.Collapsed;
                    lyoutGrid.Visibility = Visibility.Collapsed;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Ignore Provider"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    lgTransDate.Visibility = Visibility.Visible;
                    _ReportData.dTransactionDate = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lytlblversionControl.Visibility = Visibility.Visible;
                    mVersion.Add(new VersionControl { version = "4.2" });
                    mVersion.Add(new VersionControl { version = "4.3" });
                    mVersion.Add(new VersionControl { version = "4.3 DN" });
                    cboVersionControl.ItemsSource = mVersion;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    strRoleName = "ASIANHAIRCUTEXPORT";
                    #endregion
                    break;

                // No versions, no ob changes and no transaction date: only the request dates and
                // the role name are set.
                case "brAsianCERCF1771":
                    #region Case
                    lytgFirmnumber.Visibility = Visibility.Collapsed;
                    lgOtherOptions.Visibility = Visibility.Collapsed;
                    lyoutGrid.Visibility = Visibility.Collapsed;
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    strRoleName = "ASIANNRI";
                    #endregion
                    break;

                case "brAsianCERCF1684":
                case "brAsianCERCF1697":
                    #region Case
                    if (_ReportData.COPTION == "brAsianCERCF1684")
                    {

                        // Single-exchange mode: the entire-exchange check is hidden and the
                        // combo's style settings are cleared.
                        mVersion.Add(new VersionControl { version = "4.3" });
                        lgExchange.Visibility = Visibility.Visible;
                        chkEntireExchange.Visibility = Visibility.Collapsed;
                        cboEntireExchange.StyleSettings = null;
                        lgExchange.Header = "Exchange Detail";
                        IsSingleExchange = true;
                        strRoleName = "ASIANISINEXPORT";
                    }
                    else if (_ReportData.COPTION == "brAsianCERCF1697")
                    {
                        mVersion.Add(new VersionControl { version = "2.0.0.0" });
                        // This format shows the branch group and leaves the exchange group as it
                        // was.
                        lgBranch.Visibility = Visibility.Visible;
                        // The entire-branch box starts checked. EnableDisableBranch is called
                        // after it so the branch controls match that state.
                        nchkEntireBranch.IsChecked = true;
                        EnableDisableBranch();
                        strRoleName = "ASIANBRANCHEXPORT";
                    }

                    cboVersionControl.ItemsSource = mVersion;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    lytgFirmnumber.Visibility = Visibility.Collapsed;
                    lblEntireClients.Visibility = Visibility.Collapsed;
                    lytgDateCriteria.Visibility = Visibility.Collapsed;
                    lyoutGrid.Visibility = Visibility.Collapsed;
                    lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    // Both formats of the pair remove the same four entries with Single.
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Ignore Provider"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    lytlblversionControl.Visibility = Visibility.Visible;
                    #endregion
                    break;

                case "brMoneyMaker2527":
                case "brBOLTWebFro2502":
                case "br_4qt12dtru2580":
                case "brexrupee2824":
                    #region Case
                    // These entries are added even though earlier code may already hold the same
                    // text. Later lookups on such entries with Single would then match more than
                    // once.
                    ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    ob.Add(new SelectCrit { ComboValue = "Exclude Suspended Scrip" });
                    if (_ReportData.COPTION != "brexrupee2824")
                    {
                        ob.Add(new SelectCrit { ComboValue = "Login Firm" });
                    }
                    // All four formats show the transaction-date and haircut items.
                    lytTranDate.Visibility = lyHaricut.Visibility = Visibility.Visible;
                    mVersion.Add(new VersionControl { version = "1.1.1.1" });
                    if (_ReportData.COPTION == "brBOLTWebFro2502")
                    {
                        mVersion.Add(new VersionControl { version = "4.3" });
                    }
                    cboVersionControl.ItemsSource = mVersion;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    _ReportData.nExportClearBalance = 0;
                    _ReportData.nIncludeMarginAc = 0;
                    _ReportData.nEntireExchange = 1;
                    // Only the end date gets a default here. The start date in the request keeps
                    // whatever value it already had.
                    _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    SetExchangeStatus();
                    _ReportData.nSebiProductFlag = 0;
                    lytlblversionControl.Visibility = lgExchange.Visibility = lgSebiProduct.Visibility = Visibility.Visible;
                    // These removals come after the additions above, and none of the added texts
                    // is removed, so "Ignore Provider" and the other additions stay.
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    // The copy removed is the one from the common list, since this block never
                    // adds another.
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Margin A/c"));
                    liProductClassification.Visibility = lytgDateCriteria.Visibility = lytlblExportCriteria.Visibility = Visibility.Collapsed;
                    lytlblBranchRegionCriteria.Visibility = lytfamilyAcnt.Visibility = Visibility.Collapsed;
                    // All four formats show the grid and the FnDate item.
                    lyoutGrid.Visibility = lytFnDate.Visibility = Visibility.Visible;
                    // All four formats get a default dTransactionDate, like DENDDATE above.
                    _ReportData.dTransactionDate = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    // This format adds further balance and stock options, shows the POA and login
                    // dates, and selects entire product by default.
                    if (_ReportData.COPTION == "brexrupee2824")
                    {
                        // These five entries come after the removals and are never removed, so all
                        // of them reach the combo for this format.
                        ob.Add(new SelectCrit { ComboValue = "Only Ledger Balance" });
                        ob.Add(new SelectCrit { ComboValue = "Include Non Poa Stock" });
                        ob.Add(new SelectCrit { ComboValue = "Ignore CUSA Account" });
                        ob.Add(new SelectCrit { ComboValue = "Export Clear Balance" });
                        ob.Add(new SelectCrit { ComboValue = "Transfermode Clearance" });
                        lytloginDate.Label = "Start Date";
                        lblage.Visibility = lytloginDate.Visibility = lytPOADate.Visibility = Visibility.Visible;
                        chkSebiProduct.Content = "Entire Product";
                        // This overrides the 0 written a few lines earlier. This format ends with
                        // nSebiProductFlag set to 1, and the other three formats of the block end
                        // with 0.
                        _ReportData.nSebiProductFlag = 1;
                    }
                    #endregion
                    break;

                // Only the transaction group is shown, three other groups are hidden and
                // dTransactionDate gets a default. No versions are added and ob is untouched.
                case "brMoneyMaker2526":
                    #region Case
                    lblEntireClients.Visibility = Visibility.Collapsed;
                    lytgDateCriteria.Visibility = Visibility.Collapsed;
                    lgOtherOptions.Visibility = Visibility.Collapsed;
                    lgTransDate.Visibility = Visibility.Visible;
                    _ReportData.dTransactionDate = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    #endregion
                    break;

                case "br_4qt12dtru2576":
                    #region Case
                    mVersion.Add(new VersionControl { version = "1.1.1.1" });
                    mVersion.Add(new VersionControl { version = "1.1.1.2" });
                    cboVersionControl.ItemsSource = mVersion;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    ob.Add(new SelectCrit { ComboValue = "Ignore Firmnumber" });
                    lytlblversionControl.Visibility = Visibility.Visible;
                    ob.Add(new SelectCrit { ComboValue = "UCC Confirm" });
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    #endregion
                    break;

                // All three formats start with the same three items hidden, and only two of them
                // go on to get versions.
                case "br_4qt12dtru2577":
                case "br_4qt12dtru2578":
                case "br_4qt12dtru2992":
                    #region Case
                    lblEntireClients.Visibility = lytgDateCriteria.Visibility = lgOtherOptions.Visibility = Visibility.Collapsed;
                    // Only two of the three formats get versions and other options. The remaining
                    // format keeps no version list.
                    if (_ReportData.COPTION == "br_4qt12dtru2578" || _ReportData.COPTION == "br_4qt12dtru2992")
                    {
                        // lgOtherOptions was collapsed a line above and is shown again here. Only
                        // the format not named in this condition ends with it hidden.
                        lgOtherOptions.Visibility = lytlblversionControl.Visibility = Visibility.Visible;
                        mVersion.Add(new VersionControl { version = "1.1.1.1" });
                        mVersion.Add(new VersionControl { version = "1.1.1.2" });
                        cboVersionControl.ItemsSource = mVersion;
                        _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                        lytlblExportCriteria.Visibility = lblSelectionCriteria.Visibility = lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                        // The negative top margin pulls the version label up into the row above
                        // for this layout.
                        lytlblversionControl.Margin = new Thickness(300, -60, 0, 0);
                        // Only these two formats move navCrud 180 to the right.
                        navCrud.Margin = new Thickness(180, 0, 0, 0);
                    }
                    #endregion
                    break;

                // A single format that removes only "Login Firm" with Single. It shows the version
                // combo, the RMS Category field, FnDate, lgSebiProduct and the exchange group.
                case "brOmnesys1751":
                    #region Case
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lytloginDate.Visibility = Visibility.Collapsed;
                    lytgDateCriteria.Visibility = Visibility.Collapsed;
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    // The version combo is shown but no versions are added for this format, so
                    // CVERSIONNUMBER keeps its earlier value.
                    cboVersionControl.Visibility = lytUserDefined8.Visibility = Visibility.Visible;
                    // The label keeps a leading space here, as it does for one of the earlier
                    // pairs.
                    lytUserDefined8.Label = " RMS Category";
                    lytFnDate.Visibility = lgSebiProduct.Visibility = lgExchange.Visibility = Visibility.Visible;
                    // chkSebiProduct reads "Product" here, while another block labels it "Entire
                    // Product".
                    chkSebiProduct.Content = "Product";
                    // GridColumnGenerator runs last in this block, after all its visibility
                    // changes.
                    GridColumnGenerator();
                    #endregion
                    break;

                // A single format that removes only "Login Firm", shows the version combo without
                // adding any versions, and relabels FnDate before the grid columns are built.
                case "brOmnesys1617":
                    #region Case
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lytloginDate.Visibility = lytgDateCriteria.Visibility = lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    cboVersionControl.Visibility = lblEntireClients.Visibility = lytFnDate.Visibility = lytLastPrice.Visibility = Visibility.Visible;
                    lytFnDate.Label = "Holding Upto";
                    GridColumnGenerator();
                    #endregion
                    break;

                case "brOmnesys1892":
                    // Starts a fresh list, so none of the common entries added at the top of
                    // SetDefault reach this format's selection combo. The combo is only bound at
                    // the end of the method, so it sees this new list.
                    ob = new List<SelectCrit>();
                    // No removal follows, so this format's combo ends with exactly these two
                    // entries.
                    ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    ob.Add(new SelectCrit { ComboValue = "Only Inactive Client" });
                    mVersion.Add(new VersionControl { version = "2.0.0.0" });
                    cboVersionControl.ItemsSource = mVersion;
                    cboVersionControl.HorizontalAlignment = HorizontalAlignment.Left;
                    cboVersionControl.Width = 120;
                    lytlblversionControl.Visibility = Visibility.Visible;
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lytloginDate.Visibility = lytlblExportCriteria.Visibility = lytgDateCriteria.Visibility = lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    cboVersionControl.Visibility = Visibility.Visible;
                    GridColumnGenerator();
                    break;

                case "brNOWFrontEn2610":
                    #region Case
                    mVersion.Add(new VersionControl { version = "1.0.0.0" });
                    mVersion.Add(new VersionControl { version = "1.36.0.0a" });
                    cboVersionControl.ItemsSource = mVersion;
                    cboVersionControl.HorizontalAlignment = HorizontalAlignment.Left;
                    cboVersionControl.Width = 100;
                    _ReportData.CVERSIONNUMBER = mVersion.FirstOrDefault().version;
                    // Start and end dates are set in separate statements around SetExchangeStatus.
                    // Both get today's midnight, so they begin equal, as in the other formats.
                    _ReportData.DSTARTDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lytFinuptoDate.Visibility = lgExchange.Visibility = Visibility.Visible;
                    // Set before SetExchangeStatus so the exchange controls show all exchanges
                    // selected.
                    _ReportData.nEntireExchange = 1;
                    SetExchangeStatus();
                    _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Segment"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Margin A/c"));
                    // These removals expect entries that must already be in ob exactly once when
                    // this format is chosen.
                    ob.Remove(ob.Single(x => x.ComboValue == "Include NCL Haircut"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Include Spread"));
                    // All three entries are appended only after the six removals, so none of those
                    // removals can match them.
                    ob.Add(new SelectCrit { ComboValue = "Ignore Provider" });
                    ob.Add(new SelectCrit { ComboValue = "Export Clear Balance" });
                    ob.Add(new SelectCrit { ComboValue = "Entire Product" });
                    lytlblversionControl.Visibility = Visibility.Visible;
                    // The export criteria combo is shown, as in the default case.
                    ccboExportcriteria.Visibility = Visibility.Visible;
                    
                    
                    #endregion
                    break;

                default:
                    // Formats with no case of their own hide the version combo, show the export
                    // criteria, add download and head-office mapping, and drop dealer mapping and
                    // login firm.
                    _ReportData.DSTARTDATE = _ReportData.DENDDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lytlblBranchRegionCriteria.Visibility = Visibility.Collapsed;
                    ccboExportcriteria.Visibility = Visibility.Visible;
                    cboVersionControl.Visibility = Visibility.Collapsed;
                    // The grid columns are generated before ob is adjusted below. ob is bound only
                    // after the switch, so this order does not change what the combo shows.
                    GridColumnGenerator();
                    // Default formats never match the head-office condition above the switch, so
                    // this is their only copy of the entry.
                    ob.Add(new SelectCrit { ComboValue = "Map All Clients to H.O." });
                    ob.Add(new SelectCrit { ComboValue = "Only File Download" });
                    // "Map Clients Across Dealer" comes from the common list. Only default formats
                    // remove it; named cases keep it, apart from the two that replaced ob and so
                    // never had it.
                    ob.Remove(ob.Single(x => x.ComboValue == "Map Clients Across Dealer"));
                    ob.Remove(ob.Single(x => x.ComboValue == "Login Firm"));
                    // Default formats never add "Dealer Exchange Selection" in SetDefault, so ob
                    // must hold exactly one on entry for this removal.
                    ob.Remove(ob.Single(x => x.ComboValue == "Dealer Exchange Selection"));
                    break;
            }

            // Only these formats let the user edit the start and end dates. For all others the
            // date fields stay fixed at the defaults set in the switch.
            if (_ReportData.COPTION == "brAsianCERCF1277" || _ReportData.COPTION == "brAsianCERCF1475" || _ReportData.COPTION == "brOmnesys2730" || _ReportData.COPTION == "brOmnesys2746" || _ReportData.COPTION == "brOmnesys2747" || _ReportData.COPTION == "brOmnesys2748" || _ReportData.COPTION == "brOmnesys2749")
            {
                // Seven formats get editable start and end editors. Each of them also sets
                // DSTARTDATE and DENDDATE to today's midnight in its case.
                dtxtEnddate.IsEnabled = true;
                dtxtStartdate.IsEnabled = true;
            }
            else
            {
                // Every other format, including any that reach default, gets both editors
                // disabled, so the user cannot change the dates here.
                dtxtEnddate.IsEnabled = false;
                dtxtStartdate.IsEnabled = false;
            }
            // Client category and profile both default to 1 for every format.
            _ReportData.nClientCategory = _ReportData.nClientProfile = 1;
            // Binding happens once, after the switch, so every addition, removal or replacement
            // made to ob above is reflected. Changes made to ob after this point are not picked up
            // by a plain List.
            cboSeleCrit.ItemsSource = ob;
        } 
    }
}
