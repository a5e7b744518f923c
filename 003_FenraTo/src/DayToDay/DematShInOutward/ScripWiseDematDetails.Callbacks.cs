/*
 * Handles the asynchronous reply to a client-code search for one row of the allocation grid, then
 * fills that row with the client's name, branch and product, and picks a depository account for
 * it. The callback object carries the owning screen and the selected exchange, and it reads
 * UserState as a 1-based row number. DeCompressor checks the service error and unpacks the result.
 * The matching rows are then filtered and ranked by an ordered list of predicates. Branch codes
 * (prefix "Br-") skip the ranking and only set the flag and execution date. A second small class
 * passes a dialog's close result, with its list box, back to the owning screen.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using FenraTo.LDErrorWriter;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.NavBar;
using System.ServiceModel;
using System.Windows.Controls.Primitives;
using System.Windows;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Utils;
using FenraTo.MasterProxy;
using System.Reflection;

namespace FenraTo.DayToDay.DematShInOutward
{
    /// <summary>
    /// Interaction logic for ScripWiseDematDetails.xaml
    /// </summary>
    public partial class ScripWiseDematDetails : BaseControl, IBaseControl
    {
        private sealed partial class rj
        {
            /// <summary>
            /// Owning screen whose grids, column settings and lists this callback reads and writes.
            /// </summary>
            public ScripWiseDematDetails ahuq;
            /// <summary>
            /// Row number taken from UserState, and row i - 1 of listallocategrid is the one
            /// updated, so a UserState of 3 writes the third row.
            /// </summary>
            public int i;
            /// <summary>
            /// tcSelectedExchange is only read here, while the other three are written by the rule
            /// match and start empty, so with no match CDPCode and CDPID are stored as empty
            /// strings.
            /// </summary>
            public string tcSelectedExchange = string.Empty, lcdpcode = string.Empty, lcDpid = string.Empty, lcFlag = string.Empty;
            public short lnProduct;

            public void OnClientSearchCompleted(object src, getClientSearchbyClientCodeCompletedEventArgs eE)
            {
                List<Model.CLDetMasterSC> a;
                try
                {
                    if (eE.Error == null)
                    {
                        i = Convert.ToInt32(eE.UserState);
                        // When the reply belongs to the last grid row, loading ends and the client
                        // code cell goes back into edit mode so entry can continue.
                        if (i == ahuq.listallocategrid.Count)
                        {
                            ahuq.IsLoading = false;
                            ahuq.gClCode.AllowEditing = DefaultBoolean.True;
                            ahuq.gridAllocateDetails.Focus();
                            ahuq.gridAllocateDetails.CurrentColumn = ahuq.gClCode;
                            ahuq.gridAllocateDetails.View.ShowEditor();
                        }
                    }

                    // Continues only when ErrorHandle accepts the error state and the result
                    // unpacks into a container list, whose first ListItem holds the client rows.
                    if (DeCompressor.ErrorHandle(eE.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(eE.Result, out ahuq.mContainer, true, "", ""))
                    {
                        ahuq.listgridclients = DeCompressor.Execute<List<Model.CLDetMasterSC>>(ahuq.mContainer[0].ListItem, "");
                        if (ahuq.listgridclients != null && ahuq.listgridclients.Count > 0)
                        {
                            // Every returned row is added to _AutoAlloccl, and for the last grid
                            // row that growing list becomes the depository code lookup's source.
                            ahuq._AutoAlloccl.AddRange(ahuq.listgridclients);
                            if (i == ahuq.listallocategrid.Count)
                                ((LookUpEditSettings)ahuq.gDpCode.EditSettings).ItemsSource = ahuq._AutoAlloccl;

                            // Keeps only rows of the same client as the first returned row and
                            // drops rows whose status-quo, restrict or default value is null, so
                            // the cRestrict checks below never see null.
                            ahuq.listgridclients = ahuq.listgridclients.Where(p => p.Clientcode.Trim().Equals(ahuq.listgridclients[0].Clientcode.Trim()) &&
                                                                                   p.cPayoutstatusquo != null &&
                                                                                   p.cRestrict != null &&
                                                                                   p.cDefault != null).ToList();

                            if (!ahuq.listgridclients[0].Code.StartsWith("Br-"))
                            {
                                // Depository account rules, tried in order until one matches
                                List<Func<Model.CLDetMasterSC, bool>> lcRules = new List<Func<Model.CLDetMasterSC, bool>>();
                                // Firm-beneficiary accounts are tried first unless the payout
                                // status-quo is "AR" or "AF", and within each pair the selected
                                // exchange comes before others. For example, with "AR", a
                                // non-restricted POA account on another exchange wins over a
                                // non-POA one on the selected exchange.
                                if (!(ahuq.listgridclients[0].cPayoutstatusquo == "AR" || ahuq.listgridclients[0].cPayoutstatusquo == "AF"))
                                {
                                    lcRules.Add(p => p.cFirmBen.Equals("Y") && p.cExchange.Equals(tcSelectedExchange));
                                    lcRules.Add(p => p.cFirmBen.Equals("Y") && !p.cExchange.Equals(tcSelectedExchange));
                                }
                                lcRules.Add(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && p.cExchange.Equals(tcSelectedExchange));
                                lcRules.Add(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && !p.cExchange.Equals(tcSelectedExchange));
                                lcRules.Add(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cExchange.Equals(tcSelectedExchange));
                                lcRules.Add(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && !p.cExchange.Equals(tcSelectedExchange));

                                foreach (Func<Model.CLDetMasterSC, bool> lcRule in lcRules)
                                {
                                    // The first rule with any match decides, and its first
                                    // matching row supplies the code, id and product.
                                    a = ahuq.listgridclients.Where(lcRule).ToList();
                                    if (a.Count > 0)
                                    {
                                        lcdpcode = a[0].DPCode;
                                        lcDpid = a[0].DPID;
                                        lnProduct = Convert.ToInt16(a[0].ProdCd);
                                        break;
                                    }
                                }

                                // With no depository code the flag is "N", otherwise the focused
                                // row's current CFLAG cell is read.
                                lcFlag = string.IsNullOrEmpty(lcdpcode.Trim())
                                    ? "N"
                                    : ahuq.gridAllocateDetails.GetCellValue(ahuq.gridAllocateDetails.View.FocusedRowHandle, "CFLAG").ToString();

                                ahuq.listallocategrid[i - 1].CCLIENTNAME = ahuq.listgridclients[0].Clientname;
                                ahuq.listallocategrid[i - 1].CDPCode = lcdpcode.Trim();
                                ahuq.listallocategrid[i - 1].CDPID = lcDpid;
                                ahuq.listallocategrid[i - 1].CBrCd = ahuq.listgridclients[0].BrCd;
                                ahuq.listallocategrid[i - 1].NProdCd = lnProduct;
                                ahuq.listallocategrid[i - 1].CODE = ahuq.listgridclients[0].Code;
                                // The depository name comes from the id prefix: an id starting
                                // with "IN" gives NSDL, and anything else, including an empty id,
                                // gives CDSL.
                                ahuq.listallocategrid[i - 1].gvnDepository = lcDpid.StartsWith("IN") ? "NSDL" : "CDSL";

                                // Only when both code and id were found is the row flagged "1",
                                // stamped with the share date as execution date, and that column
                                // unlocked.
                                if (!string.IsNullOrWhiteSpace(lcdpcode) && !string.IsNullOrWhiteSpace(lcDpid))
                                {
                                    ahuq.listallocategrid[i - 1].CFLAG = "1";
                                    ahuq.listallocategrid[i - 1].DEXECDATE = ahuq.param.Sharedt;
                                    ahuq.gExdate.AllowEditing = DefaultBoolean.True;
                                }
                            }

                            // Branch codes lock the depository columns and the flag but still mark
                            // and date the row, and the return skips the unlocking below.
                            if (ahuq.listgridclients[0].Code.StartsWith("Br-"))
                            {
                                ahuq.gDCCode.AllowEditing = ahuq.gDpCode.AllowEditing = ahuq.gflag.AllowEditing = DefaultBoolean.False;
                                ahuq.gExdate.AllowEditing = DefaultBoolean.True;
                                ahuq.listallocategrid[i - 1].CFLAG = "1";
                                ahuq.listallocategrid[i - 1].DEXECDATE = ahuq.param.Sharedt;
                                return;
                            }

                            // For non-branch clients the depository code, quantity and flag
                            // columns are unlocked whether or not a rule matched.
                            ahuq.gDCCode.AllowEditing = ahuq.gDpCode.AllowEditing = ahuq.gQty.AllowEditing = ahuq.gflag.AllowEditing = DefaultBoolean.True;
                            return;
                        }
                    }
                }
                catch (Exception ex)
                {
                    // Exceptions are logged with this method's name instead of rethrown, so the
                    // grid keeps whatever the callback had already written.
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
        }

        /// <summary>
        /// Holds the list box and its owner so the dialog's close handler can pass both to the
        /// owner's AnonymousMethod1.
        /// </summary>
        private sealed class DialogListCallback
        {
            public ListBoxEdit lcList;
            public ScripWiseDematDetails Owner;

            public void OnDialogClosed(bool? dialogResult)
            {
                Owner.AnonymousMethod1(dialogResult, lcList);
            }
        }
    }
}
