/*
 * Prepares the audit screen's filters and starts its master-data load. FillData sets both date
 * editors to now, fills the tab combo with ten tab names and the field editor with 621
 * tab-and-field pairs, then raises IsLoading and starts getAuditMasterDtlsAsync on a new client,
 * whose result arrives in mClient_getAuditMasterDtlsCompleted. The ten tabs follow the order of
 * CreateGrid's grid branches, report codes 909 to 918, though most tab strings are not the grid
 * names CreateGrid compares. TabColList is appended to but not created here, so it has to exist
 * before FillData runs.
 */
namespace FenraTo.MISReports
{
    using System;
    using System.Collections.Generic;
    using FenraTo.MISReportProxy;
    using System.Linq;
    using Model;
    using AppControls;
    using DevExpress.Xpf.Printing;
    public partial class AuditAcGeneralDtls : BaseControl, IBaseControl
    {
        /// <summary>
        /// The title is a fixed string, so it stays the same whichever tab ccboTabFilter shows and
        /// whatever range the date editors hold; nothing FillData sets feeds into it.
        /// </summary>
        public string GetTitle()
        {
            return "Audit A/c General Details";
        }

        /// <summary>
        /// Gives out the from-date editor, the first control FillData writes to, where
        /// AuditClientBrokerage returns null.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The getter reads the field on each call instead of keeping a copy, so it returns
            // whichever editor instance dtxtFromDate holds at that moment.
            get { return dtxtFromDate; }
        }

        #region Events

        /// <summary>
        /// Fills the data.
        /// </summary>
        public void FillData()
        {
            // Sets up the screen in a fixed order: it defaults the date range, builds the tab
            // list, builds the field list for every tab, then starts the remote load of audit
            // master data. Any exception along the way is only logged, so the screen keeps
            // whatever state it had reached when the exception was thrown.
            try
            {
                // Both dates default to the current moment, so the initial range covers only
                // today.
                dtxtFromDate.EditValue = DateTime.Now;
                // Each editor reads DateTime.Now on its own, so the end value can be a few ticks
                // later than the start, and both carry the time of day, for example 14:05:09,
                // rather than midnight.
                dtxtEndDate.EditValue = DateTime.Now;
                // The filter group is shown before any data arrives, so the user can set the date
                // range while the service call is still running.
                lytgFilter.Visibility = System.Windows.Visibility.Visible;

                // The tab list is rebuilt from scratch on every call. Its order is the order the
                // combo box shows the tabs.
                TabName = new List<GetTransactionType>();
                TabName.Add(new GetTransactionType { TrType = "General I" });
                // Index 1. Address Details pairs by position with CreateGrid's "AddressDtls"
                // branch, report code 910; this text is not one that branch's equality test
                // accepts, so passing a selected TrType straight to CreateGrid would build the
                // columns and add them to no grid.
                TabName.Add(new GetTransactionType { TrType = "Address Details" });
                // Index 2. Stripping the spaces from this text gives "BankDetailsIII", which still
                // does not equal CreateGrid's "BankDtldIII" (report code 911), so this tab name
                // cannot be turned into its grid name by removing spaces.
                TabName.Add(new GetTransactionType { TrType = "Bank Details III" });
                // Index 3. Remissier Details owns 40 entries in TabColList: nine rate entries for
                // each of four levels, then four pass-on entries.
                TabName.Add(new GetTransactionType { TrType = "Remissier Details" });
                // Index 4. UCC Details V owns 266 of the 621 entries, the largest share of any
                // tab, and pairs by position with CreateGrid's "UccDtls" branch, report code 913.
                TabName.Add(new GetTransactionType { TrType = "UCC Details V" });
                // Index 5. Institutional Line V owns five entries, the fewest of the ten tabs, and
                // pairs by position with CreateGrid's "InstLine" branch, report code 914.
                TabName.Add(new GetTransactionType { TrType = "Institutional Line V" });
                // Index 6. This tab owns nine entries and pairs by position with CreateGrid's
                // "EmailFTPDtls" branch, report code 915; removing its spaces leaves the colon in,
                // so that text does not match either.
                TabName.Add(new GetTransactionType { TrType = "Email : FTP Details" });
                // Index 7. The Roman numerals are fixed text, not positions: no VIII tab exists,
                // so General VII sits at index 7 and General IX at index 8, pairing with report
                // codes 916 and 917.
                TabName.Add(new GetTransactionType { TrType = "General VII" });
                // Index 8. General IX owns 38 entries. Stripping spaces gives CreateGrid's grid
                // name for only four tabs, General I, General VII, General IX and User Defined;
                // the other six are spelled differently there.
                TabName.Add(new GetTransactionType { TrType = "General IX" });
                // Index 9, the last tab, pairing with CreateGrid's final "UserDefined" branch and
                // report code 918. A tab added after it would need its own TabColList entries with
                // the same CTABNAME text and its own branch in CreateGrid before its fields could
                // be listed and shown.
                TabName.Add(new GetTransactionType { TrType = "User Defined" });

                // The display and value members are both TrType, so the selected value is the tab
                // name string itself. These members are set before ItemsSource so that the items
                // are bound with them from the start.
                ccboTabFilter.DisplayMember = "TrType";
                // Both member names are plain strings, so nothing checks them when compiling;
                // renaming TrType on GetTransactionType means editing DisplayMember and
                // ValueMember by hand.
                ccboTabFilter.ValueMember = "TrType";
                // ToList gives the combo a new list holding the same ten items, so adding to or
                // removing from TabName later does not change what the combo offers until
                // ItemsSource is set again.
                ccboTabFilter.ItemsSource = TabName.ToList<GetTransactionType>();
                // Index 0 selects "General I". This line has to come after ItemsSource is set,
                // because an index means nothing while the combo box has no items.
                ccboTabFilter.SelectedIndex = 0;

                // Each entry pairs a tab with one field on that tab. Every CTABNAME repeats a
                // TrType string from the tab list exactly, including spacing and the colon in
                // "Email : FTP Details". A tab renamed in one list therefore has to be renamed in
                // the other too. NSelect = 0 means every field starts unselected.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Active Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Parent Broker" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Bill Print" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Scrip Wise Bill" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Consolidate Bill" });
                // Brokerage Round Off and Round Amount, next to each other, are the only two
                // entries containing "Round".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Brokerage Round Off" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Round Amount" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Mailing Include" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Margin Seperate" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Badla Seperate" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Institutional Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charges Service Tax" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge Turnover Tax" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge Other Charges" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge Stamp Charges" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Badla On Havala" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge Oneside Brokerage" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge Delivery" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge Vol Margin" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge Daily Margin" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge Interest" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Grace Period" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge CF" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Own Account" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Warehousing Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "FII" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Demat Grade" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Br Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Option Writer Brokerage" });
                // A Contains test for "Contract Brokerage" matches this entry and Options Contract
                // Brokerage further down, two entries; At HO Print Contract does not match because
                // Brokerage does not follow the word there.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Contract Brokerage" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Del Brok Ex As" });
                // Charge Span Extra is one of four entries containing "Span"; the other three sit
                // together in General IX.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge Span Extra" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Enable SMS" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Send Stock Price" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Enable Reports" });
                // Der Brok Type and Ders Brok Type, nine entries below, differ by one letter and
                // are two separate entries; neither text contains the other, so even a Contains
                // test keeps them apart.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Der Brok Type" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Der BF Brok" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Iclude MTM Margin" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "At HO Print Contract" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "At HO Print Bill" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Enable Client Access" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Client Access PWD" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Portfolio Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Cont. Page Break" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Ders Brok Type" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "One Side Brok On" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Derivatives Net Rate 4 Digit" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Post Margin to Margin A/c" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Enable Exchange Margin Rules" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Charge STT" });
                // Payout Status Quo is one of nine entries containing "Status", spread over
                // General I, Address Details, UCC Details V and General VII.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Payout Status Quo" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "LAS Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "E Confirmation" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Internet Trading Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "BSE All Taxes" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Trade Breakup" });
                // A Contains test for "Turn Brok" also hits FO Turn Brok fourteen entries below;
                // an equality test keeps the two apart.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Turn Brok" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Lien Account" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "SEBI MTF" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "LBTST Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Client Pay Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "LNBFC Transfer" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "CESS Tax" });
                // Cash Percentage contains "Percent", so a Contains test for that word matches it
                // along with Var Percent in General VII and the span-benefit percent entry in
                // General IX, three in all.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Cash Percentage" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Trading Member" });
                // Inter Exchange JV is one of three entries containing "Exchange", with Enable
                // Exchange Margin Rules above and Client Exchange Code in General VII.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Inter Exchange JV" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Arbitrage Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Credit Interest" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Inperson Verification" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "BSE All Taxes 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "FO Turn Brok" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Institution Parent" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "BSE All Taxes 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Options Contract Brokerage" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Ignore Offline Activity" });
                // Nine entries ending in "UCC Export" start here and are interleaved with
                // unrelated fields up to the last of them, eighteen entries below, so they cannot
                // be assumed to sit next to each other.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "NSE Curr UCC Export" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "CALTATRA Curr UCC Export" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "NRI Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "ICEX UCC Export" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "MCXS POT UCC Export" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Update Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Order Brok" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "BSE All Taxes 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Consolidated Delivery" });
                // Passon Lot Wise is the only entry outside Remissier Details containing "Passon";
                // a Contains test for that word finds it along with Order Passon and Passon 1 to 3
                // on Remissier Details, five in all.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Passon Lot Wise" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "CALTATRA Cash UCC Export" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "NSEF UCC Export" });
                // Ignore DP Charges is one of seven entries containing "DP"; the other six are the
                // two Client DP entries and the four POA DP entries in General VII.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Ignore DP Charges" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "BSEF UCC Export" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "BSE Curr UCC Export" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Turnover Reversal" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "Investment Account" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "SEBI 10000 Retain" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "BSEM UCC Export" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General I", CCOLUMNNAME = "FATCA Export" });
                // Address Details runs from Prefix to Foreign Mobile, 89 entries in two stretches
                // around the comment above Business Date. Prefix is one of two entries containing
                // that word; the other is Father/Spouse Prefix, the last UCC Details V entry.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Prefix" });
                // Address1 to Address3 put the digit straight after the word, while the Corr.
                // entries write "Corr. Address 1" with a space, so "Address1" is not contained in
                // any Corr. name.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Address1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Address2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Address3" });
                // The text holds two spaces between PAN and GIR; an equality test against a
                // single-spaced version would fail, so any copy of this name has to keep both
                // spaces.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "PAN  GIR" });
                // A case-sensitive Contains test for "City" matches seven entries: this one, Corr.
                // City, Foreign City and the four City/Town of Birth entries on UCC Details V.
                // Electricity Provider is not among them, as it holds "city" in lower case.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "City" });
                // Pincode is contained in Corr. Pincode but not in Foreign Pin, so a Contains test
                // for it finds two entries.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Pincode" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Country" });
                // Telephone1 to Telephone3 put no space before the digit; Telephone Service
                // Provider on UCC Details V contains "Telephone" but none of these three names.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Telephone1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Telephone2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Telephone3" });
                // A Contains test for "Fax" matches three entries: this one and the Foreign Res
                // Fax and Foreign Off Fax entries near the end of the tab.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Fax" });
                // Mobile appears in six entries: this one, Foreign Mobile, the three IBT mobile
                // entries in General IX and the last-but-one General IX entry.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Mobile" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Pager" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Client Refered By" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "SEBI Reg. No" });
                // The three delivery-status entries sit together; with Marital Status below they
                // make four of the nine entries containing "Status".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Con. Del Status" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Bil Del Status" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Shares Del Status" });
                // A Contains test for "State" matches five entries: this one, Corr. State, State
                // of Origin, Foreign State, and Bank Statement Date on UCC Details V, whose word
                // Statement begins with State.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "State" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "STD No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "MAP Id No" });
                // The seven Corr. entries from here to Corr. State repeat the address, city,
                // pincode, country and state entries above with a "Corr. " prefix that includes a
                // full stop; the UCC Details V entries use "Corr " without one.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Corr. Address 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Corr. Address 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Corr. Address 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Corr. City" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Corr. Pincode" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Corr. Country" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Corr. State" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "First Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Second Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Last Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Short Dealer Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Employer Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Ora E Fin Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "State of Origin" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Gender" });
                // Occupation is contained in Other Occupation further down the tab, so a Contains
                // test for it finds two entries.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Occupation" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Position Held" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Unique Identification" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Marital Status" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Political Exposed" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Political Relation" });
                // ISD No. ends with a full stop while Corr ISD No on UCC Details V does not; a
                // Contains test for "ISD No" matches both, one for "ISD No." only this one.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "ISD No." });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Address Proof Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Address Proof Ref ID" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Pref Address Proof Date" });
                // Father/Husband Name has no spaces around the slash, while the UCC Details V
                // entry reads "Father / Husband Name", so the two are different strings and not
                // among the names both tabs share.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Father/Husband Name" });
                // "Business Date", "Address Proof Code", "Address Proof Ref ID" and "Address Proof
                // Ref ID Date" appear under both Address Details and UCC Details V. A field name
                // alone therefore does not identify an entry; only the tab and the field name
                // together do.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Business Date" });
                // Address Proof Ref ID Date and Address Proof ID Date three entries below differ
                // only by "Ref "; neither contains the other, so both stay separate under an exact
                // or a Contains match.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Address Proof Ref ID Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Per Address Proof Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Per Address Proof Ref ID" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Address Proof ID Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Other Occupation" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Atlas ID" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Country of Domicle" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Opt Out Flag" });
                // Twenty Referred Code entries run from 1 to 20 without gaps. A Contains test for
                // "Referred Code 1" matches eleven of them, 1 and 10 to 19, and one for "Referred
                // Code 2" matches two, 2 and 20.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 5" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 6" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 7" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 8" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 9" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 10" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 11" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 12" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 13" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 14" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 15" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 16" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 17" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 18" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 19" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Referred Code 20" });
                // Twelve Foreign entries from here to Foreign Mobile close the Address Details
                // block.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign Add1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign Add2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign Add3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign City" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign Pin" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign State" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign Country" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign Res Tel" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign Off Tel" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign Res Fax" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign Off Fax" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Address Details", CCOLUMNNAME = "Foreign Mobile" });
                // Bank Details III has ten entries, Bank Code to Power Of Attorney. A Contains
                // test for "Bank Code" matches three: this one, MICR Bank Code below and the first
                // General IX entry; Bank Branch Code does not match.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Bank Details III", CCOLUMNNAME = "Bank Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Bank Details III", CCOLUMNNAME = "Bank Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Bank Details III", CCOLUMNNAME = "A/c Number" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Bank Details III", CCOLUMNNAME = "Chq. Print Name" });
                // Bank Account Type contains "Account Type", so a Contains test for that text
                // matches it and Account Type on UCC Details V, two entries on different tabs.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Bank Details III", CCOLUMNNAME = "Bank Account Type" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Bank Details III", CCOLUMNNAME = "Bank Branch Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Bank Details III", CCOLUMNNAME = "CMS Bank" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Bank Details III", CCOLUMNNAME = "MICR Bank Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Bank Details III", CCOLUMNNAME = "Default Mode" });
                // Power Of Attorney closes Bank Details III at ten entries; the POA entries
                // elsewhere use the letters "POA" and do not contain this text.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Bank Details III", CCOLUMNNAME = "Power Of Attorney" });
                // The Remissier fields repeat the same group of rate fields for levels 1 through
                // 4, then end with the pass-on fields.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Sub Broker Code Level 1" });
                // Each level lists nine entries in one order: sub-broker code, then job, delivery,
                // futures and option rates, each rate followed by its type entry.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Job Rate Level 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Job Rate Type Level 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Del Rate Level 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Del Rate Tye Level 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Futures Rate Level 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Futures Rate Type Level 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Option Rate Level 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Option Type Level 1" });
                // Level 2 repeats the nine level 1 entries with the number changed; each level
                // adds nine, so four levels give 36 entries before the pass-on entries.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Sub Broker Code Level 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Job Rate Level 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Job Rate Type Level 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Del Rate Level 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Del Type Level 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Futures Rate Level 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Futures Rate Type Level 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Option Rate Level 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Option Type Level 2" });
                // Level 3 starts here with nine entries, ending at Option Type Level 3.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Sub Broker Code Level 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Job Rate Level 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Job Rate Type Level 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Del Rate Level 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Del Type Level 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Futures Rate Level 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Futures Rate Type Level 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Option Rate Level 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Option Type Level 3" });
                // Level 4 is the last level; its nine entries end at Option Type Level 4, and
                // Order Passon follows.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Sub Broker Code Level 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Job Rate Level 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Job Rate Type Level 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Del Rate Level 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Del Type Level 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Futures Rate Level 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Futures Rate Type Level 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Option Rate Level 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Option Type Level 4" });
                // Order Passon and Passon 1 to 3 are the four pass-on entries, bringing Remissier
                // Details to 40.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Order Passon" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Passon 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Passon 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Remissier Details", CCOLUMNNAME = "Passon 3" });
                // UCC Details V starts here and runs 266 entries to Father/Spouse Prefix, ending
                // just before Institutional Line V.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Passport No" });
                // Issue Place appears in four entries, for passport, driving licence, voter ID and
                // registration card, and Issue Date in the same four, each place entry directly
                // before its date.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Passport Issue Place" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Passport Issue Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Driving LIC No." });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Driv. LIC Issue Place" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Driv. LIC Issue Date" });
                // Voter ID is contained in Voter ID Issue Place and Voter ID Issue Date, which sit
                // five entries later after the Reg. entries, so a Contains test for it finds
                // three.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Voter ID" });
                // A Contains test for "Reg. No" matches this entry and an Address Details entry
                // ending in the same text, two entries on different tabs.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Reg. No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Reg. Authority" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Reg. Place" });
                // Reg. Date and Reg. Issue Date five entries below are separate entries; neither
                // text contains the other.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Reg. Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Voter ID Issue Place" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Voter ID Issue Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Reg. Card No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Reg. Issue Place" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Reg. Issue Date" });
                // The two expiry dates come in the reverse order of the issue entries above:
                // driving licence first here, passport next.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Driv. Lic. Expiry Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Passport Expiry Date" });
                // UCC Client Category contains "Client Category", so a Contains test for that text
                // also matches the Client Category entry on General IX, two entries in all.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "UCC Client Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Name of Non Ind. Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Name of Contact Person" });
                // Agreement Date does not occur inside Date of Sale Agreement, whose words run the
                // other way, so a Contains test for it finds just this entry.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Agreement Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Date of Birth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Closure Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "POS Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Entity Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Application No." });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Application Date" });
                // The four PAN entries come in a row: copy enclosed, exempted, exempt code and
                // exempt ID proof; Tax Exempt Code further on does not contain "PAN Exempt".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "PAN Copy Enclosed" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "PAN Exempted" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "PAN Exempt Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "PAN Exempt ID Proof" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Doc IPV Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Doc IPV Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Nationality Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Other Country Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Company Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Company Other S" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Res Status Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "NRI Proof Code" });
                // Address FLAG is written in capitals, so a case-sensitive Contains test for
                // "Flag" skips it while matching the other entries that end in Flag.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Address FLAG" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "PEP Status Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Doc Submission Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Place of Incorporation" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Any Other Information" });
                // Father / Husband Name has spaces around the slash, so a Contains test for
                // "Father/" skips it and matches three other entries: Father/Husband Name on
                // Address Details and the two Father/Spouse entries at the end of this tab.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Father / Husband Name" });
                // The four entries from here to Address Proof Ref ID Date repeat names from
                // Address Details; each tab-and-name pair is its own entry, so dropping one here
                // leaves the Address Details entry in place.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Business Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Address Proof Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Address Proof Ref ID" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Address Proof Ref ID Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Per Adderss Proof Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Per Adderss Proof Ref ID" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Per Adderss Proof Ref ID Date" });
                // From here to Other Bill Date most proof documents get a group of three entries
                // ending in a date: lease, sale agreement, flat maintenance, insurance, telephone,
                // electricity, gas and other bill, eight groups of three plus one single entry.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Registered Lease No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Place of Registration" });
                // A Contains test for "Registration" matches three entries: Place of Registration,
                // this one, and Place of Sales Registration two entries below.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Date of Registration" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Registered Sale Agreement No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Place of Sales Registration" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Date of Sale Agreement" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Flat Maintenance No." });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Society Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Date of Maintenance" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Insurance Company Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Insurance Policy No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Date of Premium" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Telephone Service Provider" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tel Bill No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Date of Bill" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Electricity Provider" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Elec. Bill No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Date of Elec. Bill" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Gas Service Provider" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Gas Bill No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Gas Bill Date" });
                // Bank Statement Date stands alone, with no provider or number entry beside it, so
                // the three-entry pattern of its neighbours does not hold here.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Bank Statement Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Other Service Provider" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Other Bill No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Other Bill Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "UCC Service Required" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Corporate CIN" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Corporate Has CIN" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "AML Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Name of Person Doing IPV" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "IPV Person Designation" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Org Person IPV" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Master PAN Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Master PAN Relationship" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Client Contact Detail" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "No Of Directors" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Partners UID" });
                // Corr Same As Per and the three Corr entries after it write "Corr " with no full
                // stop, unlike the seven "Corr. " entries on Address Details; Corrsp. Add. Type
                // Flag later contains "Corr" but not "Corr ".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Corr Same As Per" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Corr ISD No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Corr STD No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Corr Tel 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Igonre Physical" });
                // Datasource and Address Type open the run of entries that the CHS and CTH blocks
                // later repeat with a prefix; a Contains test for "Datasource" matches three
                // entries, and so does one for "Address Type".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Datasource" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Address Type" });
                // A Contains test for "Fatca Category" matches three entries, this one and the CSH
                // and CTH copies; Non FATCA Status is in capitals and does not match.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Fatca Category" });
                // Place of Birth is contained in the CSH and CTH Place of Birth entries, three in
                // all; the City/Town of Birth entries do not contain it.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Place of Birth" });
                // A Contains test for "Country of Birth" matches five entries: this one, the DHF,
                // SH and Guardian versions, and TH Country of Birth further down.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Country of Birth" });
                // The digit follows the text directly here, "Tax Residence1", while the CHS and
                // CTH copies write "CHS Tax Residence 1" with a space, so the unprefixed text is
                // not contained in the prefixed one.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Taxpay Id Number1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Taxpay Id Number2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Taxpay Id Number3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Taxpay Id Number4" });
                // ID Type1 to ID Type4 follow the same no-space numbering as the entries above;
                // Identification Type later does not contain "ID Type".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "ID Type1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "ID Type2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "ID Type3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "ID Type4" });
                // A Contains test for "Source of Wealth" matches three entries, this one and the
                // CHS and CTH copies, and one for "Tax Exempt Code" likewise matches three.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Source of Wealth" });
                // This entry's text takes a different form in each run: Corposervice here, CHS
                // Corpo Service and CTH CORPSO Service; a case-sensitive Contains test for "Corpo"
                // finds the first two but not the CTH one.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Corposervice" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Exempt Code" });
                // A Contains test for "FFI_DRNFE" matches three entries: this one, the CHS copy
                // whose text adds an F, and the CTH copy; Non FFI Flag does not match.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "FFI_DRNFE Flag" });
                // GIIN No here appears as "GIIN #" in the CSH and CTH blocks, so a Contains test
                // for "GIIN No" finds only this entry, while one for "GIIN Code" finds three.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "GIIN No" });
                // Sponsoring Entity appears three times, here and in the CSH and CTH blocks; in
                // the CTH block it comes after the GIIN exemption entry rather than before it.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Sponsoring Entity" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "GIIN Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "GIIN Exemcode" });
                // NFFE Category appears three times with the CSH and CTH copies; Non US Owner of
                // Passive NFFE contains "NFFE" but not "NFFE Category".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "NFFE Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "NFFE Act SubCategory" });
                // Nature of Business and Listed Exch each appear three times, here and in the CSH
                // and CTH blocks.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Nature of Business" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Listed Telnofen" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Listed Exch" });
                // The two POA date entries sit together; a Contains test for "POA" matches seven
                // entries across UCC Details V, General VII and General IX.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "POA Date for Funds" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "POA Date for SEC" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "City/Town of Birth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Country ISD Code" });
                // DHF, SH and Guardian each get four entries in one order, nationality code,
                // country of birth, country ISD code and city/town of birth, twelve entries from
                // here to Guardian City/Town of Birth.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "DHF Nationality Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "DHF Country of Birth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "DHF Country ISD Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "DHF City/Town of Birth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "SH Nationality Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "SH Country of Birth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "SH Country ISD Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "SH City/Town of Birth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Guardian Nationality Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Guardian Country of Birth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Guardian Country ISD Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Guardian City/Town of Birth" });
                // These three use "Holder Is" with a capital I, while the CSH and CTH copies use
                // "Holder is"; a case-sensitive Contains test for "Holder Is" finds these three
                // and one for "Holder is" finds the other six.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Holder Is US Resident" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Holder Is US permanent Resident" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Holder Is US Citizen" });
                // The reasons here read "Tax Residence Reason", while the CSH and CTH copies read
                // "Tax Resident Reason"; a Contains test on one wording misses the other's
                // entries.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence Reason1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence Reason2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence Reason3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence Reason4" });
                // Each remark begins with the reason text, as in "Tax Residence Reason Remark1",
                // so a Contains test for "Tax Residence Reason" matches all eight reason and
                // remark entries, not only the four reasons.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence Reason Remark1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence Reason Remark2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence Reason Remark3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Residence Reason Remark4" });
                // CRS Declaration Dt ends this run; copies with DHS and DTH prefixes appear later,
                // one inside the CTH block and one right after it, and a Contains test for "CRS
                // Declaration Dt" matches all three.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CRS Declaration Dt" });
                // This block holds 40 entries up to CSH Tax Resident Remark 4; its prefix is CHS
                // for the first 18 and CSH from CSH GIIN # on, so a prefix test on "CHS" finds
                // only those 18.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Datasource" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Address Type" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Tax Residence 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Tax Residence 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Tax Residence 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Tax Residence 4" });
                // The CHS tax pay ID entries use "Tax Pay ID #" with a number after a space,
                // unlike Taxpay Id Number1 earlier, so a Contains test on one wording does not
                // match the other.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Tax Pay ID # 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Tax Pay ID # 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Tax Pay ID # 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Tax Pay ID # 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS ID Type 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS ID Type 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS ID Type 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS ID Type 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Source of Wealth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Corpo Service" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS Tax Exempt Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CHS FFI_DRNFEF Flag" });
                // From here the prefix is CSH; these 22 entries continue the block the CHS entries
                // began.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH GIIN #" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH GIIN Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Sponsoring Entity" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Exempt Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH NFFE Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH NFFE Act Sub Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Nature of Business" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Listed Company Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Listed Exch" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Fatca Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Place of Birth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Holder is US Resident" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Holder is US Per Resident" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Holder is US Citizen" });
                // CSH Tax Resident Reason 1 to 4 and Remark 1 to 4 put a space before the number,
                // as in "CSH Tax Resident Remark 1", unlike the earlier "Tax Residence Reason
                // Remark1".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Tax Resident Reason 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Tax Resident Reason 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Tax Resident Reason 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Tax Resident Reason 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Tax Resident Remark 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Tax Resident Remark 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Tax Resident Remark 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CSH Tax Resident Remark 4" });
                // The CTH block starts here and holds 40 CTH entries in nearly the same order as
                // the CHS/CSH block, with one DHS entry placed among them; its prefix stays CTH
                // throughout.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Datasource" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Address Type" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Residence 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Residence 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Residence 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Residence 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Pay ID # 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Pay ID # 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Pay ID # 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Pay ID # 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH ID Type 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH ID Type 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH ID Type 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH ID Type 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Source of Wealth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH CORPSO Service" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Exempt Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH FFI_DRNFE Flag" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH GIIN #" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH GIIN Code" });
                // CTH GIIN Exem Code comes straight after CTH GIIN Code, whereas the CSH block
                // puts CSH Exempt Code after its sponsoring entity, so the two blocks are not in
                // exact step.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH GIIN Exem Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Sponsoring Entity" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH NFFE Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH NFFE Act Sub Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Nature of Business" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Listed Company Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Listed Exch" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Fatca Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Place of Birth" });
                // DHS CRS Declaration Dt carries a DHS prefix yet sits inside the CTH block,
                // between CTH Place of Birth and CTH Holder is US Resident; position in the list
                // does not tell which prefix an entry has.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "DHS CRS Declaration Dt" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Holder is US Resident" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Holder is US Per Resident" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Holder is US Citizen" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Resident Reason 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Resident Reason 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Resident Reason 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Resident Reason 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Resident Remark 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Resident Remark 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Resident Remark 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "CTH Tax Resident Remark 4" });
                // DTH CRS Declaration Dt comes right after the 40 CTH entries and is followed by
                // the remaining single entries of the tab.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "DTH CRS Declaration Dt" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Country of Incorp" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Country of Residence" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Identification Type" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Tax Identification No." });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "TIN Issuing Country" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Perm. Add. Type Flag" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Corrsp. Add. Type Flag" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Risk Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "IPV Branch" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "IPV EMP Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Declaration Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Declaration Place" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Mothers Maiden Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Name as Per PAN" });
                // TH Country of Birth is the fifth entry containing "Country of Birth"; it stands
                // apart from the DHF, SH and Guardian four-entry groups.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "TH Country of Birth" });
                // Eleven entries beginning with "Non " run from here to Non ISIC Global Code.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non Country of Reg" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non FFI Flag" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non FFI Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non Entity" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non Entity Category" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non GII No." });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non FATCA Status" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non W8 Ben." });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non US Owner of Passive NFFE" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non ISIC Local Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Non ISIC Global Code" });
                // A/c Holder Type Flag contains A/c Holder Type, the next entry, so a Contains
                // test for the shorter text finds both.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "A/c Holder Type Flag" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "A/c Holder Type" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Account Type" });
                // The last two UCC Details V entries both start with "Father/Spouse", so a
                // Contains test for that text finds exactly these two.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Father/Spouse Flag" });
                // Father/Spouse Prefix is the 266th and last UCC Details V entry; Institutional
                // Line V starts on the next line.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "UCC Details V", CCOLUMNNAME = "Father/Spouse Prefix" });
                // Five numbered Inst Cont Line entries make up all of Institutional Line V.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Institutional Line V", CCOLUMNNAME = "Inst Cont Line 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Institutional Line V", CCOLUMNNAME = "Inst Cont Line 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Institutional Line V", CCOLUMNNAME = "Inst Cont Line 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Institutional Line V", CCOLUMNNAME = "Inst Cont Line 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Institutional Line V", CCOLUMNNAME = "Inst Cont Line 5" });
                // Email : FTP Details has nine entries: three email, one FTP directory and five
                // SMS entries.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Email : FTP Details", CCOLUMNNAME = "Email ID" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Email : FTP Details", CCOLUMNNAME = "Email CC" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Email : FTP Details", CCOLUMNNAME = "Email BCC" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Email : FTP Details", CCOLUMNNAME = "FTP DIR" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Email : FTP Details", CCOLUMNNAME = "SMS No 1" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Email : FTP Details", CCOLUMNNAME = "SMS No 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Email : FTP Details", CCOLUMNNAME = "SMS No 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Email : FTP Details", CCOLUMNNAME = "SMS Password" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "Email : FTP Details", CCOLUMNNAME = "SMS Pass Confirm" });
                // General VII runs 39 entries from here to the last POA DP code entry; Daily
                // Exposure Limit and the next entry both contain "Exposure Limit".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Daily Exposure Limit" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Settlement Exposure Limit" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Market to Market" });
                // Settlement Exposure Limit above and Settlement Margin below are the two entries
                // containing "Settlement"; Daily Margin is contained in Charge Daily Margin on
                // General I.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Daily Margin" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Settlement Margin" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Networth" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Turnover Times" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Var Percent" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Client DP Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Client DP ID" });
                // This is one of six General VII entries ending in "Participant", three cash and
                // three FO, at scattered positions from here to the twenty-third entry after it.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "BSE Cash Participant" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Beneficiary Acct Name" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "NSE Cash Participant" });
                // Demat transfer charges come as four entries, buy minimum and percent, then sell
                // minimum and percent; Demat Holding Cost follows them and Demat Grade is on
                // General I.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Demat Trans Buy Min" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Demat Trans Buy Per" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Demat Trans Sell Min" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Demat Trans Sell Per" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Demat Holding Cost" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Client Exchange Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "STP Provider" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "STP Custodian" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "BSE WEBX ID" });
                // Opening Date and Authorization Date are the two General VII entries ending in
                // "Date".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Opening Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Custodian SEBI Reg No" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "BSE FO Participant" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "NSE FO Participant" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Omgeo Client" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Omgeo Acronym" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Institution BO Code" });
                // Authorization Type and Authorization Date sit together and are the only two
                // entries containing "Authorization".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Authorization Type" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Authorization Date" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Status" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "CALTATRA Cash Participant" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "CALTATRA FO Participant" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "Omgeo Auto Allocate" });
                // The last four General VII entries are POA DP ID and code pairs for two
                // depositories, the ID entry before the code entry in each pair.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "NSDL POA DP ID" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "NSDL POA DP Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "CDSL POA DP ID" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General VII", CCOLUMNNAME = "CDSL POA DP Code" });
                // General IX starts here, with an entry whose text begins with a digit, and runs
                // 38 entries; this entry is one of three containing "Bank Code".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "6A7A Bank Code" });
                // Client Cash Margin A/c and Client FO Margin A/c sit together and both contain
                // "Margin A/c", as does Post Margin to Margin A/c on General I, three in all.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Client Cash Margin A/c" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Client FO Margin A/c" });
                // Cash, FUT and OPT Job Base or Floor share the same ending, so a Contains test
                // for "Job Base or Floor" finds these three.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Cash Job Base or Floor" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "FUT Job Base or Floor" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "OPT Job Base or Floor" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Internet Software" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Risk Profile Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "NBFC Payment Ratio" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "NBFC Financial Pickup" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "NBFC Financial Limit" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Limit Funding Per Scrip" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "POA Category Code" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Interest Frequency" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Client Category" });
                // Span Interest, Span Stk Ben and the percent entry below are the three General IX
                // entries containing "Span".
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Span Interest" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Span Stk Ben" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Nifty Span Ben Percent" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Ageing Client" });
                // A case-sensitive Contains test for "Margin" matches twelve entries across
                // General I, General VII and General IX, this one and Margin Plus among them; only
                // an equality test picks out this entry alone.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Margin" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "PTST" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Margin Plus" });
                // Most entries from here to IBT DOT NET Ht Mobile start with "IBT", but IB Tablet
                // and Bank Invest Client sit among them without it, so the run cannot be found by
                // that prefix alone.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT Diet" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT Web Portal" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT Mobile" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IB Tablet" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Bank Invest Client" });
                // IBT DOT NET is contained in the LITE, APP, Ht, Ht Tab and Ht Mobile entries
                // after it, so a Contains test on it finds six entries; IBT DOT PLUS does not
                // match.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT DOT NET" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT DOT NET LITE" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT DOT PLUS" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT LBS" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT DOT NET APP" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT Mobile Ex" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT DOT NET Ht" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT DOT NET Ht Tab" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "IBT DOT NET Ht Mobile" });
                // The last two General IX entries share their first word, and no other entry uses
                // it.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Wave Mobile" });
                // The 38th and last General IX entry; the User Defined block follows the comment
                // below.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "General IX", CCOLUMNNAME = "Wave Tablet" });
                // The User Defined fields are numbered 1 through 30, and nothing else goes on this
                // tab.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 1" });
                // Each User Defined entry begins with "X ", so its text differs from the tab name
                // "User Defined" it belongs to, though it contains it.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 2" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 3" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 4" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 5" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 6" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 7" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 8" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 9" });
                // From 10 on the numbers take two digits, so sorting these texts as strings puts X
                // User Defined 10 before X User Defined 2, and a Contains test for "X User Defined
                // 1" matches eleven entries, 1 and 10 to 19.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 10" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 11" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 12" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 13" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 14" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 15" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 16" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 17" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 18" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 19" });
                // A Contains test for "X User Defined 2" likewise matches eleven entries, 2 and 20
                // to 29, while one for "X User Defined 3" matches only 3 and 30.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 20" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 21" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 22" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 23" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 24" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 25" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 26" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 27" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 28" });
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 29" });
                // This 30th User Defined entry is the 621st overall: 95 General I, 89 Address
                // Details, 10 Bank Details III, 40 Remissier Details, 266 UCC Details V, 5
                // Institutional Line V, 9 Email : FTP Details, 39 General VII, 38 General IX and
                // 30 User Defined.
                TabColList.Add(new tblTabWiseColumnSC { NSelect = 0, CTABNAME = "User Defined", CCOLUMNNAME = "X User Defined 30" });
                // ToList hands the editor a separate copy of the 621 entries. Anything added to
                // TabColList after this line will not appear in the editor until ItemsSource is
                // assigned again.
                leColumnFilter.ItemsSource = TabColList.ToList<tblTabWiseColumnSC>();

                // The flag is raised before the client is created and the call is made. If
                // anything from here on throws, the catch block only logs the error and does not
                // clear the flag, so the loading state stays set.
                IsLoading = true;
                // The field is overwritten on each call, dropping the reference to any client an
                // earlier FillData made, while the handler attached to that earlier client stays
                // on it. If the factory throws, IsLoading is already true and the call below never
                // starts.
                mClient = ServiceFactory.CreateMISReportsClient();
                // The completion handler is attached before the asynchronous call starts, so the
                // result event cannot fire before anything is listening. A fresh client comes from
                // the factory on each call, and the handler is attached to that new instance.
                mClient.getAuditMasterDtlsCompleted += new EventHandler<getAuditMasterDtlsCompletedEventArgs>(mClient_getAuditMasterDtlsCompleted);
                // The load runs asynchronously and returns at once. The result is handled in
                // mClient_getAuditMasterDtlsCompleted.
                mClient.getAuditMasterDtlsAsync(null);
            }
            catch (Exception ex)
            {
                // Only the message, stack trace and method name reach the log;
                // GetCurrentMethod().Name gives "FillData" because the catch sits in that method.
                // The exception is not rethrown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
