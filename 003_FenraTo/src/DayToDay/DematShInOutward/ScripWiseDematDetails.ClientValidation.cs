/*
 * Validates client, direct-client, DP, ISIN and quantity entries for scrip-wise demat share
 * movements, both on the header editors bound to param and in the listallocategrid allocation
 * grid. Client codes are checked in two stages: ClientvalidFun starts an asynchronous
 * master-service lookup, and its completion handler calls checkassignclient to match the code
 * against the loaded delivery positions and to check the sign of DelQty. directClValid chains two
 * asynchronous lookups for a direct client. viewAllocateDetails_FocusedColumnChanged drives the
 * grid: when focus leaves a column it validates that cell and unlocks or locks the next columns,
 * so a row is filled left to right. The index of cmbaccntselctn decides which position list and
 * which checks apply.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using Model;
using AppControls;
using FenraTo.MasterProxy;
using System.ServiceModel;
using System.Diagnostics;
using System.Reflection;
using DevExpress.Xpf.Editors;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;

namespace FenraTo.DayToDay.DematShInOutward
{
    /// <summary>
    /// Interaction logic for ScripWiseDematDetails.xaml
    /// </summary>
    public partial class ScripWiseDematDetails : BaseControl, IBaseControl
    {
        #region Validation


        /// <summary>
        /// Matches a client code against the delivery positions and reports failure by setting
        /// chkvalidationErrors to "Error"; an empty value means success. passngfrom picks the
        /// result list: "txtlclientfrom" fills clcomplistDelSharesDtls, and any other value fills
        /// gridcomplistDelSharesDtls. Callers later read element 0 of that list. Only
        /// "txtlclientfrom" and "gridfrom" get a message or a DelQty sign check.
        /// </summary>
        void checkassignclient(string passngfrom, string code, out string chkvalidationErrors)
        {
            // Reset first so callers can test the out value with IsNullOrWhiteSpace; every failing
            // branch below sets it to "Error".
            chkvalidationErrors = string.Empty;
            bool rec;
            // Index 0 of cmbaccntselctn uses _listDelSharesDtls and every other index uses
            // _hiddenlistDelSharesDtls; apart from the source list the two branches are the same.
            if (cmbaccntselctn.SelectedIndex == 0)
            {
                // An unmatched code replaces the chosen list with an empty one, so rows of a
                // previously checked client are not reused.
                if (passngfrom == "txtlclientfrom")
                    clcomplistDelSharesDtls = _listDelSharesDtls.Where(p => p.ClCode == code).ToList();
                else
                    gridcomplistDelSharesDtls = _listDelSharesDtls.Where(p => p.ClCode == code).ToList();
                // rec is true when at least one position has exactly this ClCode; the string
                // comparison is case- and space-sensitive.
                rec = _listDelSharesDtls.Any(p => p.ClCode == code);
            }
            else
            {
                if (passngfrom == "txtlclientfrom")
                    clcomplistDelSharesDtls = _hiddenlistDelSharesDtls.Where(p => p.ClCode == code).ToList();
                else
                    gridcomplistDelSharesDtls = _hiddenlistDelSharesDtls.Where(p => p.ClCode == code).ToList();
                rec = _hiddenlistDelSharesDtls.Any(p => p.ClCode == code);
            }
            if (!rec)
            {
                // Clearing CheckingClCd makes the next ClientvalidFun call query the service again
                // for this code instead of skipping it as already accepted.
                CheckingClCd = string.Empty;
                if (passngfrom == "txtlclientfrom")
                    MessageHelper.Show("Delivery position does not Exist for the client selected", "Delivery position problem", txtReceivedfrm);
                else if (passngfrom == "gridfrom")
                {
                    MessageHelper.Show("Delivery position does not Exist for the client selected", "Delivery position problem", gridAllocateDetails, this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                }
                chkvalidationErrors = "Error";
            }
            else
            {
                // Only the first matching position is inspected; further rows for the same client
                // do not affect the outcome.
                if (passngfrom == "txtlclientfrom")
                {
                    // Header (receive-from) path: the client must owe delivery, so DelQty must be
                    // zero or negative. Example: DelQty 50 fails with the message below, while
                    // DelQty -50 or 0 passes; a null DelQty also fails.
                    if (clcomplistDelSharesDtls[0].DelQty == null || clcomplistDelSharesDtls[0].DelQty > 0)
                    {
                        CheckingClCd = string.Empty;
                        MessageHelper.Show("Delivery is to be given to the client", "Wrong Markup problem", txtReceivedfrm);
                        chkvalidationErrors = "Error";
                        return;
                    }
                }
                if (passngfrom == "gridfrom")
                {
                    // Grid (deliver-to) path uses the mirror rule: DelQty must be zero or
                    // positive. Example: DelQty -20 or null fails, while 0 or 20 passes.
                    if (gridcomplistDelSharesDtls[0].DelQty == null || gridcomplistDelSharesDtls[0].DelQty < 0)
                    {
                        CheckingClCd = string.Empty;
                        MessageHelper.Show("Delivery is to be received from the client", "Wrong Markup problem", gridAllocateDetails, this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                        chkvalidationErrors = "Error";
                    }
                }

            }
        }
        /// <summary>
        /// Validates a client code entered on the header (calledfrom "Client") or in the grid
        /// (calledfrom "grid"), and fills the client's name, branch, product and delivery figures.
        /// This method only starts the lookup and returns; the results are applied later in the
        /// completion handler. CheckingClCd holds the last code that was looked up and accepted,
        /// and a call with that same code does nothing.
        /// </summary>
        void ClientvalidFun(string calledfrom, string clcode)
        {
            // The focused row is captured now because the handler runs later; its results are
            // written to this row even if the user has moved focus in the meantime.
            int gridrowhandle = gridAllocateDetails.View.FocusedRowHandle;
            try
            {
                // A blank or whitespace code fails without a service call, and the reaction
                // depends on the caller. "Client" clears the header client fields in param. "grid"
                // locks the direct-client, DP, quantity and flag columns so the row cannot be
                // completed. Any other caller only sees a message.
                if (string.IsNullOrWhiteSpace(clcode))
                {
                    CheckingClCd = string.Empty;
                    if (calledfrom == "Client")
                    {
                        MessageHelper.Show("Enter Client Code", "No Client Code");
                        param.CName2 = param.DPCode = param.DPID = param.BrCd = null;
                        param.ProdCd = null;
                    }
                    else if (calledfrom == "grid")
                    {
                        MessageHelper.Show("Client Code can not be left Empty", "No Client Code", gridAllocateDetails, this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                        gDCCode.AllowEditing = gDpCode.AllowEditing = gQty.AllowEditing = gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                        MessageHelper.Show("Client Code can not be left Empty", "No Client Code", txtScripCd);
                    return;
                }
                // Skips the lookup when the code equals the last accepted code. The grid focus
                // handler clears CheckingClCd beforehand, so grid cells are always looked up
                // again.
                if (CheckingClCd != clcode)
                {
                    // A new proxy is created for every lookup, so the handler below is the only
                    // one attached to this instance.
                    _ClientProxy = ServiceFactory.CreateMasterClient();

                    _ClientProxy.getClientSearchbyClientCodeCompleted += (s, results) =>
                           {
                               try
                               {
                                   // Cleared before the result is inspected, so a failed or empty
                                   // lookup leaves no code marked as accepted; it is set again
                                   // only on the success path below.
                                   CheckingClCd = string.Empty;

                                   if (results.Error == null)
                                   {
                                       List<CLDetMasterSC> lcRows = ClientRows(results.Result);

                                       if (lcRows.Count > 0)
                                       {
                                           string chkvalidationErrors;
                                           // Client details are applied only when cmbaccntselctn
                                           // is at index 0; at any other index a found client
                                           // changes nothing here and CheckingClCd stays empty.
                                           if (cmbaccntselctn.SelectedIndex == 0)
                                           {
                                               // The code is marked as accepted before the delivery
                                               // check; checkassignclient clears it again if the
                                               // position check fails.
                                               CheckingClCd = clcode;
                                               if (calledfrom == "grid")
                                               {
                                                   listallocategrid[gridrowhandle].CCLIENTNAME = lcRows[0].Clientname;
                                                   // The check uses the code stored in the row, not the
                                                   // clcode argument; the two are the same when the
                                                   // call comes from the focus handler.
                                                   checkassignclient("gridfrom", listallocategrid[gridrowhandle].CCLIENTCODE.ToString(), out chkvalidationErrors);
                                                   if (string.IsNullOrWhiteSpace(chkvalidationErrors))
                                                   {
                                                       if (gridcomplistDelSharesDtls.Count > 0)
                                                       {
                                                           // DelQty is copied as text because the grid row
                                                           // stores it as a string, while DelAmt is copied as
                                                           // is.
                                                           listallocategrid[gridrowhandle].DelQty = gridcomplistDelSharesDtls[0].DelQty.ToString();
                                                           listallocategrid[gridrowhandle].DelAmt = gridcomplistDelSharesDtls[0].DelAmt;
                                                       }
                                                       else { listallocategrid[gridrowhandle].DelQty = listallocategrid[gridrowhandle].DelAmt = null; }
                                                   }
                                                   else { listallocategrid[gridrowhandle].DelQty = listallocategrid[gridrowhandle].DelAmt = null; }

                                                   // The lookup result is kept in listgridclients
                                                   // because validateDp and the DP-code column handling
                                                   // later read the client's DP accounts and
                                                   // listgridclients[0].
                                                   listgridclients = new List<CLDetMasterSC>(lcRows);
                                                   listallocategrid[gridrowhandle].CBrCd = listgridclients[0].BrCd;
                                                   listallocategrid[gridrowhandle].NProdCd = listgridclients[0].ProdCd;
                                                   // DP code and quantity are unlocked only when the
                                                   // row has no direct-client code; with a direct
                                                   // client, directClValid unlocks the DP column
                                                   // instead.
                                                   if (string.IsNullOrWhiteSpace(listallocategrid[gridrowhandle].CDCCODE))
                                                   {
                                                       gQty.AllowEditing = gDpCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                                       gDpCode.AllowFocus = true;
                                                   }
                                               }
                                               else
                                               {
                                                   // The header path validates the text of
                                                   // txtReceivedfrm rather than clcode. It fills param
                                                   // only when the delivery check passes; otherwise the
                                                   // client fields are cleared so no half-filled client
                                                   // remains.
                                                   checkassignclient("txtlclientfrom", txtReceivedfrm.Text.ToString(), out chkvalidationErrors);
                                                   if (string.IsNullOrWhiteSpace(chkvalidationErrors))
                                                   {
                                                       if (clcomplistDelSharesDtls.Count > 0)
                                                       {
                                                           param.CName2 = lcRows[0].Clientname;
                                                           param.DPCode = lcRows[0].DPCode;
                                                           param.DPID = lcRows[0].DPID;
                                                           param.BrCd = lcRows[0].BrCd;

                                                           param.ProdCd = lcRows[0].ProdCd;
                                                       }
                                                       else { param.CName2 = param.DPCode = param.DPID = param.BrCd = null; param.ProdCd = null; }
                                                   }
                                                   else { param.CName2 = param.DPCode = param.DPID = param.BrCd = null; param.ProdCd = null; }
                                               }
                                           }
                                       }
                                       else
                                       {
                                           // Unknown code: header callers lose their client
                                           // fields, and grid callers get a single-space name that
                                           // blanks the name cell.
                                           CheckingClCd = string.Empty;
                                           if (calledfrom == "Client")
                                           {
                                               param.CName2 = param.DPCode = param.DPID = param.BrCd = null;
                                               param.ProdCd = null;
                                               MessageHelper.Show("No client with the code", "No Client", txtScripCd);
                                           }
                                           else
                                           {
                                               listallocategrid[gridrowhandle].CCLIENTNAME = " ";
                                               MessageHelper.Show("No client with the code", "No Client", gridAllocateDetails, this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                                           }
                                       }
                                   }
                                   else { throw results.Error; }
                               }
                               catch (Exception ex1) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex1.Message, ex1.StackTrace, MethodBase.GetCurrentMethod().Name); }
                               finally { IsLoading = false; }
                           };

                    // IsLoading is set here and reset in the handler's finally block, whether the
                    // result succeeded, came back empty or failed.
                    IsLoading = true;
                    _ClientProxy.getClientSearchbyClientCodeAsync(clcode, "", null);
                }
            }
            catch (Exception ex)
            { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);}
        }

        /// <summary>
        /// Validates a direct-client code (directcode) for a main client (maincode) with two
        /// chained asynchronous calls. getDirectClCodedet confirms the pair; at index 0 a second
        /// client lookup, keyed by the returned DPCode, then fills the row's direct-client fields.
        /// Nothing is called unless both codes are non-blank and directcode differs from
        /// checkingdirectcl.
        /// </summary>
        void directClValid(string calledfrom, string maincode, string directcode)
        {
            // The DP code column stays locked until the second lookup succeeds; it is locked here
            // even when no call is made below.
            gDpCode.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            // Captured for the same reason as in ClientvalidFun: the nested handlers write to the
            // row that was focused when this method was called.
            int gridrowhandle = gridAllocateDetails.View.FocusedRowHandle;

            mClient = ServiceFactory.CreateMasterClient();
            if (!string.IsNullOrWhiteSpace(maincode) && !string.IsNullOrWhiteSpace(directcode))
            {
                if (checkingdirectcl != directcode)
                {
                    mClient.getDirectClCodedetCompleted += (s, results) =>
                        {
                            // Cleared as soon as the first reply arrives; the index-0 branch sets
                            // it again for the second lookup.
                            IsLoading = false;
                            if (results.Error == null)
                            {
                                List<CLDetMasterSC> lcRows = ClientRows(results.Result);
                                // checkingdirectcl is cleared on every completed call, so the next
                                // call for any code goes to the service again.
                                checkingdirectcl = string.Empty;

                                if (lcRows.Count > 0)
                                {
                                    if (cmbaccntselctn.SelectedIndex == 0)
                                    {
                                        // The handler is added to a newly created _ClientProxy, so
                                        // handlers added by earlier calls on other proxies do not
                                        // fire.
                                        _ClientProxy = ServiceFactory.CreateMasterClient();
                                        _ClientProxy.getClientSearchbyClientCodeCompleted += (s1, results1) =>
                                        {
                                            try
                                            {
                                                CheckingClCd = string.Empty;
                                                if (results1.Error == null)
                                                {
                                                    List<CLDetMasterSC> lcRows1 = ClientRows(results1.Result);
                                                    if (lcRows1.Count > 0)
                                                    {
                                                        // The row is the one focused when the lookup
                                                        // started, as in ClientvalidFun.
                                                        listallocategrid[gridrowhandle].CDCCODE = lcRows1[0].DPCode;
                                                        // The direct client's code, name, branch and product
                                                        // replace the row values, overwriting the branch and
                                                        // product that ClientvalidFun set for the main
                                                        // client.
                                                        listallocategrid[gridrowhandle].CDCNAME = lcRows1[0].Clientname;
                                                        listallocategrid[gridrowhandle].CBrCd = lcRows1[0].BrCd;
                                                        listallocategrid[gridrowhandle].NProdCd = lcRows1[0].ProdCd;
                                                        // Unlocks DP code entry, which ClientvalidFun
                                                        // skipped because CDCCODE was filled.
                                                        gDpCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                                        gDpCode.AllowFocus = true;
                                                    }
                                                    else
                                                    {
                                                        CheckingClCd = string.Empty;
                                                        if (calledfrom == "Client")
                                                        {
                                                            MessageHelper.Show("No client with the code", "No Client", txtScripCd);
                                                        }
                                                        else
                                                        {
                                                            // No client matches the returned DPCode: the grid
                                                            // name cell is blanked but CDCCODE keeps its value.
                                                            listallocategrid[gridrowhandle].CCLIENTNAME = " ";
                                                            MessageHelper.Show("No client with the code", "No Client", gridAllocateDetails, this.gridAllocateDetails.Columns["CDCCODE"]);
                                                        }
                                                    }
                                                }
                                                else { throw results1.Error; }
                                            }
                                            catch(Exception ex1) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex1.Message, ex1.StackTrace, MethodBase.GetCurrentMethod().Name); }
                                            finally {IsLoading = false; }
                                        };
                                        IsLoading = true;
                                        // The second lookup treats the DPCode field of the
                                        // direct-client record as a client code.
                                        _ClientProxy.getClientSearchbyClientCodeAsync(lcRows[0].DPCode.ToString(), "", null);
                                    }
                                    else if (cmbaccntselctn.SelectedIndex == 1)
                                    {
                                        // At index 1 only the header name is set; no second lookup
                                        // is made and the grid row is left unchanged.
                                        param.CName2 = lcRows[0].Clientname;
                                    }
                                }
                                else
                                {
                                    // Rejected pair: after the message the main client is
                                    // validated again, using the row focused now rather than the
                                    // captured one.
                                    MessageHelper.Show("No client with the code", "No Client", gridAllocateDetails, this.gridAllocateDetails.Columns["CDCCODE"]);
                                    ClientvalidFun("grid", listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CCLIENTCODE.ToString());
                                }
                            }
                            else { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(results.Error.Message, results.Error.StackTrace, MethodBase.GetCurrentMethod().Name); }
                        };

                    IsLoading = true;
                    mClient.getDirectClCodedetAsync(maincode, directcode, null);
                }
            }
        }

        /// <summary>
        /// Validates the txtISINCd editor, whose meaning depends on cmbaccntselctn. At index 0,
        /// param.ISINCode is an ISIN and is checked against listisin. At index 1 it is matched
        /// against client DPID values in listclients, and a match fills param's DP id, branch and
        /// product. The checks run only while the form is not closing and only for changes to the
        /// value itself.
        /// </summary>
        void txtISINCd_Validate(object sender, ValidationEventArgs e)
        {
            // The caret is reset on every validation, including while the form is closing.
            this.txtISINCd.CaretIndex = 0;
            if (!isClosing)
                if (e.UpdateSource == UpdateEditorSource.ValueChanged)
                {
                    if (cmbaccntselctn.SelectedIndex == 0)
                    {
                        List<NotionalProfitLossDerEntity> listIsinComboDtls = new List<NotionalProfitLossDerEntity>();
                        List<ISINDetailScripwise> listisinvalidation = new List<ISINDetailScripwise>();
                        // An empty ISINCode falls back to the ISIN of the selected scrip, so the
                        // field can be left blank once a scrip is chosen.
                        if (!string.IsNullOrWhiteSpace(param.ScripISINCode) && string.IsNullOrWhiteSpace(param.ISINCode))
                            param.ISINCode = param.ScripISINCode;
                        if (string.IsNullOrWhiteSpace(param.ISINCode))
                        {
                            // The message does not stop the method; the check below is then
                            // skipped because ISINCode is still blank.
                            MessageHelper.Show("Enter ISIN Code", "ISIN Code Problem", this.txtISINCd);
                        }
                        if (listisin.Count > 0 && !string.IsNullOrWhiteSpace(param.ISINCode))
                        {
                            // Both sides are trimmed, so trailing spaces do not cause a mismatch,
                            // but matching is still case-sensitive. Nothing is checked when
                            // listisin is empty.
                            listisinvalidation = listisin.Where(p => p.cISINCode.Trim() == param.ISINCode.Trim()).ToList();
                            bool matched = listisin.Any(p => p.cISINCode.Trim() == param.ISINCode.Trim());
                            if (!matched)
                            {
                                MessageHelper.Show("ISIN Code does not exist in the ISIN Master", "ISIN Code Problem", this.txtISINCd);
                            }
                        }
                    }
                    else if (cmbaccntselctn.SelectedIndex == 1)
                    {
                        List<CLDetMasterSC> filteredClients = new List<CLDetMasterSC>();
                        CLDetMasterSC selcteditem = this.txtISINCd.SelectedItem as CLDetMasterSC;
                        if (string.IsNullOrWhiteSpace(param.ISINCode))
                        {
                            // The message for a blank value is attached to txtDpCd, not to this
                            // editor.
                            MessageHelper.Show("No Dp Code", "Dp Code Problem", this.txtDpCd);
                        }
                        // The DP check runs only when an item is selected from the editor's list;
                        // typed text without a selection is not checked.
                        if (selcteditem != null)
                        {
                            if (listclients.Count > 0 && !string.IsNullOrWhiteSpace(param.ISINCode))
                            {
                                // Only accounts with iTranStatus and iActiveStatus both equal to 1
                                // count, so an inactive account with the right DPID is treated as
                                // not belonging to the client.
                                filteredClients = listclients.Where(p => p.DPID.Trim() == param.ISINCode.Trim() && p.iTranStatus == 1 && p.iActiveStatus == 1).ToList();
                                bool matched = listclients.Any(p => p.DPID.Trim() == param.ISINCode.Trim() && p.iTranStatus == 1 && p.iActiveStatus == 1);
                                if (!matched)
                                {
                                    param.DPID = param.BrCd = null;
                                    param.ProdCd = null;
                                    MessageHelper.Show("Dp Id does not belong to Client", "Dp Code Problem", this.txtISINCd);
                                }
                                else
                                {
                                    // The first matching account supplies DPID, branch and
                                    // product.
                                    param.DPID = filteredClients[0].DPID;

                                    param.BrCd = filteredClients[0].BrCd;

                                    param.ProdCd = filteredClients[0].ProdCd;
                                }
                            }
                        }
                    }
                }
        }

        /// <summary>
        /// Checks the header quantity and, when it passes, enables chkaloctqty and txtDesc so
        /// allocation can start. A null, zero or negative quantity shows a message and leaves both
        /// controls as they were.
        /// </summary>
        void txtqty_Validate(object sender, ValidationEventArgs e)
        {
            if (!isClosing)
                if (e.UpdateSource == UpdateEditorSource.ValueChanged)
                {
                    if (param.Qty == null)
                    {
                        MessageHelper.Show("Share Inward Outward Quantity cannot be null, Enter Qty Amount", "Quantity Problem", txtqty);
                        return;
                    }

                    if (param.Qty <= 0)
                    {
                        MessageHelper.Show("Share Inward Outward Quantity cannot be less than or equal to zero", "Quantity Problem", txtqty);
                        return;
                    }
                    // With the delivery option set, the quantity is capped by the absolute
                    // mismatch of the position found by checkassignclient. Example: a Mismatch of
                    // -150 gives a cap of 150, so Qty 200 is rejected and Qty 150 passes. If no
                    // position was loaded, no cap applies.
                    if (param.ChkDlvry)
                    {

                        if (clcomplistDelSharesDtls.Count > 0 && param.Qty != null)
                        {
                            double? clAmount = Math.Abs(Convert.ToDouble(clcomplistDelSharesDtls[0].Mismatch));
                            string clName = clcomplistDelSharesDtls[0].ClientName.Trim();
                            if (param.Qty > clAmount)
                            {
                                MessageHelper.Show(string.Format("Total shares Delivery exceeds the actual delivery for {0}", clName), "Quantity Problem", txtqty);
                                return;
                            }
                            else
                                chkaloctqty.IsEnabled = txtDesc.IsEnabled = true;
                        }
                    }
                    // Reached by every accepted quantity, with or without the delivery cap.
                    chkaloctqty.IsEnabled = txtDesc.IsEnabled = true;
                }
        }

        /// <summary>
        /// Ticking the allocation box starts a fresh allocation: the grid is reset to one blank
        /// row, the client-code cell is opened for editing and auto allocation is enabled.
        /// Unticking does nothing here. NewValue is parsed from its text, so it must read True or
        /// False.
        /// </summary>
        private void chkaloctqty_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (bool.Parse(e.NewValue.ToString()))
            {
                // The focus handler is detached while the grid is reset and refocused, so moving
                // to the client-code column does not validate the row being replaced; it is
                // attached again at the end.
                viewAllocateDetails.FocusedColumnChanged -= viewAllocateDetails_FocusedColumnChanged;
                ClearGrid();
                gClCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                this.gridAllocateDetails.Focus();
                gridAllocateDetails.CurrentColumn = this.gClCode;
                gridAllocateDetails.View.ShowEditor();

                chkautoalctn.IsEnabled = true;


                viewAllocateDetails.FocusedColumnChanged += viewAllocateDetails_FocusedColumnChanged;
            }
        }

        /// <summary>
        /// Resets the allocation grid to a single placeholder row with every column locked and the
        /// quantity prefilled from param.Qty; callers must unlock the columns they want edited.
        /// </summary>
        private void ClearGrid()
        {
            try
            {
                gClCode.AllowEditing = gclname.AllowEditing = gDCCode.AllowEditing = gDCname.AllowEditing =
                    gDpCode.AllowEditing = gDPID.AllowEditing = gQty.AllowEditing = gflag.AllowEditing = gExdate.AllowEditing = gDesc.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                this.listallocategrid.Clear();
                // CFLAG "2" is the value the focus handler forces when the transfer flag does not
                // apply, and the single-space texts display as blank.
                listallocategrid.Add(new modScripWiseDematDetails
                {
                    CCLIENTCODE = " ",
                    CCLIENTNAME = " ",
                    CDCCODE = "",
                    CDCNAME = "",
                    CDPCode = "",
                    CDPID = " ",
                    CFLAG = "2",
                    CDESC = " ",
                    NQTY = param.Qty
                });
                // Setting ItemsSource to null first makes the grid rebind when the same list
                // object is assigned again; assigning the same reference alone would not count as
                // a change.
                this.gridAllocateDetails.ItemsSource = null;
                this.gridAllocateDetails.ItemsSource = listallocategrid;
            }
            catch (Exception ex)
            { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Checks that a DP code typed in the grid belongs to the focused row's client, using the
        /// accounts that ClientvalidFun kept in listgridclients. On a match the row receives the DP
        /// id, depository, branch and product, and quantity is unlocked. With no match or no client
        /// data nothing changes and no message is shown.
        /// </summary>
        private void validateDp(string dpcode, string dpid)
        {
            if (listgridclients.Count > 0 && !string.IsNullOrWhiteSpace(dpcode))
            {
                if (!string.IsNullOrWhiteSpace(dpcode))
                {
                    string lcClcode = listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CCLIENTCODE.Trim();
                    // dpcode is compared without trimming, while DPID and ClCode are trimmed; only
                    // accounts with both status flags equal to 1 count.
                    List<CLDetMasterSC> hereclients = listgridclients.Where(p => p.DPID.Trim() == dpcode && p.ClCode.Trim() == lcClcode.Trim() && p.iTranStatus == 1 && p.iActiveStatus == 1).ToList();
                    if (hereclients.Count > 0)
                    {
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPID = hereclients[0].DPID;
                        // The depository comes from the DPID prefix: an id starting with "IN" is
                        // NSDL, and any other id is CDSL.
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].gvnDepository = hereclients[0].DPID.StartsWith("IN") ? "NSDL" : "CDSL";
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CBrCd = hereclients[0].BrCd;
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].NProdCd = hereclients[0].ProdCd;
                        gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        gQty.AllowFocus = true;
                    }
                }
            }
        }

        /// <summary>
        /// Validates the grid cell the user has just left (e.OldColumn) and unlocks or locks the
        /// following columns. The row used is the one focused after the move. Each branch runs only
        /// when the focused row has data.
        /// </summary>
        void viewAllocateDetails_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            // Detached for the duration of the handler so that focus changes caused inside it,
            // such as messages aimed at a grid column, do not call it again; it is reattached at
            // the end.
            viewAllocateDetails.FocusedColumnChanged -= viewAllocateDetails_FocusedColumnChanged;
            int lcMaxRow = this.gridAllocateDetails.View.FocusedRowHandle;
            if (e.OldColumn.FieldName == "CCLIENTCODE" && e.Source.FocusedRowData.Row != null)
            {
                // Cleared so ClientvalidFun always queries the service for this cell, even when
                // the code equals the last accepted one.
                CheckingClCd = string.Empty;
                ClientvalidFun("grid", listallocategrid[lcMaxRow].CCLIENTCODE.ToString());
            }
            else if (e.OldColumn.FieldName == "CDCCODE" && e.Source.FocusedRowData.Row != null)
            {
                // Cleared for the same reason, so directClValid always checks the pair.
                checkingdirectcl = string.Empty;

                if (!string.IsNullOrWhiteSpace(listallocategrid[lcMaxRow].CDCCODE))
                    directClValid("grid", listallocategrid[lcMaxRow].CCLIENTCODE.ToString(), listallocategrid[lcMaxRow].CDCCODE.ToString());
            }
            else if (e.OldColumn.FieldName == "CDPCode" && e.Source.FocusedRowData.Row != null)
            {
                // A DP code with no direct-client code is checked against the client's accounts
                // through validateDp.
                if (!string.IsNullOrWhiteSpace(listallocategrid[lcMaxRow].CDPCode)
                    && string.IsNullOrWhiteSpace(listallocategrid[lcMaxRow].CDCCODE))
                    validateDp(listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPCode.ToString(), !string.IsNullOrWhiteSpace(listallocategrid[lcMaxRow].CDPID) ? listallocategrid[lcMaxRow].CDPID : "");
                else
                    if (string.IsNullOrWhiteSpace(listallocategrid[lcMaxRow].CDPCode)
                        && !string.IsNullOrEmpty(listallocategrid[lcMaxRow].CODE))
                    {
                        // When the DP code is blank and CODE is present, the row is treated as
                        // having no DP account. Unless CODE starts with "Br-", the transfer flag
                        // is forced to "2", locked, and its date cleared.
                        if (!listallocategrid[lcMaxRow].CODE.StartsWith("Br-"))
                        {
                            listallocategrid[lcMaxRow].CFLAG = "2";//Credit with flag not selected
                            gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            listallocategrid[lcMaxRow].DEXECDATE = null;
                        }
                        // The DP values are cleared, and branch and product are taken from the
                        // first client record, which must have been loaded by an earlier client
                        // lookup.
                        listallocategrid[lcMaxRow].CDPCode = null;
                        listallocategrid[lcMaxRow].CDPID = null;
                        listallocategrid[lcMaxRow].CBrCd = listgridclients[0].BrCd;
                        listallocategrid[lcMaxRow].NProdCd = listgridclients[0].ProdCd;
                        this.gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    else
                        this.gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            else if (e.OldColumn.FieldName == "NQTY" && e.Source.FocusedRowData.Row != null)
            {
                // validateQty checks the quantity of the row being left; the flag column is then
                // editable unless CODE starts with "Br-".
                validateQty(((modScripWiseDematDetails)(e.Source.FocusedRowData.Row)).NQTY);
                if (listallocategrid[lcMaxRow].CODE != null)
                    if (listallocategrid[lcMaxRow].CODE.StartsWith("Br-"))
                        gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    else
                        gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                else
                    gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                // Runs after the enabling above and overrides it: a row whose CODE does not start
                // with "Br-" and that has no DP code cannot use the transfer flag.
                if (string.IsNullOrWhiteSpace(listallocategrid[lcMaxRow].CDPCode) && !string.IsNullOrEmpty(listallocategrid[lcMaxRow].CODE) && !listallocategrid[lcMaxRow].CODE.StartsWith("Br-"))
                {
                    listallocategrid[lcMaxRow].CFLAG = "2";//Credit with flag not selected
                    gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    listallocategrid[lcMaxRow].DEXECDATE = null;
                }
            }
            else if (e.OldColumn.FieldName == "CFLAG" && e.Source.FocusedRowData.Row != null)
            {
                // Flag "1" opens the transfer date; flag "2" locks and clears the date and opens
                // the description. Any other value changes nothing.
                if (((modScripWiseDematDetails)(e.Source.FocusedRowData.Row)).CFLAG.ToString() == "1")
                {
                    gExdate.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gExdate.AllowFocus = true;
                }
                if (((modScripWiseDematDetails)(e.Source.FocusedRowData.Row)).CFLAG.ToString() == "2")
                {
                    gExdate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    listallocategrid[lcMaxRow].DEXECDATE = null;
                    gDesc.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gDesc.AllowFocus = true;
                }
            }
            else if (e.OldColumn.FieldName == "DEXECDATE" && e.Source.FocusedRowData.Row != null)
            {
                string flagvalue = ((modScripWiseDematDetails)(e.Source.FocusedRowData.Row)).CFLAG;
                DateTime? dexecdatevalue = ((modScripWiseDematDetails)(e.Source.FocusedRowData.Row)).DEXECDATE;
                // A transfer flag of "1" requires a date, and the description column stays locked
                // until one is entered.
                if (dexecdatevalue == null && flagvalue == "1")
                {
                    MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem",
                        gridAllocateDetails, gridAllocateDetails.Columns["DEXECDATE"]);
                    gDesc.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else
                    gDesc.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            viewAllocateDetails.FocusedColumnChanged += viewAllocateDetails_FocusedColumnChanged;
        }

        #endregion
    }
}
