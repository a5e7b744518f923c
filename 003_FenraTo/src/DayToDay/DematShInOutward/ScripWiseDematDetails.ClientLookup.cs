/*
 * Handles the reply of a client search on the scrip-wise demat screen, for a header client
 * ("Client"), a header selection ("ClientSelection") or one allocation-grid row ("grid"). The
 * reply is unpacked into listclients or listgridclients. For grid calls, the accounts seen so far
 * are gathered into _AutoAlloccl, grouped and given to the DP code lookup. One depository account
 * is then auto-picked with the ordered rule lists built by the filter methods, and the first rule
 * that matches anything decides. Depending on the delivery flag and the account selection,
 * checkassignclient may validate the code; then either the param fields and header controls or the
 * row at gridrowhandle are filled, and cells are opened or locked. calledfrom, gridrowhandle and
 * clcode are only read here, so they must hold the request's values when the reply arrives.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.PdfViewer;
using DevExpress.XtraPrinting;

using AppControls;
using Model;
using FenraTo.MasterProxy;
using TalteTra;

using LD;

using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Docking;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Data;
using DevExpress.Xpf.Controls;
using System.Xml.XPath;
using DevExpress.Data.Filtering;
using DevExpress.Mvvm.UI.Interactivity;
using FenraTo.ServiceProxy;
using DevExpress.Xpf.Core.Commands;
using DevExpress.Xpf.Printing.ProgressWindow;
using DevExpress.XtraPrinting.Native.ForeignImpl;
using DevExpress.XtraPrintingLinks;
using DevExpress.Printing.ExportHelpers;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Layout.Core;
using DevExpress.XtraReports.Design;
using DevExpress.XtraReports.UserDesigner;
using DevExpress.XtraReports.UserDesigner.Native;
using DevExpress.XtraReports.Native.Data;
using FenraTo.LDErrorWriter;

using System.Windows.Threading;
using DevExpress.Data;
using DevExpress.Data.Summary;
using DevExpress.Utils;
using DevExpress.XtraCharts;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.MessageBox.Native;
using System.Runtime.CompilerServices;
using DevExpress.Xpf.Core.WPFCompatibility;


namespace FenraTo.DayToDay.DematShInOutward
{
    public partial class ScripWiseDematDetails : BaseControl, IBaseControl
    {
        // The lookup getClientSearchbyClientCode_ByClosingScr answers: where it was made from
        // ("Client", "ClientSelection" or "grid"), the grid row it fills and the client code asked.
        private string calledfrom = string.Empty;
        /// <summary>
        /// Used directly as an index into listallocategrid in every grid branch, so it has to point
        /// at an existing row when the reply arrives.
        /// </summary>
        private int gridrowhandle;
        /// <summary>
        /// Compared after trimming with each returned Clientcode in the grid path and handed to
        /// checkassignclient; it starts empty rather than null so those Trim calls have a value to
        /// work on.
        /// </summary>
        private string clcode = string.Empty;

        // Depository account rules for a grid row, tried in order until one matches.
        private List<Func<CLDetMasterSC, bool>> GetGridDpFilters(string tcSelectedExchange)
        {
            // Six rules in priority order: two firm-beneficiary rules, selected exchange before
            // any other, then the four auto-payout rules. The caller takes the first row matching
            // the earliest rule that matches anything, so with this list a firm-beneficiary
            // account is picked over any of the client's own accounts whenever one is present.
            List<Func<CLDetMasterSC, bool>> lcRules = new List<Func<CLDetMasterSC, bool>>();
            lcRules.Add(p => p.cFirmBen.Equals("Y") && p.cExchange.Equals(tcSelectedExchange));
            lcRules.Add(p => p.cFirmBen.Equals("Y") && !p.cExchange.Equals(tcSelectedExchange));
            // The auto-payout rules are reused as the fallback tail, so the two lists differ only
            // in the two leading firm-beneficiary rules.
            lcRules.AddRange(GetGridAutoPayoutDpFilters(tcSelectedExchange));
            return lcRules;
        }

        // Pay-out status "AR" or "AF": firm-beneficiary accounts are not considered.
        private List<Func<CLDetMasterSC, bool>> GetGridAutoPayoutDpFilters(string tcSelectedExchange)
        {
            // Rows whose cRestrict is not "N" match none of these four rules. POA accounts are
            // tried before non-POA ones, and within each group the selected exchange comes first.
            // Example with selected exchange X: row A is (N, N, POA N, exchange X) and row B is
            // (N, N, POA Y, exchange Y). Rule one finds nothing and rule two matches B, so B is
            // picked although A is on X.
            List<Func<CLDetMasterSC, bool>> lcRules = new List<Func<CLDetMasterSC, bool>>();
            lcRules.Add(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && p.cExchange.Equals(tcSelectedExchange));
            lcRules.Add(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && !p.cExchange.Equals(tcSelectedExchange));
            lcRules.Add(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cExchange.Equals(tcSelectedExchange));
            lcRules.Add(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && !p.cExchange.Equals(tcSelectedExchange));
            return lcRules;
        }

        // The header lookup picks its account by the same rules as a grid row.
        private List<Func<CLDetMasterSC, bool>> GetClientDpFilters(string tcSelectedExchange)
        {
            return GetGridDpFilters(tcSelectedExchange);
        }

        /// <summary>
        /// Used when the header client's first row has pay-out status AR or AF; the four rules are
        /// the grid's, unchanged.
        /// </summary>
        private List<Func<CLDetMasterSC, bool>> GetClientAutoPayoutDpFilters(string tcSelectedExchange)
        {
            return GetGridAutoPayoutDpFilters(tcSelectedExchange);
        }

        /// <summary>
        /// A grid lookup found no usable client. This wipes the looked-up details of the row being
        /// edited. The row keeps only the typed code, and its cells are opened again for manual
        /// entry.
        /// </summary>
        private void GridClientNotFound()
        {
            MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", gridAllocateDetails, (ColumnBase)gridAllocateDetails.Columns["CCLIENTCODE"]);
            // One chained assignment nulls the name, DP code, DP id, branch and CODE fields;
            // NProdCd is cleared on the next line. gridrowhandle must be a valid index into
            // listallocategrid.
            listallocategrid[gridrowhandle].CCLIENTNAME = listallocategrid[gridrowhandle].CDPCode = listallocategrid[gridrowhandle].CDPID = listallocategrid[gridrowhandle].CBrCd = listallocategrid[gridrowhandle].CODE = null;
            listallocategrid[gridrowhandle].NProdCd = null;
            // Only these four columns are reopened; gDesc and gExdate keep their current editing
            // state, unlike the Br- mismatch path further down.
            gQty.AllowEditing = gflag.AllowEditing = gDpCode.AllowEditing = gDCCode.AllowEditing = DefaultBoolean.True;
        }

        /// <summary>
        /// Completion handler of the client search. It reads calledfrom, gridrowhandle and clcode
        /// as they stand when the reply arrives, and writes either the header param fields or one
        /// row of listallocategrid.
        /// </summary>
        private void getClientSearchbyClientCode_ByClosingScr(object src, getClientSearchbyClientCodeCompletedEventArgs eE)
        {
            // Cleared before anything else, so the busy state ends even when the reply carries an
            // error or the body throws.
            IsLoading = false;
            try
            {
                string tcSelectedExchange;

                // Both checks must pass, otherwise the handler does nothing further. mContainer is
                // a shared field that Execute fills and that is read just below.
                if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute(eE.Result, out mContainer))
                {
                    // Starts empty; the grid path fills it by filtering and the header path points
                    // it at listclients.
                    List<CLDetMasterSC> searchclients = new List<CLDetMasterSC>();

                    // Before a grid reply overwrites listgridclients, the accounts already known
                    // are kept in _AutoAlloccl. That is the previous grid reply if there was one;
                    // otherwise it is one entry per allocation row, built from the row's stored DP
                    // details.
                    if (calledfrom == "grid")
                    {
                        if (listgridclients.Count > 0)
                        {
                            _AutoAlloccl.AddRange(listgridclients);
                        }

                        else if (listallocategrid.Count > 0)
                        {
                            foreach (modScripWiseDematDetails sdd in listallocategrid)
                            {
                                // Both DPCode and CDPCode take the row's CDPCode. The flag fields
                                // are not set, so these entries carry no firm-beneficiary,
                                // restrict or pay-out values.
                                _AutoAlloccl.Add(new CLDetMasterSC()
                                {
                                    DPCode = sdd.CDPCode,
                                    DPID = sdd.CDPID,
                                    Clientcode = sdd.CCLIENTCODE,
                                    Clientname = sdd.CCLIENTNAME,
                                    ProdCd = sdd.NProdCd,
                                    CDPCode = sdd.CDPCode
                                });
                            }
                        }
                    }

                    // Header callers store the reply in listclients; every other caller, including
                    // "grid", stores it in listgridclients. Only the first container item is read.
                    if (calledfrom == "Client" || calledfrom == "ClientSelection") listclients = DeCompressor.Execute<List<CLDetMasterSC>>(mContainer[0].ListItem);
                    else listgridclients = DeCompressor.Execute<List<CLDetMasterSC>>(mContainer[0].ListItem);

                    #region Merge
                    // For grid calls this appends the new reply to the carried-over accounts. For
                    // header calls listgridclients still holds whatever the last grid reply left,
                    // and that is appended too.
                    if (listgridclients.Count > 0)
                    {
                        _AutoAlloccl.AddRange(listgridclients);
                    }
                    #endregion

                    // && binds tighter than ||, so this reads as (header call with a non-null,
                    // empty listclients) or (grid call with an empty reply). A header call whose
                    // listclients is null does not enter this branch.
                    if (listclients != null && listclients.Count == 0 && (calledfrom == "Client" || calledfrom == "ClientSelection") || listgridclients.Count == 0 && calledfrom == "grid")
                    {
                        // Every not-found case disables search and clears CheckingClCd before the
                        // caller-specific clean-up.
                        btnbasic.EnableButton(ButtonType.SearchButton, false);
                        CheckingClCd = "";
                        // Header client: clears the second-party DP id, DP code, second name,
                        // branch and product, and disables the direct-client, preference and
                        // depository controls.
                        if (calledfrom == "Client")
                        {
                            MessageHelper.Show("Client Code Does Not Exist in the Client Master");
                            txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = cmbDepo.IsEnabled = false;
                            param.DPID = param.DPCode = param.CName2 = param.BrCd = null;
                            param.ProdCd = null; return;
                        }
                        else if (calledfrom == "grid")
                        {
                            GridClientNotFound();
                            return;
                        }
                        else
                        {
                            // Reached for "ClientSelection". It clears the primary client's name,
                            // ISIN code, DP id, branch and product instead, with the message tied
                            // to txtScripCd.
                            MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", txtScripCd);
                            txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = cmbDepo.IsEnabled = false;
                            param.CName = param.ISINCode = param.DPID = param.BrCd = null;
                            param.ProdCd = null; return;
                        }
                    }
                    else
                    {
                        // From here on the client exists; search is enabled again even if a later
                        // validation rejects the code.
                        btnbasic.EnableButton(ButtonType.SearchButton, true);
                        // Only "Client" gives "txtlclientfrom"; "grid" and "ClientSelection" both
                        // give "gridfrom". The value is passed to checkassignclient.
                        var fromto = (calledfrom == "Client" ? "txtlclientfrom" : "gridfrom");
                        // The selected exchange is the text before the first comma of the display
                        // text, so "A,B" gives "A". Text with no comma is used whole.
                        string[] arr = leExchBookType.DisplayText.Split(',');
                        tcSelectedExchange = arr[0];
                        // Defaults kept when no rule matches: empty DP code and DP id, and product
                        // code 0. cflag is only computed in the grid path, and code only by
                        // checkassignclient.
                        string dpid = string.Empty, DpNAme = string.Empty, cflag = string.Empty, code = string.Empty;
                        short prodcode = 0;

                        if (calledfrom == "grid")
                        {
                            // listgridclients gets _AutoAlloccl appended, which already holds this
                            // reply from the merge above, so the same accounts appear more than
                            // once before grouping.
                            listgridclients.AddRange(_AutoAlloccl);
                            // Groups on eleven account fields and projects one new object per
                            // group carrying only those fields; names, branch codes and Code are
                            // not copied. The result becomes the DP code lookup's items.
                            _AutoAlloccl = listgridclients.GroupBy(x => new { x.Clientcode, x.CDPCode, x.DPID, x.ProdCd, x.cExchange, x.cPayoutstatusquo, x.cRestrict, x.cPOA, x.cFirmBen, x.cDefault, x.DPCode }).Select(y => new CLDetMasterSC { Clientcode = y.Key.Clientcode, CDPCode = y.Key.CDPCode, DPID = y.Key.DPID, cExchange = y.Key.cExchange, ProdCd = y.Key.ProdCd, cPayoutstatusquo = y.Key.cPayoutstatusquo, cRestrict = y.Key.cRestrict, cPOA = y.Key.cPOA, cFirmBen = y.Key.cFirmBen, cDefault = y.Key.cDefault, DPCode = y.Key.DPCode }).ToList();
                            listgridclients = listgridclients.Distinct().ToList();

                            (gDpCode.EditSettings as DevExpress.Xpf.Grid.LookUp.LookUpEditSettings).ItemsSource = _AutoAlloccl;

                            // Drops this client's entries whose cFirmBen is null, so they never
                            // reach the rule matching below; Clientcode is null-tolerant in this
                            // test through the ?. operator.
                            listgridclients.RemoveAll(x => x.cFirmBen == null && x.Clientcode?.Trim() == clcode.Trim());
                            // Only rows whose payout, restrict and default flags are all present
                            // can be picked. If none match, the client is treated as not found.
                            searchclients = listgridclients.Where(p => p.Clientcode.Trim().Equals(clcode.Trim()) && p.cPayoutstatusquo != null && p.cRestrict != null && p.cDefault != null).ToList();
                            if (searchclients.Count == 0)
                            {
                                // Same outcome as an empty reply: search is disabled, CheckingClCd
                                // is cleared, and the row is wiped and reopened.
                                btnbasic.EnableButton(ButtonType.SearchButton, false);
                                CheckingClCd = "";
                                GridClientNotFound();
                                return;
                            }

                            // Client codes starting with "Br-" get no depository auto-pick, so
                            // dpid stays empty and cflag becomes "2" (N) below.
                            if (!searchclients[0].Code.StartsWith("Br-"))
                            {
                                // The rule list is chosen by the first matching row's pay-out
                                // status only. Status "AR" uses the four auto-payout rules, so a
                                // firm-beneficiary row is skipped even if present. Any other
                                // status, null included, tries the firm-beneficiary rules first.
                                var dpfilters = (searchclients[0].cPayoutstatusquo == "AR" || searchclients[0].cPayoutstatusquo == "AF")
                                    ? GetGridAutoPayoutDpFilters(tcSelectedExchange)
                                    : GetGridDpFilters(tcSelectedExchange);

                                // The first rule with any match decides and the loop stops; within
                                // that rule, the first match in list order wins. DPCode goes into
                                // dpid and DPID into DpNAme.
                                foreach (Func<CLDetMasterSC, bool> filter in dpfilters)
                                {
                                    List<CLDetMasterSC> matched = searchclients.Where(filter).ToList();
                                    if (matched.Count > 0)
                                    {
                                        dpid = matched[0].DPCode;
                                        DpNAme = matched[0].DPID;
                                        prodcode = Convert.ToInt16(matched[0].ProdCd);
                                        break;
                                    }
                                }
                            }

                            // If no account was picked, the flag is forced to "2" (N). Otherwise the
                            // focused grid row's CFLAG cell is kept. A null cell there makes
                            // ToString throw.
                            cflag = string.IsNullOrEmpty(dpid.Trim()) ? "2" : gridAllocateDetails.GetCellValue(gridAllocateDetails.View.FocusedRowHandle, "CFLAG").ToString();
                        }
                        else
                        {
                            // The header path filters nothing. Every row of listclients is
                            // matched, with no null-flag removal and no Br- exclusion, so a Br-
                            // header client can still get an account auto-picked.
                            searchclients = listclients;

                            // Same choice of rule list as the grid path, by the first row's
                            // pay-out status.
                            var dpfilters = (searchclients[0].cPayoutstatusquo == "AR" || searchclients[0].cPayoutstatusquo == "AF")
                                ? GetClientAutoPayoutDpFilters(tcSelectedExchange)
                                : GetClientDpFilters(tcSelectedExchange);

                            foreach (Func<CLDetMasterSC, bool> filter in dpfilters)
                            {
                                List<CLDetMasterSC> matched = searchclients.Where(filter).ToList();
                                if (matched.Count > 0)
                                {
                                    dpid = matched[0].DPCode;
                                    DpNAme = matched[0].DPID;
                                    prodcode = Convert.ToInt16(matched[0].ProdCd);
                                    break;
                                }
                            }
                        }

                        // The lookup's items source is set again to the grouped list once the pick
                        // is done.
                        if (calledfrom == "grid")
                        {
                            (gDpCode.EditSettings as DevExpress.Xpf.Grid.LookUp.LookUpEditSettings).ItemsSource = _AutoAlloccl;
                        }

                        // Three outcomes: delivery checked with the first account-selection entry,
                        // delivery checked with the second, or anything else. Only the first two
                        // can call checkassignclient.
                        if (param.ChkDlvry && cmbaccntselctn.SelectedIndex == 0)
                        {
                            // The only result tested is the literal "Error"; any other code counts
                            // as accepted.
                            checkassignclient(fromto, clcode, out code);

                            // Rejected header client: second-party details are cleared and the
                            // controls disabled, but the search button stays enabled from above.
                            if (code == "Error" && calledfrom == "Client")
                            {
                                CheckingClCd = "";
                                param.CName2 = null;
                                param.DPCode = null;
                                param.DPID = null;
                                param.BrCd = null;
                                param.ProdCd = null;
                                txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = cmbDepo.IsEnabled = false;
                            }
                            else if (code != "Error" && calledfrom == "Client")
                            {
                                // Accepted header client: the second-party code and name are taken
                                // from the first returned row, and CheckingClCd records that code.
                                CheckingClCd = listclients[0].Clientcode;
                                param.SecondCode = listclients[0].Clientcode;
                                param.CName2 = listclients[0].Clientname;
                                cmbDepo.IsEnabled = true;

                                // The source is cleared before the display member changes and then
                                // set again, listing all returned accounts by DPCodeandID.
                                txtDpCd.ItemsSource = null;
                                txtDpCd.DisplayMember = "DPCodeandID";
                                txtDpCd.ItemsSource = listclients;
                                // param.DPCode takes the first row's DPCodeandID, not the
                                // auto-picked dpid, while param.DPID takes the auto-picked DpNAme.
                                // Branch and product come from the first row.
                                param.DPCode = listclients[0].DPCodeandID;
                                param.DPID = DpNAme;
                                param.BrCd = listclients[0].BrCd;
                                param.ProdCd = listclients[0].ProdCd;

                                // Br- client: this branch does not compare the code with
                                // param.ExchType, unlike the third branch below. Direct-client and
                                // preference are locked, and both combos are set to index 1.
                                if (listclients[0].Code.StartsWith("Br-"))
                                {
                                    txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = false;

                                    // BeginInvoke queues the focus on the dispatcher, so it runs
                                    // after this handler returns and after the selection changes
                                    // below.
                                    Dispatcher.BeginInvoke(() =>
                                    {
                                        cmbDepo.Focus();
                                    });

                                    cmbDepo.SelectedIndex = cmbprfrnce.SelectedIndex = 1;
                                }
                                else
                                {
                                    // Non-Br client: both controls open and focus moves to the
                                    // direct-client box; the combo selections are left as they
                                    // were.
                                    txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = true;
                                    Dispatcher.BeginInvoke(() =>
                                    {
                                        txtDirectCl.Focus();
                                    });
                                }
                            }
                            else if (code != "Error" && calledfrom == "grid")
                            {
                                // This reads listgridclients, which is not empty here because
                                // searchclients was drawn from it.
                                CheckingClCd = listgridclients[0].Clientcode;
                                // The row's name, branch and CODE come from the first matched
                                // client, and its DP code and id from the auto-pick. NProdCd takes
                                // the first matched client's ProdCd, not the picked account's
                                // prodcode as in the other grid branches.
                                listallocategrid[gridrowhandle].CCLIENTNAME = searchclients[0].Clientname;
                                listallocategrid[gridrowhandle].CDPCode = dpid;
                                listallocategrid[gridrowhandle].CDPID = DpNAme;
                                listallocategrid[gridrowhandle].CBrCd = searchclients[0].BrCd;
                                listallocategrid[gridrowhandle].NProdCd = searchclients[0].ProdCd;
                                listallocategrid[gridrowhandle].CODE = searchclients[0].Code;

                                // Depository name: a blank DP id falls back to param.Preference,
                                // an id starting with "IN" gives "NSDL", and any other id gives
                                // "CDSL".
                                listallocategrid[gridrowhandle].gvnDepository =
                                    string.IsNullOrWhiteSpace(DpNAme) ? param.Preference :
                                    DpNAme.StartsWith("IN") ? "NSDL" : "CDSL";

                                // cflag was set above: "2" when no account was picked, otherwise
                                // the focused row's current CFLAG.
                                listallocategrid[gridrowhandle].CFLAG = cflag;
                                gridAllocateDetails.Focus();
                                // Focus moves to column index 2 and its editor opens, so editing
                                // continues on that cell.
                                gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[2];
                                gridAllocateDetails.View.ShowEditor();

                                // The Br- test reads listgridclients[0], the first entry of the
                                // whole list, not the matched row. When it is Br-, flag "1" and
                                // the share date replace what was just written, and the flag, DP
                                // and DC cells reopen while quantity keeps its state. Otherwise
                                // all four cells are locked.
                                if (listgridclients[0].Code.StartsWith("Br-"))
                                {
                                    listallocategrid[gridrowhandle].CFLAG = "1";
                                    listallocategrid[gridrowhandle].DEXECDATE = param.Sharedt;

                                    gflag.AllowEditing = gDpCode.AllowEditing = gDCCode.AllowEditing = DefaultBoolean.True;
                                }
                                else
                                {
                                    gflag.AllowEditing = gDpCode.AllowEditing = gQty.AllowEditing = gDCCode.AllowEditing = DefaultBoolean.False;
                                }
                            }
                            else if (code == "Error" && calledfrom == "grid")
                            {
                                // Rejected grid client: the row is wiped and reopened as in
                                // GridClientNotFound, but without a message.
                                CheckingClCd = "";
                                listallocategrid[gridrowhandle].CCLIENTNAME = listallocategrid[gridrowhandle].CDPCode = listallocategrid[gridrowhandle].CDPID =
                                    listallocategrid[gridrowhandle].CBrCd = listallocategrid[gridrowhandle].CODE = null;
                                listallocategrid[gridrowhandle].NProdCd = null;
                                gQty.AllowEditing = gflag.AllowEditing = gDpCode.AllowEditing = gDCCode.AllowEditing = DefaultBoolean.True;
                            }
                        }
                        else if (param.ChkDlvry && cmbaccntselctn.SelectedIndex == 1)
                        {
                            // With the second account-selection entry only grid and
                            // "ClientSelection" calls are handled; a "Client" call changes nothing
                            // more.
                            if (calledfrom == "grid")
                            {
                                // Only the grid call is checked with checkassignclient here; the
                                // "ClientSelection" branch below is not.
                                checkassignclient(fromto, clcode, out code);

                                if (code != "Error" && calledfrom == "grid")
                                {
                                    // The validated code is taken from the matched grid client.
                                    CheckingClCd = searchclients[0].Clientcode;
                                    // Unlike the first branch, NProdCd takes the auto-picked
                                    // prodcode, CFLAG is not set from cflag, and the grid is not
                                    // focused before the editor opens.
                                    listallocategrid[gridrowhandle].CCLIENTNAME = searchclients[0].Clientname;
                                    listallocategrid[gridrowhandle].CDPCode = dpid;
                                    listallocategrid[gridrowhandle].CDPID = DpNAme;
                                    listallocategrid[gridrowhandle].CBrCd = searchclients[0].BrCd;
                                    listallocategrid[gridrowhandle].NProdCd = prodcode;
                                    listallocategrid[gridrowhandle].CODE = searchclients[0].Code;

                                    // No blank fallback here: an empty DpNAme does not start with
                                    // "IN" and so gives "CDSL".
                                    listallocategrid[gridrowhandle].gvnDepository = DpNAme.StartsWith("IN") ? "NSDL" : "CDSL";
                                    gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[2];
                                    gridAllocateDetails.View.ShowEditor();

                                    // Same Br- handling as in the first branch, again tested on
                                    // listgridclients[0].
                                    if (listgridclients[0].Code.StartsWith("Br-"))
                                    {
                                        listallocategrid[gridrowhandle].CFLAG = "1";
                                        listallocategrid[gridrowhandle].DEXECDATE = param.Sharedt;

                                        gflag.AllowEditing = gDpCode.AllowEditing = gDCCode.AllowEditing = DefaultBoolean.True;
                                    }
                                    else
                                    {
                                        gflag.AllowEditing = gDpCode.AllowEditing = gQty.AllowEditing = gDCCode.AllowEditing = DefaultBoolean.False;
                                    }
                                }
                                else if (code == "Error" && calledfrom == "grid")
                                {
                                    // Rejected: the row is wiped and four cells reopened, without
                                    // a message.
                                    CheckingClCd = "";
                                    listallocategrid[gridrowhandle].CCLIENTNAME = listallocategrid[gridrowhandle].CDPCode = listallocategrid[gridrowhandle].CDPID =
                                            listallocategrid[gridrowhandle].CBrCd = listallocategrid[gridrowhandle].CODE = null;
                                    listallocategrid[gridrowhandle].NProdCd = null;
                                    gQty.AllowEditing = gflag.AllowEditing = gDpCode.AllowEditing = gDCCode.AllowEditing = DefaultBoolean.True;
                                }
                            }
                            else if (calledfrom == "ClientSelection")
                            {
                                // Header selection: the depository combo is enabled and
                                // CheckingClCd is taken from the first returned row before the Br-
                                // check.
                                cmbDepo.IsEnabled = true;
                                CheckingClCd = listclients[0].Clientcode;
                                // Br- client: the direct-client, preference and ISIN controls are
                                // locked.
                                if (listclients[0].Code.StartsWith("Br-"))
                                {
                                    txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = false;
                                    txtISINCd.IsEnabled = false;
                                    // A Br- code is accepted only when it equals param.ExchType
                                    // after trimming. Otherwise it is reported as not found,
                                    // CheckingClCd is cleared and the primary details are reset.
                                    if (listclients[0].Clientcode.Trim() != param.ExchType.Trim())
                                    {
                                        CheckingClCd = "";
                                        MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", txtScripCd);
                                        cmbDepo.IsEnabled = false;
                                        param.CName = param.ISINCode = param.DPID = param.BrCd = null;
                                        param.ProdCd = null; return;
                                    }
                                    else
                                    {
                                        // Accepted Br- code: both combos move to index 1.
                                        cmbDepo.SelectedIndex = cmbprfrnce.SelectedIndex = 1;
                                    }
                                }
                                else
                                {
                                // Other codes reopen the three controls and focus the ISIN box
                                // directly, without going through the dispatcher.
                                txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = true;
                                txtISINCd.IsEnabled = true;

                                txtISINCd.Focus();
                                }
                                // The primary code and name come from the first returned row.
                                param.Code = listclients[0].Clientcode;
                                param.CName = listclients[0].Clientname;

                                // The ISIN box lists all returned accounts by CDPCode for both
                                // display and value; ISINCode and DPCode both take the auto-picked
                                // dpid.
                                txtISINCd.ItemsSource = null;
                                txtISINCd.DisplayMember = "CDPCode";
                                txtISINCd.ValueMember = "CDPCode";
                                txtISINCd.ItemsSource = listclients;
                                param.ISINCode = dpid;
                                param.DPCode = dpid;
                                param.DPID = DpNAme;
                                // searchclients is listclients here, so the branch code is the
                                // first row's.
                                param.BrCd = searchclients[0].BrCd;
                                param.ProdCd = prodcode;
                            }
                        }
                        else
                        {
                            // Reached when delivery is unchecked or another account-selection
                            // entry is chosen; checkassignclient is not called.
                            if (calledfrom == "Client")
                            {
                                cmbDepo.IsEnabled = true;
                                CheckingClCd = listclients[0].Clientcode;
                                // A Br- client must match param.ExchType after trimming. A
                                // mismatch ties the message to txtReceivedfrm and clears the
                                // second-party details.
                                if (listclients[0].Code.StartsWith("Br-"))
                                {
                                    txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = false;
                                    if (listclients[0].Clientcode.Trim() != param.ExchType.Trim())
                                    {
                                        CheckingClCd = "";
                                        MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", txtReceivedfrm);
                                        param.SecondCode = param.DPCode = param.DPID = param.CName2 = param.BrCd = null;
                                        param.ProdCd = null;
                                        cmbDepo.IsEnabled = false;
                                        return;
                                    }
                                    else
                                    {
                                        // Accepted Br- code: focus to the depository combo is
                                        // deferred, and both combos move to index 1.
                                        Dispatcher.BeginInvoke(() =>
                                        {
                                            cmbDepo.Focus();
                                        });

                                        cmbDepo.SelectedIndex = cmbprfrnce.SelectedIndex = 1;
                                    }
                                }
                                else
                                {
                                    // Other codes: the controls reopen, focus goes to the
                                    // direct-client box once the handler returns, and both combos
                                    // reset to index 0.
                                    txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = true;
                                    Dispatcher.BeginInvoke(() =>
                                    {
                                        txtDirectCl.Focus();
                                    });
                                    cmbDepo.SelectedIndex = cmbprfrnce.SelectedIndex = 0;
                                }

                                param.SecondCode = listclients[0].Clientcode;
                                param.CName2 = listclients[0].Clientname;
                                #region
                                // Here the DP box lists accounts by CDPCode rather than
                                // DPCodeandID, and param.DPCode takes the auto-picked dpid.
                                txtDpCd.ItemsSource = null;
                                txtDpCd.DisplayMember = "CDPCode";
                                txtDpCd.ItemsSource = listclients;
                                #endregion

                                param.DPCode = dpid;
                                param.DPID = DpNAme;
                                param.BrCd = searchclients[0].BrCd;
                                param.ProdCd = prodcode;
                            }
                            else if (calledfrom == "grid")
                            {
                                // Grid row without validation: when the first list entry is Br-,
                                // its code must equal param.ExchType after trimming.
                                if (listgridclients[0].Code.StartsWith("Br-"))
                                {
                                    if (listgridclients[0].Clientcode.Trim() != param.ExchType.Trim())
                                    {
                                        // A mismatch wipes the row and reopens six cells,
                                        // description and execution date included, before showing
                                        // the message.
                                        listallocategrid[gridrowhandle].CCLIENTNAME = listallocategrid[gridrowhandle].CDPCode = listallocategrid[gridrowhandle].CDPID =
                                            listallocategrid[gridrowhandle].CBrCd = listallocategrid[gridrowhandle].CODE = null;
                                        listallocategrid[gridrowhandle].NProdCd = null;
                                        gQty.AllowEditing = gflag.AllowEditing = gDpCode.AllowEditing = gDCCode.AllowEditing = gDesc.AllowEditing = gExdate.AllowEditing = DefaultBoolean.True;
                                        MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", gridAllocateDetails, (ColumnBase)gridAllocateDetails.Columns["CCLIENTCODE"]);
                                        return;
                                    }
                                }

                                // The depository name follows the same blank, "IN" and other rule
                                // as in the first branch. The row then takes the matched client's
                                // details and the picked account.
                                listallocategrid[gridrowhandle].gvnDepository = string.IsNullOrWhiteSpace(DpNAme) ? param.Preference : DpNAme.StartsWith("IN") ? "NSDL" : "CDSL";
                                listallocategrid[gridrowhandle].CCLIENTNAME = searchclients[0].Clientname;
                                listallocategrid[gridrowhandle].CDPCode = dpid;
                                listallocategrid[gridrowhandle].CDPID = DpNAme;
                                listallocategrid[gridrowhandle].CBrCd = searchclients[0].BrCd;
                                listallocategrid[gridrowhandle].NProdCd = prodcode;
                                listallocategrid[gridrowhandle].CODE = searchclients[0].Code;
                                gridAllocateDetails.Focus();
                                gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[2];
                                gridAllocateDetails.View.ShowEditor();

                                // Br- rows get flag "1" and the share date; other rows have the
                                // flag, DP, quantity and DC cells locked. CFLAG is not written
                                // otherwise in this branch.
                                if (listgridclients[0].Code.StartsWith("Br-"))
                                {
                                    listallocategrid[gridrowhandle].CFLAG = "1";
                                    listallocategrid[gridrowhandle].DEXECDATE = param.Sharedt;

                                    gflag.AllowEditing = gDpCode.AllowEditing = gDCCode.AllowEditing = DefaultBoolean.True;
                                }
                                else
                                {
                                    gflag.AllowEditing = gDpCode.AllowEditing = gQty.AllowEditing = gDCCode.AllowEditing = DefaultBoolean.False;
                                }
                            }
                            else if (calledfrom == "ClientSelection")
                            {
                                // Same as the selection handling in the second branch, except that
                                // param.DPCode is not set here; only param.ISINCode takes dpid.
                                cmbDepo.IsEnabled = true;
                                CheckingClCd = listclients[0].Clientcode;
                                if (listclients[0].Code.StartsWith("Br-"))
                                {
                                    txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = false;
                                    txtISINCd.IsEnabled = false;
                                    if (listclients[0].Clientcode.Trim() != param.ExchType.Trim())
                                    {
                                        CheckingClCd = "";
                                        MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", txtScripCd);
                                        cmbDepo.IsEnabled = false;
                                        param.CName = param.ISINCode = param.DPID = param.BrCd = null;
                                        param.ProdCd = null; return;
                                    }
                                    else
                                    {
                                        cmbDepo.SelectedIndex = cmbprfrnce.SelectedIndex = 1;
                                    }
                                }
                                else
                                {
                                txtDirectCl.IsEnabled = cmbprfrnce.IsEnabled = true;
                                 txtISINCd.IsEnabled = true;
                                 txtISINCd.Focus();
                                }
                                param.Code = listclients[0].Clientcode;
                                txtISINCd.ItemsSource = null;
                                txtISINCd.DisplayMember = "CDPCode";
                                txtISINCd.ValueMember = "CDPCode";
                                txtISINCd.ItemsSource = listclients;
                                param.CName = listclients[0].Clientname;
                                param.ISINCode = dpid;
                                param.DPID = DpNAme;
                                param.BrCd = searchclients[0].BrCd;
                                param.ProdCd = prodcode;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception is logged with its message, stack trace and this method's name,
                // and nothing else is done, so fields written before the throw keep their values.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
