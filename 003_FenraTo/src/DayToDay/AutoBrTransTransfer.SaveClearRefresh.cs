/*
 * Partial logic for the AutoBrTransTransfer screen: saving, clearing, refreshing, input validation
 * and the client search window, with every path switched on the OptionName string. The options
 * handled are "brDailyPurch87" (client split editing), "brDailyPurch830", "brDailyPurch2714" (OFS
 * transfer) and "brInstutionZoom" (round-off); any other value takes the branch transfer path.
 * Refresh fills grids through async calls on loWebSrv, attaching a completion handler before each
 * call. Save reads rows back from those grids, serializes and compresses them, and uploads them as
 * a GUID-named zip, with cUserState set to a different value on each path. The search window
 * writes the chosen client either into the client filter box or into the focused row of
 * grdCliTrnEdit, and the flags lbcalledfromsearch and lbcalledfromgrid decide which.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.DayToDayProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
namespace FenraTo.DayToDay
{
    /// <summary>
    /// Interaction logic for AutoBrTransTransfer.xaml
    /// </summary>
    public partial class AutoBrTransTransfer : BaseControl
    {
        #region Save Click
        /// <summary>
        /// Validates and uploads the pending rows for the current option; for "brDailyPurch87" the
        /// split-quantity check runs before the confirmation prompt, and a mismatch returns without
        /// asking anything.
        /// </summary>
        private void fnSaveClick()
        {
            // Filled only on the "brDailyPurch87" path and read again further down by the client
            // transfer branch; for every other option it stays empty.
            List<ModAutoBrTransTransfer> clientassignList = new List<ModAutoBrTransTransfer>();

            if (OptionName == "brDailyPurch87")
            {
                #region Client Transfer

                // A null ItemsSource means no split rows have been loaded into the edit grid, so
                // nothing can be compared or saved.
                if (grdCliTrnEdit.ItemsSource == null)
                {
                    MessageHelper.Show("No Data found for Save", "Save", this.dtTransDt);
                    return;
                }

                // The `as` cast gives null if the grid is bound to anything other than a
                // List<ModAutoBrTransTransfer>.
                clientassignList = grdCliTrnEdit.ItemsSource as List<ModAutoBrTransTransfer>;

                var sqty = clientassignList.Sum(x => x.NQUANTITY);
                // The reference quantity comes from the focused row of the main transfer grid, not
                // the edit grid, so that row must stay focused while splits are edited; Math.Abs
                // below strips its sign before the comparison.
                var fqty = (vwAutoBrTransTrf.FocusedRowData.Row as ModAutoBrTransTransfer).NQUANTITY;

                // Any mismatch is rejected: focused quantity 100 (or -100 for a sell) against split
                // rows of 60 and 30 (total 90) stops the save, as does a total above 100.
                if (Math.Abs(fqty) != sqty)
                {
                    MessageHelper.Show("Split Quantity " + fqty + " doesnot match with splitted Quantity " + sqty, "Transfer Transaction", grdAutoBrTransTrf);
                    return;
                }

                #endregion
            }

            // The round-off path does not call ValidateData, so it needs no client, scrip or
            // terminal filter; it only needs rows in grdOFSTransTrf.
            if (OptionName == "brInstutionZoom")
            {
                #region Round Off Transaction

                if (MessageHelper.Show("Do you want to Transfer Transaction?", "Transfer Transaction") == AppControls.ErrorWindow.Result.Yes)
                {
                    if (OptionName == "brInstutionZoom")
                    {
                        // Reads back the rows that loData_GetOrderwisedetailsCompleted bound to
                        // this grid; if the grid holds another list type, the cast gives null and
                        // the upload is skipped without a message.
                        var lstroundoff = grdOFSTransTrf.ItemsSource as List<RoundOffClientTrade>;

                        if (lstroundoff != null && lstroundoff.Count > 0)
                        {
                            IsLoading = true;

                            // A new GUID for each save gives every upload its own file name, for
                            // example "RoundOfCl_<guid>.zip".
                            lcXmlFileName = "RoundOfCl_" + Guid.NewGuid().ToString() + ".zip";

                            // Rows are serialized first and the serialized bytes are compressed;
                            // the same two steps are used by all four save paths.
                            byte[] abBuffer = ServerSerialization.Client.Serialize(lstroundoff);
                            byte[] DataByteArray = DeCompressor.GetCompressedByteArray(abBuffer);

                            // Each save path sets its own cUserState ("RoundOffSave",
                            // "OFSTranSave", "CliTrfEditSave", "BrTranSave") before starting the
                            // upload, and all of them attach the same UploadError and
                            // FileUploadCompleted handlers.
                            cUserState = "RoundOffSave";

                            // A new Uploader is built for every save, so the handlers are attached
                            // to the fresh instance each time.
                            objUploader = new Uploader(this.lcXmlFileName, DataByteArray);
                            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                        }
                    }
                }

                #endregion
            }
            else
            {
                #region Branch Transfer

                // When validation fails on this path, nothing is shown and nothing happens; the
                // prompt is never displayed.
                if (ValidateData())
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Do you want to Transfer Transaction?", "Transfer Transaction");

                    if (result == AppControls.ErrorWindow.Result.Yes)
                    {
                        // The OFS, client and branch transfers all share the single confirmation
                        // above and differ only in which grid they read and which cUserState they
                        // set.
                        if (OptionName == "brDailyPurch2714")
                        {
                            #region OFS Transfer
                            // The OFS rows are read from grdOFSTransTrf, the same grid the
                            // round-off option uses, but here they are cast to
                            // ModOFSTransTransfer.
                            var ofstrfsave = grdOFSTransTrf.ItemsSource as List<ModOFSTransTransfer>;

                            if (ofstrfsave != null && ofstrfsave.Count > 0)
                            {
                                IsLoading = true;

                                lcXmlFileName = "OFSTranTransfer_" + Guid.NewGuid().ToString() + ".zip";

                                byte[] abBuffer = ServerSerialization.Client.Serialize(ofstrfsave);
                                byte[] DataByteArray = DeCompressor.GetCompressedByteArray(abBuffer);

                                cUserState = "OFSTranSave";

                                objUploader = new Uploader(this.lcXmlFileName, DataByteArray);
                                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                                objUploader.StartUpload();
                            }

                            #endregion
                        }
                        else if (OptionName == "brDailyPurch87")
                        {
                            #region Client Transfer
                            // clientassignList was already checked against the focused quantity at
                            // the top of the method, so only rows whose total matches reach the
                            // upload.
                            if (clientassignList != null && clientassignList.Count > 0)
                            {
                                IsLoading = true;

                                lcXmlFileName = "CliTrfEdit_" + Guid.NewGuid().ToString() + ".zip";

                                byte[] abBuffer = ServerSerialization.Client.Serialize(clientassignList);
                                byte[] DataByteArray = DeCompressor.GetCompressedByteArray(abBuffer);

                                cUserState = "CliTrfEditSave";

                                objUploader = new Uploader(this.lcXmlFileName, DataByteArray);
                                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                                objUploader.StartUpload();
                            }
                            #endregion
                        }
                        else
                        {
                            #region Branch Transfer
                            // Only rows whose RowState is "U" or "R" are sent; a null ItemsSource
                            // becomes an empty list, which leads to the "select at least one
                            // record" message.
                            var transfersavlist = ((List<ModAutoBrTransTransfer>)grdAutoBrTransTrf.ItemsSource ?? new List<ModAutoBrTransTransfer>()).Where(row => row.RowState == "U" || row.RowState == "R").ToList();

                            List<ModBrUpdate> lstTransFEdit = new List<ModBrUpdate>();

                            // Each selected row becomes a ModBrUpdate: NSETTLEMENT maps to nVallan
                            // and NFINAL_RAT1 to nFinalrate, and every row gets the same cCpCode
                            // taken from cTxtCPCode2 at save time.
                            lstTransFEdit.AddRange(transfersavlist.Select(obj => new ModBrUpdate() { cBooktypecode = obj.CBOOKTYPECODE, cExchcode = obj.CEXCHCODE, cReplacecode = obj.CREPLACECODE, cReplacebrcode = obj.CREPLACEBRCODE, nReplaceprodcode = obj.NREPLACEPRODCODE, nSubtransaction = obj.NSUBTRANSACTION, nTransaction = obj.NTRANSACTION, nVallan = obj.NSETTLEMENT, nFinalrate = obj.NFINAL_RAT1, nBrokPerContract = obj.NBROKPERCONTRACT, cCpCode = cTxtCPCode2.Text }));

                            if (lstTransFEdit != null & lstTransFEdit.Count > 0)
                            {
                                IsLoading = true;

                                lcXmlFileName = "BrTransactionTransfer_" + Guid.NewGuid().ToString() + ".zip";

                                byte[] abBuffer = ServerSerialization.Client.Serialize(lstTransFEdit);
                                byte[] DataByteArray = DeCompressor.GetCompressedByteArray(abBuffer);

                                cUserState = "BrTranSave";

                                objUploader = new Uploader(this.lcXmlFileName, DataByteArray);
                                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                                objUploader.StartUpload();
                            }
                            else
                                MessageHelper.Show("Please Select atleast One Record for Transaction Transfer", "Transfer Transaction", grdAutoBrTransTrf);
                            #endregion
                        }
                    }
                    else if (result == AppControls.ErrorWindow.Result.No)
                    {
                        // Answering No clears the screen through fnClearClick; any other answer
                        // leaves the grid and filters unchanged.
                        fnClearClick();
                    }
                }
                #endregion
            }
        }
        #endregion

        #region Clear Click
        /// <summary>
        /// Returns the screen to its initial state: empty filters, an unbound transfer grid,
        /// brokerage reduction reset to "0.00", and controls enabled again.
        /// </summary>
        private void fnClearClick()
        {
            this.BtnEnableDissable(true, false);
            leClAccount.Text = lytNewClientName.Text = leTrfClAccount.Text = leScrip.Text = cTxtTerminalCode.Text = cTxtTerminalOrderNo.Text = string.Empty;
            // Index 1 is the status filter the screen starts with after a clear.
            cboSelStatus.SelectedIndex = 1;
            grdAutoBrTransTrf.ItemsSource = null;
            // Allows grid editing again after a clear.
            grideditingsatus = true;

            ntxtBrokRed.IsEnabled = true;
            nchkReCal.IsEnabled = true;

            ntxtBrokRed.Text = "0.00";

            // Only "brDailyPurch830" starts with recalculation ticked; every other option starts
            // with it clear.
            if (OptionName == "brDailyPurch830")
                nchkReCal.IsChecked = true;
            else
                nchkReCal.IsChecked = false;

            fnEnable(true);

            // The split edit grid and its two search-origin flags exist only for the client
            // transfer option, so they are reset only there.
            if (OptionName == "brDailyPurch87")
            {
                grdCliTrnEdit.ItemsSource = null;
                lbcalledfromgrid = lbcalledfromsearch = false;
            }

            (this.Dispatcher).BeginInvoke(new Action(delegate
            {
                // Focus is queued on the dispatcher, so it is applied after the current handler
                // and any layout changes from the reset above have finished.
                leExchBookType.Focus();
            }));
        }
        #endregion

        #region Refresh Click
        /// <summary>
        /// Loads rows for the current option; the round-off path asks for order-wise details using
        /// the selected settlements, and the others check their filters first, log the action, and
        /// then fetch the OFS or branch transactions.
        /// </summary>
        private void fnRefreshClick()
        {
            if (OptionName == "brInstutionZoom")
            {

                // Only the settlement rows the user has ticked take part; with none ticked, the
                // method stops with a message.
                var lstsettlementMaster = lstStlemntMstr.Where(p => p.NSelect).ToList();

                if (lstsettlementMaster.Count == 0)
                {
                    MessageHelper.Show("Exchange & Settlement Details not Selected", "", leExchBookType);
                    return;
                }

                if (lstsettlementMaster.Count > 0)
                    lstsettlementMaster.ForEach(x => x.NSelect = true);

                loWebSrv.GetOrderwisedetailsCompleted += new EventHandler<GetOrderwisedetailsCompletedEventArgs>(loData_GetOrderwisedetailsCompleted);
                // Only the first selected settlement's exchange, group and VALLAN (converted to
                // int) are sent, and the client and scrip text goes as typed. The existing
                // loWebSrv instance is reused here, while the other refresh path creates a new
                // client.
                loWebSrv.GetOrderwisedetailsAsync(lstsettlementMaster[0].EXCHCODE, lstsettlementMaster[0].GROUPCODE, Convert.ToInt32(lstsettlementMaster[0].VALLAN), leClAccount.Text, leScrip.Text, 0, 0, "B", 0, "All", true, "brInstutionZoom", 0);
            }
            else
            {
                if (ValidateData())
                {
                    // A null or empty tcTempSettlement means no exchange and settlement has been
                    // chosen, so no fetch is made.
                    if (tcTempSettlement != null && tcTempSettlement != string.Empty)
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();

                        // Writes a history entry whose number and text match the option; for any
                        // other option no entry is written.
                        if (OptionName == "brDailyPurch87")
                            mOptionHistory.OptionHistoryAsync("Day-To-Day", "Daily Purchases / Sales - Branch Transaction Transfer - Refresh Click", 87);
                        if (OptionName == "brDailyPurch830")
                            mOptionHistory.OptionHistoryAsync("Day-To-Day", "Daily Purchases / Sales - Branch Transaction Transfer - Refresh Click", 830);
                        if (OptionName == "brDailyPurch2714")
                            mOptionHistory.OptionHistoryAsync("Day-To-Day", "Daily Purchases / Sales - OFS Transaction Transfer - Refresh Click", 2714);

                        IsLoading = true;

                        // The service expects comma-separated lists, so a semicolon-separated
                        // entry such as "A1;B2" is sent as "A1,B2".
                        string ClientFilterlist = leClAccount.Text.Replace(";", ",");
                        string ScripFilterlist = leScrip.Text.Replace(";", ",");

                        string Transaction = ((tblld)cboTransType.SelectedItem).Str1;

                        // The institutional marker is parsed from the spinner text as a 16-bit
                        // integer.
                        Int16 tnInstitutionalMarker = Convert.ToInt16(spnInstMarker.Text);

                        string ProdcutList = string.Empty;

                        // A new client is created on every refresh, so the completion handlers
                        // attached below belong only to this instance.
                        loWebSrv = ServiceFactory.CreateDayToDayClient();

                        if (OptionName == "brDailyPurch2714")
                        {
                            // The OFS fetch gets the full list of ticked settlement rows instead
                            // of the single tcTempSettlement value the branch fetch uses.
                            var lstsettlementFilter = lstStlemntMstr.Where(p => p.NSelect).ToList();

                            loWebSrv.getOFSTrntrfdetCompleted += new EventHandler<getOFSTrntrfdetCompletedEventArgs>(loWebSrv_getOFSTrntrfdetCompleted);
                            loWebSrv.getOFSTrntrfdetAsync(lstsettlementFilter, dtTransDt.DateTime, ClientFilterlist, ScripFilterlist, "S", cboQtyAllocbase.DisplayText);
                        }
                        else
                        {
                            // When a client filter is entered, the active/inactive client check
                            // runs first, and the branch transaction fetch starts only from inside
                            // its completion.
                            if (!string.IsNullOrWhiteSpace(leClAccount.Text))
                            {
                                loWebSrv.CheckActiveInactiveClientsCompleted +=
                                  (s, e) =>
                                      {
                                          // The lambda does not read the check's result; once the
                                          // check completes, it always attaches the handler and
                                          // starts GetBrTransAsync, and any exception is logged.
                                          try
                                          {
                                              loWebSrv.GetBrTransCompleted += new EventHandler<GetBrTransCompletedEventArgs>(loWebSrv_GetBrTransCompleted);
                                              loWebSrv.GetBrTransAsync(CashString, FoString, dtTransDt.DateTime, dtTransDt.DateTime, ClientFilterlist, ScripFilterlist, cTxtTerminalNo.Text, tnInstitutionalMarker, ProdcutList, Transaction, cTxtTerminalCode.Text, tcTempSettlement, cTxtTerminalOrderNo.Text, cboTradeSorce.Text, cTxtCPCode.Text);
                                          }
                                          catch (Exception ex)
                                          {
                                              FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                                          }
                                      };
                                loWebSrv.CheckActiveInactiveClientsAsync(leClAccount.Text, "Refreshcall");
                            }
                            else
                            {
                                // Without a client filter, the active/inactive check is skipped
                                // and the fetch starts straight away with the same arguments.
                                loWebSrv.GetBrTransCompleted += new EventHandler<GetBrTransCompletedEventArgs>(loWebSrv_GetBrTransCompleted);
                                loWebSrv.GetBrTransAsync(CashString, FoString, dtTransDt.DateTime, dtTransDt.DateTime, ClientFilterlist, ScripFilterlist, cTxtTerminalNo.Text, tnInstitutionalMarker, ProdcutList, Transaction, cTxtTerminalCode.Text, tcTempSettlement, cTxtTerminalOrderNo.Text, cboTradeSorce.Text, cTxtCPCode.Text);
                            }
                        }
                    }
                    else
                        MessageHelper.Show("Exchange & Settlement Details not Selected", "", leExchBookType);
                }
                else
                    MessageHelper.Show("At least Client Code Or Scrip Code Or Front End Terminal Code Or Order No. is Required", "Transfer Transaction", leClAccount);
            }
        }

        /// <summary>
        /// Completion of the round-off order-wise request: it clears the busy state, detaches
        /// itself, and binds the decoded rows to grdOFSTransTrf, which the round-off save reads
        /// back later.
        /// </summary>
        void loData_GetOrderwisedetailsCompleted(object sender, GetOrderwisedetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;

                // Detaching here stops repeated refreshes on the same loWebSrv from stacking
                // handlers and binding the grid several times for one call.
                loWebSrv.GetOrderwisedetailsCompleted -= new EventHandler<GetOrderwisedetailsCompletedEventArgs>(loData_GetOrderwisedetailsCompleted);

                // The grid is bound only when the call reported no error and the result decoded
                // into Fillgrid1; otherwise the grid keeps its earlier rows.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out this.Fillgrid1))
                {
                    grdOFSTransTrf.ItemsSource = Fillgrid1;
                    // The grid is bound even when the result is empty, but the MakeAsCheches
                    // button is enabled only when at least one row came back.
                    if (Fillgrid1 != null && Fillgrid1.Count > 0)
                        crud.EnableButton(AppControls.ButtonType.MakeAsCheches, true);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        #endregion

        #region ValidateData

        /// <summary>
        /// Reports whether enough filter input is present: the OFS option needs a client or a
        /// scrip, while every other option needs at least one of client, scrip, terminal code or
        /// terminal order number.
        /// </summary>
        private bool ValidateData()
        {
            bool ReturnValue = false;

            if (OptionName == "brDailyPurch2714")
            {
                // The comparison is against an exact empty string, so text made only of spaces
                // counts as entered and passes.
                if ((leClAccount.Text.Equals(string.Empty) && leScrip.Text.Equals(string.Empty)))
                {
                    return ReturnValue;
                }
                else
                {
                    return true;
                }
            }
            else
            {
                if ((leClAccount.Text.Equals(string.Empty) && leScrip.Text.Equals(string.Empty) && cTxtTerminalCode.Text.Equals(string.Empty) && cTxtTerminalOrderNo.Text.Equals(string.Empty)))
                {
                    return ReturnValue;
                }
                else
                {
                    return true;
                }
            }

        }
        #endregion

        #region ClientCodeLoad

        private void ClientCodeLoad_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            // Opens the client search window from the button.
            LoadSearchWin();
        }

        private void ClientCodeLoad_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Only the space key opens the search window from the keyboard; other keys are
            // ignored.
            if (e.Key == System.Windows.Input.Key.Space)
            {
                LoadSearchWin();
            }
        }

        /// <summary>
        /// A new search window is built on every open, with its handlers attached and its columns
        /// generated before it is shown.
        /// </summary>
        private void LoadSearchWin()
        {
            frmSearch = new LDSearchWindow();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            GridSearchColumnGenerator();
            // Starts with an empty selection dictionary, so earlier selections are not carried
            // into the new window.
            frmSearch.molSelectedItems = new System.Collections.Generic.Dictionary<string, object>();
            frmSearch.ShowDialog();

            // Set once ShowDialog returns; frmSearch_SearchDone uses this flag, together with
            // lbcalledfromgrid, to decide where the chosen client goes.
            lbcalledfromsearch = true;
        }

        /// <summary>
        /// Describes the search grid columns as six pipe-separated strings that must stay aligned:
        /// the nth entry of each string belongs to the same column.
        /// </summary>
        private void GridSearchColumnGenerator()
        {


            string fields = string.Empty;
            string fieldname = string.Empty;
            string width = string.Empty;
            string fieldControlType = string.Empty;
            string fieldTotal = string.Empty;
            string IsGroup = string.Empty;

            SearchBox objSearch = new SearchBox();

            frmSearch.Columns.Clear();


            #region BRANCH TRSNFER
            // The client transfer option picks a single client, so it has 11 columns and no
            // selection column.
            if (OptionName == "brDailyPurch87")
            {
                frmSearch.Title = "Client Details";
                fields = "Client Code|Client Name|Br. Code|Terminal Code|Family|Sub-Family|Remisser Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code";
                fieldname = "CLIENTCODE|CLIENTNAME|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE";
                width = "100|200|100|100|100|100|100|100|100|100|100";
                fieldControlType = "C|C|C|C|C|C|C|C|C|C|C";
                IsGroup = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                fieldTotal = "N|N|N|N|N|N|N|N|N|N|N";
            }
            else
            {
                frmSearch.Title = "Branch Transaction Transfer";
                // The other options add a leading NSelect column (control type "K"), giving 12
                // entries in each string; the multi-select branch of frmSearch_SearchDone reads
                // that NSelect value.
                fields = "Select|Client Code|Client Name|Br. Code|Terminal Code|Family|Sub-Family|Remisser Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code";
                fieldname = "NSelect|CLIENTCODE|CLIENTNAME|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE";
                width = "60|100|200|100|100|100|100|100|100|100|100|100";
                fieldControlType = "K|C|C|C|C|C|C|C|C|C|C|C";
                IsGroup = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                fieldTotal = "N|N|N|N|N|N|N|N|N|N|N|N";
            }
            #endregion

            objSearch.Generate(fields, fieldname, IsGroup, width, fieldControlType, fieldTotal, frmSearch.GridControl);
        }

        /// <summary>
        /// Detaches all three window handlers and queues focus back to the client filter box once
        /// the window has closed.
        /// </summary>
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
            this.Dispatcher.BeginInvoke(new Action(delegate
            {
                leClAccount.Focus();
            }));
        }

        /// <summary>
        /// Applies the user's choice when the window reports finished work; a false completedWork
        /// leaves everything as it was.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (OptionName == "brDailyPurch87")
                    {
                        #region Branch Tranfer
                        // The client transfer option takes only the grid's current item.
                        Clientlist selecteditem = frmSearch.GridControl.SelectedItem as Clientlist;

                        if (selecteditem != null)
                        {
                            // When the search was opened from the filter and not from the edit
                            // grid, only the filter box is filled.
                            if (lbcalledfromsearch && !lbcalledfromgrid)
                            {
                                leClAccount.Text = selecteditem.CLIENTCODE;
                            }
                            else
                            {
                                // CCLIENTNAME is made editable just long enough to write the
                                // selected values into the focused split row, then locked again,
                                // and the cursor moves to NQUANTITY so the split quantity can be
                                // typed next.
                                grdCliTrnEdit.Columns["CCLIENTNAME"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                grdCliTrnEdit.SetCellValue(vwCliTrnEdit.FocusedRowHandle, "CCLIENTCODE", selecteditem.CLIENTCODE);
                                grdCliTrnEdit.SetCellValue(vwCliTrnEdit.FocusedRowHandle, "CCLIENTNAME", selecteditem.CLIENTNAME);
                                grdCliTrnEdit.SetCellValue(vwCliTrnEdit.FocusedRowHandle, "CBRANCHCODE", selecteditem.BRCODE);
                                grdCliTrnEdit.SetCellValue(vwCliTrnEdit.FocusedRowHandle, "cParent", selecteditem.cParent);


                                grdCliTrnEdit.Columns["CCLIENTNAME"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                grdCliTrnEdit.CurrentColumn = grdCliTrnEdit.Columns["NQUANTITY"];

                                // Resetting the flag makes the next search write to the filter box
                                // again, unless the grid sets the flag once more.
                                lbcalledfromgrid = false;
                            }
                        }

                        #endregion
                    }
                    else
                    {
                        #region Other Transfer
                        IList<Clientlist> SelecetdEditedDealer = new List<Clientlist>(); ;
                        String SelectedDealerList = "";
                        short i = 0;

                        // Each dictionary value is treated as a list of selected rows, and all of
                        // them are flattened into one list.
                        for (i = 0; i < frmSearch.molSelectedItems.Count; i++)
                        {
                            KeyValuePair<string, object> kvp = frmSearch.molSelectedItems.ElementAt(i);

                            foreach (object temp in kvp.Value as System.Collections.Generic.IList<object>)
                                SelecetdEditedDealer.Add(temp as Clientlist);
                        }

                        // Codes of ticked rows are joined with commas; an unticked row clears the
                        // filter box, but any ticked row overwrites it afterwards. An empty
                        // selection leaves the box untouched.
                        foreach (Clientlist item in SelecetdEditedDealer)
                        {
                            if (item.NSelect == true)
                                SelectedDealerList = SelectedDealerList + item.CLIENTCODE + ",";
                            else
                                leClAccount.Text = "";
                        }
                        // Drops the trailing comma, for example "C1,C2," becomes "C1,C2".
                        if (SelectedDealerList.Length > 0)
                            leClAccount.Text = SelectedDealerList.Substring(0, SelectedDealerList.Length - 1);

                        #endregion
                    }

                    // The window is hidden rather than closed, so its Closed handler stays
                    // attached while SearchDone and RadioButtonChecked are detached here.
                    frmSearch.Hide();
                    completedWork = false;
                    frmSearch.DataContext = null;
                    frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                    frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                    return;
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Converts the clicked radio button's caption into a filter and asks the service for the
        /// matching client list; the request is made only when CashString or FoString is non-empty.
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            lcFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();

            // "All" is sent as "Refresh", "0-9" is sent unchanged, and any other caption becomes a
            // prefix pattern, for example "A" becomes "A%".
            if (lcFilter == "All")
                lcFilter = "Refresh";
            else if (lcFilter == "0-9")
                lcFilter = "0-9";
            else
                lcFilter = lcFilter + "%";

            if (CashString != string.Empty || FoString != string.Empty)
            {
                frmSearch.msUniqueColumn = "CLIENTCODE";
                // An empty selection dictionary is replaced with a new one, while a non-empty
                // dictionary keeps the clients already picked.
                if (frmSearch.molSelectedItems.Count == 0) frmSearch.molSelectedItems = new System.Collections.Generic.Dictionary<string, object>();

                frmSearch.GridControl.ShowLoadingPanel = true;
                lbcalledfromsearch = true;

                IsLoading = true;
                DateTime TransactionDate = dtTransDt.DateTime;
                int isalsoreCal = 0;
                string calledfrom = OptionName;
                ModAutoBrTransTransfer objfG = null;

                loWebSrv.getBrTrnClientlisttableCompleted += new EventHandler<getBrTrnClientlisttableCompletedEventArgs>(loWebSrv_getBrTrnClientlisttableCompleted);

                // When the search was opened from the edit grid, the request also carries the
                // recalculation flag, the current split row, and an origin tagged with "~Grid",
                // such as "brDailyPurch87~Grid".
                if (lbcalledfromgrid)
                {
                    isalsoreCal = nchkReCal.IsChecked == true ? 1 : 0;
                    objfG = grdCliTrnEdit.CurrentItem as ModAutoBrTransTransfer;
                    calledfrom = OptionName + "~Grid";
                }

                loWebSrv.getBrTrnClientlisttableAsync(CashString, FoString, "ClientCall", calledfrom, TransactionDate, lcFilter, isalsoreCal, objfG, "ClientCall");

            }
        }

        #endregion

        #region LoadClient
        /// <summary>
        /// Filters the cached client list by name and binds the result to the search grid, removing
        /// duplicates and sorting by name and then by code.
        /// </summary>
        private void LoadClientList(string lcFilter)
        {
            if (lcFilter.Trim() == string.Empty)
            {
                lstTempClientlist = lstClientlist;
            }
            else if (lcFilter.Trim() == "0-9")
            {
                // "0-9" keeps clients whose name does not start with a letter, so digits and
                // symbols both match.
                lstTempClientlist = lstClientlist.Where(x => !char.IsLetter(x.CLIENTNAME.ToArray()[0])).ToList();
            }
            else if (!(lcFilter.Trim() == string.Empty))
            {
                // Any other filter is a case-insensitive prefix match on the client name.
                lstTempClientlist = lstClientlist.Where(x => x.CLIENTNAME.StartsWith(lcFilter, StringComparison.InvariantCultureIgnoreCase)).ToList();
            }

            // ClientlistComparer decides which rows count as duplicates before the result is
            // sorted and bound.
            frmSearch.GridControl.ItemsSource = lstTempClientlist.Distinct(new DematShInOutward.ClientlistComparer()).OrderBy(p => p.CLIENTNAME).ThenBy(p => p.CLIENTCODE).ToList();
            lstTempClientlist = null;
            // Points the temporary list back at the full cache, so the next filter starts from all
            // clients.
            lstTempClientlist = lstClientlist;
        }
        /// <summary>
        /// Stores the firm's maximum allowed brokerage from the first returned row;
        /// tnMaxbrokallowed keeps its earlier value on an error or an empty result.
        /// </summary>
        private void loWebSrv_GetfirmBehaviourCompleted(object sender, GetfirmBehaviourCompletedEventArgs e)
        {
            try
            {
                // The handler detaches itself before doing anything else, so a later request gets
                // exactly one callback.
                loWebSrv.GetfirmBehaviourCompleted -= new EventHandler<GetfirmBehaviourCompletedEventArgs>(loWebSrv_GetfirmBehaviourCompleted);

                List<FirmBehaviour> lstfirmbehave = null;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstfirmbehave))
                {
                    if (lstfirmbehave != null && lstfirmbehave.Count > 0)
                        tnMaxbrokallowed = lstfirmbehave[0].nMaxbrokallowed;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
