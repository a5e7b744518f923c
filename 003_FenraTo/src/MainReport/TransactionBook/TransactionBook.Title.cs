/*
 * Resolves the screen's display name from the menu option key held in OptionType and exposes the
 * control that takes focus first. GetTitle walks one long else-if chain of exact string
 * comparisons; the matching branch writes _Title and the header of the first tab in TabControl,
 * then the shared tail copies _Title into tabTrn and returns it. OptionType and the tab items must
 * be in place before GetTitle runs, because the method reads the key and casts the first tab item
 * without checks. The same option keys are tested again by the completion handlers in
 * TransactionBook.SubscriptionSettlement.cs, so renaming a key here means renaming it there as
 * well.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Markup;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.TreeList;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using Model;
using System.Management;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Grid.TreeList.Native;
using System.Windows.Threading;
using TalteTra;
using AppControls;

namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        /// <summary>
        /// Maps the menu option key in OptionType to the screen title and the caption of the first
        /// tab. Keys are matched by exact, case-sensitive string comparison, and the first match
        /// wins. Add new options as another else-if, with both _Title and the header assigned.
        /// </summary>
        public string GetTitle()
        {
            // The C# == operator on strings compares values ordinally, so a null OptionType makes
            // this test false instead of throwing; the early branches written with == are
            // therefore passed over quietly when the key is null.
            if (OptionType == "brMainReport485")
            {
                #region Transaction Book
                // Every branch indexes Items[0] and casts it to DXTabItem. TabControl must already
                // hold at least one item, and the first one must be a DXTabItem, or this throws.
                _Title = "Transaction Book";
                ((DXTabItem)TabControl.Items[0]).Header = "Transaction Book - Main Window";
                #endregion
            }
            else if (OptionType == "brMISReports576")
            {
                #region Net Position Checklist
                // Here the header is just the title, with no "- Main Window" suffix. Several later
                // options do the same, so the suffix is a per-option choice rather than a rule.
                _Title = "Net Position Checklist";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
                #endregion
            }
            else if (OptionType == "brBrokerageD344")
            {
                #region Transaction wise Brokerage
                // The header literal repeats the title text and adds the suffix, so changing the
                // wording in one literal without the other makes the tab header and the title
                // disagree.
                _Title = "Transaction wise Brokerage";
                ((DXTabItem)TabControl.Items[0]).Header = "Transaction wise Brokerage - Main Window";
                #endregion
            }
            else if (OptionType == "brShareRegis1441")
            {
                #region Share Inward/ Outward Book(Demat Shares)
                // The slash followed by a space is part of the literal and appears exactly like
                // this in both captions.
                _Title = "Share Inward/ Outward Book(Demat Shares)";
                ((DXTabItem)TabControl.Items[0]).Header = "Share Inward/ Outward Book(Demat Shares) - Main Window";
                #endregion
            }
            else if (OptionType == "brShareRegis1443")
            {
                #region POA To NBFC Beneficiary Transfer
                _Title = "POA To NBFC Beneficiary Transfer";
                ((DXTabItem)TabControl.Items[0]).Header = "POA To NBFC Beneficiary Transfer - Main Window";
                #endregion
            }
            else if (OptionType == "brShareRegis1488")
            {
                #region Notional Pool to Pool Transfer Details
                // Branches like this one leave the header as the first tab's own text; tabTrn then
                // receives the shorter _Title through the shared tail.
                _Title = "Notional Pool to Pool Transfer Details";
                ((DXTabItem)TabControl.Items[0]).Header = "Notional Pool to Pool Transfer Details - Main Window";
                #endregion
            }
            else if (OptionType == "brShareRegis1581")
            {
                #region Pledge Register
                _Title = "Pledge Register";
                ((DXTabItem)TabControl.Items[0]).Header = "Pledge Register - Main Window";
                #endregion
            }
            else if (OptionType == "brShareRegis2198")
            {
                #region Demat Register
                // This title text is reused by the brShareRegisDemat branch further down, so a
                // search for a title can return more than one option key.
                _Title = "Demat Register";
                ((DXTabItem)TabControl.Items[0]).Header = "Demat Register - Main Window";
                #endregion
            }
            else if (OptionType == "brMISReports583")
            {
                #region Daily Transaction Summary
                _Title = "Daily Transaction Summary";
                ((DXTabItem)TabControl.Items[0]).Header = "Daily Transaction Summary - Main Window";
                #endregion
            }
            else if (OptionType == "brMISReports791"|| OptionType =="brMISReports791~")
            {
                #region Basket Trading Report
                // Two distinct keys, one with a trailing tilde, share this title. Comparison is
                // exact, so each spelling has to be listed; a third variant would need its own
                // test here.
                _Title = "Basket Trading Report";
                ((DXTabItem)TabControl.Items[0]).Header = "Basket Trading Report - Main Window";
                #endregion
            }
            else if (OptionType == "brMISReports559")
            {
                #region Margin Money Checklist
                _Title = "Margin Money Checklist";
                ((DXTabItem)TabControl.Items[0]).Header = "Margin Money Checklist - Main Window";
                #endregion
            }
            else if (OptionType == "brSpanMargin1154")
            {
                #region Span Concentration Report - Client wise
                // Region labels are editor folding markers only and have no effect at run time;
                // the captions shown come solely from the string literals.
                _Title = "Span Margin Concentration Client Wise";
                ((DXTabItem)TabControl.Items[0]).Header = "Span Margin Concentration Client Wise - Main Window";
                #endregion
            }
            else if (OptionType == "brSpanMargin1156")
            {
                #region Span Concentration Report - Scrip wise
                _Title = "Span Margin Concentration Scrip Wise";
                ((DXTabItem)TabControl.Items[0]).Header = "Span Margin Concentration Scrip Wise - Main Window";
                #endregion
            }
            else if (OptionType == "brSystemSupp2402")
            {
                #region STT Verification
                // Each verification option has its own key and texts; even similar names such as
                // 2402 and 2403 are separate branches and do not share assignments.
                _Title = "STT Verification";
                ((DXTabItem)TabControl.Items[0]).Header = "STT Verification - Main Window";
                #endregion
            }
            else if (OptionType == "brSystemSupp2859")
            {
                #region Stamp Verification
                _Title = "Stamp Verification";
                ((DXTabItem)TabControl.Items[0]).Header = "Stamp Verification - Main Window";
                #endregion
            }
            else if (OptionType == "brSystemSupp2403")
            {
                #region RMS Fee Verification
                _Title = "RMS Fee Verification";
                ((DXTabItem)TabControl.Items[0]).Header = "RMS Fee Verification - Main Window";
                #endregion
            }
            else if (OptionType == "brSystemSupp2427")
            {
                #region Client Margin Verification
                _Title = "Client Margin Verification";
                ((DXTabItem)TabControl.Items[0]).Header = "Client Margin Verification - Main Window";
                #endregion
            }
            else if (OptionType == "brMISReports1489")
            {
                // This branch has no region markers, which makes no difference to behavior; it
                // assigns both captions exactly as the wrapped branches do.
                _Title = "Anti-Money Laundering";
                ((DXTabItem)TabControl.Items[0]).Header = "Anti-Money Laundering - Main Window";
            }
            else if (OptionType == "brMainReport2317")
            {
                // The title and the header are separate literals with different wording. The title
                // wording is the one that reaches tabTrn and is returned.
                _Title = "SEBI Quatertly Release Report";
                ((DXTabItem)TabControl.Items[0]).Header = "SEBI Qtrly Release Report - Main Window";
            }
            else if (OptionType == "brAddonUtili1304")
            {
                #region Mark POA Transfer
                // _Title is assigned before the header reads it. Swapping the two lines would give
                // the header the value left over from the previous GetTitle call.
                _Title = "Mark POA Transfer";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
                #endregion
            }
            else if (OptionType == "brAddonUtili1415")
            {
                #region Re-Initialiation of Demat ID
                _Title = "Re-Initialiation of Demat ID";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
                #endregion
            }
            else if (OptionType == "brDematStock829")
            {
                #region Auto Hold Deliveries
                // A key that matches nothing leaves _Title unchanged, so only a key listed here,
                // such as this one, gives the screen a fresh title.
                _Title = "Auto Hold Deliveries";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
                #endregion
            }
            else if (OptionType == "brVallanWise294")
            {
                #region Inter Deliveries Settlement
                // The title and the header are worded differently for this option.
                _Title = "Inter Settlement Deliveries";
                ((DXTabItem)TabControl.Items[0]).Header = "Inter Deliveries Between Settlement";
                #endregion
            }
            else if (OptionType.Equals("brDematStock822"))
            {
                #region Stock Transfer
                // string.Equals is an instance call, so a null OptionType that got past all the ==
                // tests above throws NullReferenceException here. For non-null keys it matches
                // exactly as == does.
                _Title = "Delete Stock Transfer";
                ((DXTabItem)TabControl.Items[0]).Header = "Delete Stock Transfer";
                #endregion
            }
            else if (OptionType.Equals("brDematStock824"))
            {
                #region Stock Transfer
                // Both of these branches share the region label "Stock Transfer" but set different
                // titles, so the label says nothing about the text shown.
                _Title = "Auto Inter Settlement Transfer";
                ((DXTabItem)TabControl.Items[0]).Header = "Auto Inter Settlement Transfer";
                #endregion
            }
            else if (OptionType.Equals("brGeneralDed1746"))
            {
                #region Derivatives Custodian Confirmation
                _Title = "Derivatives Custodian Confirmation";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
                #endregion
            }
            else if (OptionType == "brShareRegisDemat")
            {
                #region Demat Register
                // This uses the same title as brShareRegis2198 above. Only the tab header tells
                // the two apart, so keep the headers different.
                _Title = "Demat Register";
                ((DXTabItem)TabControl.Items[0]).Header = "Demat Register Report";
                #endregion
            }
            else if (OptionType.Equals("brsubcharge2591"))
            {
                #region Subscription Zero Charges
                // The key begins with a lowercase "brsub". Because matching is case-sensitive, the
                // menu has to supply exactly this casing.
                _Title = "Subscription Charges Status";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
                #endregion
            }
            else if (OptionType.Equals("brSEBIInspec2620"))
            {
                #region Exchange Collateral Details
                // mClient_SubscriptionchargesstatusCompleted tests this same key to make the
                // collateral amount columns editable with a two-decimal mask, so the key must stay
                // identical in both places.
                _Title = "Exchange Collateral Details";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
                #endregion
            }
            else if (OptionType.Equals("brSEBIInspec2621"))
            {
                #region Sebi Exceptional
                // The header is shorter than the title. Only _Title is returned to the caller.
                _Title = "Sebi Exceptional Clients";
                ((DXTabItem)TabControl.Items[0]).Header = "Sebi Exceptional";
                #endregion
            }
            else if (OptionType == "brMISReports2648")
            {
                #region Detail Transaction Summary
                // This is a different key from brMISReports583 and carries its own title text.
                _Title = "Detail Transaction Summary";
                ((DXTabItem)TabControl.Items[0]).Header = "Detail Transaction Summary - Main Window";
                #endregion
            }
            else if (OptionType == "brFirmIncorp2651")
            {
                #region State Master
                // The subscription handler also checks this key. For it, it adds the flag and
                // percentage column editors and always enables Recalc.
                _Title = "State Master Details";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
                #endregion
            }
            else if (OptionType == "brFirmIncorp2652")
            {
                #region State Wise GST Master
                // For this key, the subscription handler enables Recalc according to lOptionEnable
                // and makes the state address column editable.
                _Title = "State Wise GST Details";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
                #endregion
            }
            else if (OptionType == "brCorporateB2678")
            {
                _Title = "IPO File Allocation";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brBrokerageD2788")
            {
                _Title = "Sebi Brokerage Violation";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "braddon32808")
            {
                // The key is all lowercase after "br", unlike most keys here, and must be matched
                // in exactly that form.
                _Title = "Imported POA Stock";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brSEBIInspec2871")
            {
                #region Cash Equivalent Balances
                // The trailing space is part of the title. It also goes into both headers and into
                // the returned string, so any exact comparison against this title must include it.
                _Title = "Cash Equivalent Balances ";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
                #endregion
            }
            else if (OptionType == "brMarginPled2885")
            {
                // The margin pledge keys 2885, 2899, 2898 and 2886 are not in numeric order.
                // Because every key in the chain is distinct, order affects only how soon a match
                // is found, not which branch runs.
                _Title = "Pledgor-RePledge Balance";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brMarginPled2899")
            {
                _Title = "Repledge-Pledge Reconcilation";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brMarginPled2898")
            {
                _Title = "Pledgor-Repledge Valuation";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brMarginPled2886")
            {
                _Title = "POA - Pledge Reconcilation";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }

            else if (OptionType == "brMarginPled2888")
            {
                // The blank lines between these branches are purely layout; the else-if chain
                // continues unbroken.
                _Title = "Margin Pledge Register";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }

            else if (OptionType == "brAddonUtili2892")
            {
                _Title = "OTP Pledge Status";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }

            else if (OptionType == "brclistats2894")
            {
                // "brclistats" is lowercase here and again for 2952. The casing has to match the
                // caller's key exactly.
                _Title = "NAM V/s Utilization";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brGeneralDed2895")
            {
                _Title = "SEBI MTF / Normal Payout OTP";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brSystemSupp2922")
            {
                // These three support options (2922, 2933, 2934) differ only in their key and
                // text, and each sets the header equal to the title.
                _Title = "Get Circular Details";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brSystemSupp2933")
            {
                _Title = "Get Research Details";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brSystemSupp2934")
            {
                _Title = "Get Trading Call Details";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brMarginPled2937")
            {
                _Title = "OTP Non-Confirmation Square off";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            else if (OptionType == "brclistats2952")
            {
                // This is the last branch. A new option goes in as another else-if before the
                // shared tabTrn assignment so that the tail still runs for it.
                _Title = "Exchange Pledge V/s Margin Utilization";
                ((DXTabItem)TabControl.Items[0]).Header = _Title;
            }
            // Every option, including one that matched no branch, ends up here. An unknown
            // OptionType therefore leaves _Title at whatever it held before, possibly null, and
            // writes that to tabTrn. If tabTrn is the same item as TabControl.Items[0], this line
            // replaces the "- Main Window" header set in the branch above with the bare title.
            tabTrn.Header = _Title;
            // The value is also kept in _Title, so later reads of the field see the last option
            // resolved.
            return _Title;
        }

        /// <summary>
        /// The transaction date control is the default focus target for every option type,
        /// including the ones that are not transaction reports.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return dtTransaction; } }
    }
}
