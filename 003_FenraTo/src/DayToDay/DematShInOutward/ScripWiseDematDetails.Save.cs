/*
 * Validates and saves a demat share allocation grid, and handles the async replies that come back
 * around that save. Save checks the editors, the ISIN, the chosen client, the total allocated
 * quantity against the received quantity, a per-client delivery limit and each grid row. It then
 * packs param with the allocation rows, serializes and compresses them, and uploads the bytes as a
 * randomly named .txt file. When the upload finishes, the DayToDay service is asked to insert from
 * that file name, and the insert reply resets param and the grids. The other handlers load
 * settlements for the transaction date, load pending delivery rows into gridScripDetails, and run
 * a client search whose pick fills param. Throughout, cmbaccntselctn index 0 means scrip-wise
 * entry and index 1 means client-wise entry.
 */
#region ==================================== NameSpaces ====================================
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
#endregion

namespace FenraTo.DayToDay.DematShInOutward
{
    #region ==================================== Class Summary ====================================
    /// <summary>
    /// Project: Demat Shares In Outward		Name_space: LDMain.DayToDay.DematShInOutward
    /// Description: The Demat Shares In Outward window holds controls for the user to enter the Demat details for the user. 
    ///     This window helps to perform the following:
    ///     - View the details of the Demat Purchase shares
    ///     - Settle the above details and manipulate it as per the user wishes.
    ///     - Manipulate the details of the demat shares
    ///     - Save the information to the database
    /// </summary>
    #endregion ===========================================================================================
    public partial class ScripWiseDematDetails : BaseControl, IBaseControl
    {
        #region ==================================== Methods ====================================
        /// <summary>
        /// Saves the filled details to the database
        /// </summary>
        private void Save()
        {
            // If any of these four editors reports a validation error, Save does nothing and shows
            // no message.
            if (!viewAllocateDetails.HasValidationError &&
                !txtISINCd.HasValidationError &&
                !txtqty.HasValidationError &&
                !txtDpCd.HasValidationError)
            {
                try
                {
                    // The ISIN check runs only when a scrip code has been typed; with an empty
                    // scrip code the flow goes straight to the confirmation prompt.
                    if (!string.IsNullOrEmpty(txtScripCd.Text))
                    {
                        if (cmbaccntselctn.SelectedIndex==0)//Scrip wise demat details
                        {
                            // An ISIN typed into the editor wins; the scrip's own ISIN is copied
                            // in only when the typed one is blank, so an empty editor can still
                            // pass the check below.
                            if (!string.IsNullOrWhiteSpace(param.ScripISINCode) && string.IsNullOrWhiteSpace(param.ISINCode))
                                param.ISINCode = param.ScripISINCode;
                            if (string.IsNullOrEmpty(param.ISINCode))
                            {
                                MessageHelper.Show("Enter ISIN Code", "No ISIN Code", txtISINCd);
                                return; 
                            }
                        }
                    }

                    // res is declared outside the Yes branch because the No branch further down
                    // reads it too, to discard the allocation.
                    ErrorWindow.Result res;
                    if (cmbaccntselctn.SelectedIndex == 0)
                        res = MessageHelper.Show("Would you like to Save Scrip Wise Demat Details?", "Save", MsgBoxBtnType.YesNo);
                    else
                        res = MessageHelper.Show("Would you like to Save Client Wise Demat Details?", "Save", MsgBoxBtnType.YesNo);
                    if (res == ErrorWindow.Result.Yes)
                    {
                        // In scrip-wise mode gcSearch_SearchDone fills CName2 when a client is
                        // picked from the search, so a blank value here means no client was
                        // chosen.
                        if (cmbaccntselctn.SelectedIndex == 0 && string.IsNullOrWhiteSpace(param.CName2))
                        {
                            MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", txtReceivedfrm);
                            return;
                        }
                        //Checks for the grid
                        viewAllocateDetails.MoveLastRow();
                        // MoveLastRow above focuses the last row, so only that row is tested here,
                        // before any totals are computed; every row is tested again in the per-row
                        // loop further down.
                        if (viewAllocateDetails.FocusedRow is modScripWiseDematDetails objModScripWiseDematDetails)
                        {
                            if (string.IsNullOrWhiteSpace(objModScripWiseDematDetails.CCLIENTCODE) || string.IsNullOrWhiteSpace(objModScripWiseDematDetails.CCLIENTNAME))
                            {
                                MessageHelper.Show("Client Code/Name cannot be left empty", "No Client Code/Name", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
                                return;
                            }
                        }

                        double? totqty = 0.0;
                        // The loop index is passed as the row handle for each of the
                        // VisibleRowCount rows.
                        for (int i = 0; i < gridAllocateDetails.VisibleRowCount; i++)
                        {
                            // GetCellValue is cast to double?, and a row with an empty quantity
                            // counts as zero in the running total.
                            totqty = totqty + ((double?)gridAllocateDetails.GetCellValue(i, "NQTY") ?? 0);
                        }
                        // A null received quantity makes this comparison false, so over-allocation
                        // is only reported when it is present. Example:
                        // rows of 40 and 70 against 100 received give 110 and stop the save.
                        if (totqty > param.Qty && totqty != null && param.Qty != null)
                        {
                            MessageHelper.Show("Quantity allocated exceeds the Quantity received", "Qty Exceeded", gridAllocateDetails, gridAllocateDetails.Columns["NQTY"]);
                            return;
                        }

                        // These three locals are shared by the delivery loop and the per-row loop
                        // below, and each loop overwrites them on every row.
                        double? qty = 0;
                        string client_code = string.Empty;
                        string client_name = string.Empty;
                        //Condition to stop over delivery.
                        if (gridcomplistDelSharesDtls.Count > 0 && param.ChkDlvry)
                        {
                            //Check for delivery because delivery has to be validated.
                            double? clientqty = 0;
                            for (int i = 0; i < gridAllocateDetails.VisibleRowCount; i++)
                            {
                                // The casts expect a string in each name cell and a double? in the
                                // quantity cell; a cell of another type throws, and the outer
                                // catch logs it.
                                client_code = (string)gridAllocateDetails.GetCellValue(i, "CCLIENTCODE");
                                client_name = (string)gridAllocateDetails.GetCellValue(i, "CCLIENTNAME");
                                qty = (double?)gridAllocateDetails.GetCellValue(i, "NQTY");
                                double? mismatch = Math.Abs(Convert.ToDouble(gridcomplistDelSharesDtls[0].Mismatch));
                                // Only the first pending delivery row is compared, and only grid
                                // rows with that row's client code are checked. Example: a
                                // mismatch of -30 becomes 30, so that client is limited to 30 in
                                // total across its rows, while other clients are not checked here.
                                if (gridcomplistDelSharesDtls[0].ClientCode.Trim() == client_code.Trim())
                                {
                                    // The current row is added before the comparison, so the row
                                    // that first pushes the client over the limit is the one
                                    // focused. Example: limit 30 with rows of 20 and 15 gives 35
                                    // on the second row, which is focused.
                                    clientqty = clientqty + (qty ?? 0);
                                    // A row with a null quantity adds zero to the total and is
                                    // itself never the row that triggers the message.
                                    if (clientqty > mismatch && qty != null && mismatch != null)
                                    {
                                        // This loop focuses by loop index, while the per-row loop
                                        // below focuses by each row's stored NRowhandle value.
                                        viewAllocateDetails.FocusedRowHandle = i;
                                        MessageHelper.Show(string.Format("Total shares Delivery exceeds the actual delivery for {0}", client_name), "Qty Exceeded", gridAllocateDetails, gridAllocateDetails.Columns["NQTY"]);
                                        return;
                                    }
                                }
                            }
                        }
                        
                        // Rows are checked in order, and the first failing row is focused and
                        // stops the save, so only one problem is reported at a time.
                        for (int i = 0; i < gridAllocateDetails.VisibleRowCount; i++)
                        {
                            
                            client_code = (string)gridAllocateDetails.GetCellValue(i, "CCLIENTCODE");
                            client_name = (string)gridAllocateDetails.GetCellValue(i, "CCLIENTNAME");
                            var flag = ((string)gridAllocateDetails.GetCellValue(i, "CFLAG"));
                            var execdate = ((DateTime?)gridAllocateDetails.GetCellValue(i, "DEXECDATE"));
                            var rowhandle = ((int)gridAllocateDetails.GetCellValue(i, "NRowhandle"));
                            var depocode = (string)gridAllocateDetails.GetCellValue(i, "CDPCode");
                            var depoid = (string)gridAllocateDetails.GetCellValue(i, "CDPID");
                            if (string.IsNullOrWhiteSpace(client_code) || string.IsNullOrWhiteSpace(client_name))
                            {
                                viewAllocateDetails.FocusedRowHandle = i;
                                MessageHelper.Show("Client Code/Name cannot be left empty", "No Client Code/Name", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
                                return;
                            }
                            // A CFLAG of "1" is the transfer flag that the message calls Y, and
                            // such a row must carry a transfer date.
                            if (flag == "1" && execdate == null)
                            {
                                viewAllocateDetails.FocusedRowHandle = rowhandle;
                                MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem", gridAllocateDetails, gridAllocateDetails.Columns["DEXECDATE"]);
                                return;
                            }
                            // A DP code without a DP ID is rejected, but a DP ID without a DP code
                            // passes.
                            if (!string.IsNullOrWhiteSpace(depocode) && string.IsNullOrWhiteSpace(depoid))
                            {
                                viewAllocateDetails.FocusedRowHandle = rowhandle;
                                MessageHelper.Show("Dpid Cannot be left empty", "DPCode/Id Problem", gridAllocateDetails, gridAllocateDetails.Columns["CDPCode"]);
                                return;
                            }
                        }

                        //Checking the DPCode for client wise selection
                        if (cmbaccntselctn.SelectedIndex == 1 && string.IsNullOrWhiteSpace(param.DPCode))
                        {  
                            // In client-wise mode a blank param.DPCode stops the save, and focus
                            // goes to txtDpCd.
                            MessageHelper.Show("ISIN Code cannot be left blank", "No ISIN Code", txtDpCd);
                            return;
                        }

                        // param is wrapped in a one-item list so the header values travel in the
                        // same container as the allocation rows.
                        List<ScripWiseDematDetailsparam> param2 = new List<ScripWiseDematDetailsparam>() { param };
                        // ToList copies listallocategrid at this point, and that copy is what gets
                        // serialized.
                        var _lststlmmstr = listallocategrid.ToList();

                        // Nothing is uploaded when the allocation list is empty.
                        if (param2 == null || _lststlmmstr.Count == 0)
                        {
                            MessageHelper.Show("No Stock available for Insert", "Record Not Found");
                            return;
                        }
                        var paramAndACDetails = new ListContainerObj();
                        // The parameter list and the allocation rows are added together, so a
                        // single uploaded file carries both header and detail.
                        paramAndACDetails.AddCollection(param2, _lststlmmstr);

                        // The container is serialized first, then compressed, and the compressed
                        // bytes become the file content.
                        byte[] uploadData = ServerSerialization.Client.Serialize(paramAndACDetails);
                        byte[] compressed = DeCompressor.GetCompressedByteArray(uploadData);
                        var r = new Random();
                        // The name is a random number from 1 to 999999 followed by the UTC time of
                        // day with colons and dots removed, plus .txt. Example: 4821 at
                        // 10:15:30.1234567 gives 48211015301234567.txt.
                        string fileName = string.Format("{0}{1}", r.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                        // objUploader is a field, so the upload handlers can reach the same
                        // instance to detach themselves.
                        objUploader = new Uploader(fileName, compressed);

                        // Both handlers are attached before StartUpload, so neither event can fire
                        // unobserved.
                        objUploader.UploadError += objUploader_UploadError;
                        objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                        objUploader.StartUpload();
                        // IsLoading stays true until the upload error, upload completion or insert
                        // handler clears it.
                        IsLoading = true;
                    }
                    // Answering No empties the allocation grid, its list and the client list, so
                    // allocation starts over; any other answer leaves them as they were.
                    if (res == ErrorWindow.Result.No)
                    {
                        gridAllocateDetails.ItemsSource = null;
                        listallocategrid.Clear();
                        listgridclients = null;
                        listgridclients = new List<CLDetMasterSC>();
                    }
                }
                catch (Exception ex)
                {
                    // IsLoading is cleared here so the busy state ends whichever step threw.
                    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                    IsLoading = false;
                }
            }
        }

        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // After this handler detaches, another upload needs Save to attach it again; the
            // UploadError handler stays attached after a successful upload.
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            try
            {
                // The upload state is compared by its string name. Any state other than Uploaded
                // ends the busy state without calling the service.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    _proxy = ServiceFactory.CreateDayToDayClient();
                    _proxy.InsertScripDataCompleted += new EventHandler<DayToDayProxy.InsertScripDataCompletedEventArgs>(_proxy_InsertScripDataCompleted);
					// The service receives the uploaded file name, the exchange type, the
					// settlement text shown in leExchBookType and the transaction date; 809 and
					// null are passed as given.
					_proxy.InsertScripDataAsync(e.ItemInfo.Name.ToString(), param.ExchType, leExchBookType.DisplayText, Convert.ToDateTime(param.Trasdt), 809, null);
                }
                else
                {
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void _proxy_InsertScripDataCompleted(object sender, DayToDayProxy.InsertScripDataCompletedEventArgs e)
        {
            // A new delegate for the same target and method compares equal to the one added
            // earlier, so this removes that earlier subscription.
            _proxy.InsertScripDataCompleted -= new EventHandler<DayToDayProxy.InsertScripDataCompletedEventArgs>(_proxy_InsertScripDataCompleted);
            try
            {
                // Busy state ends before the error check, so a failed insert also releases the
                // window.
                IsLoading = false;

                // The reset below runs only when ErrorHandle lets the reply through; otherwise
                // param and the grids keep their values for another attempt.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    // All entry controls are disabled, then only the starting control for the mode
                    // in use is re-enabled below.
                    EnableDisableCntrls(false);
                    
                    if (cmbaccntselctn.SelectedIndex == 0)
                    {
                        dtShareio.IsEnabled = true;
                        MessageHelper.Show("Demat Details Successfully updated to Sql Server", "Successful", dtShareio);
                        // The fresh param keeps only session-level values: date, exchange item,
                        // selection, delivery check, exchange type, share date and file format.
                        // The next scrip therefore starts blank.
                        param = new ScripWiseDematDetailsparam()
                        { Trasdt = param.Trasdt, SelectedBseEXchItem = param.SelectedBseEXchItem, ChkcmbSelctn = param.ChkcmbSelctn, ChkDlvry = param.ChkDlvry, ExchType = param.ExchType, Sharedt = param.Sharedt, FileFormatType = param.FileFormatType };
                        _listDelSharesDtls.Clear();
                        gridScripDetails.ItemsSource = null;
                    }
                    else
                    {
                        txtReceivedfrm.IsEnabled = true;
                        MessageHelper.Show("Demat Details Successfully updated to Sql Server", "Successful", txtReceivedfrm);
                        // Client-wise mode also keeps the client, direct client, ISIN, depository
                        // and branch values, so the same client can receive another scrip without
                        // entering them again.
                        param = new ScripWiseDematDetailsparam()
                        { Trasdt = param.Trasdt, SelectedBseEXchItem = param.SelectedBseEXchItem, ChkcmbSelctn = param.ChkcmbSelctn, ChkDlvry = param.ChkDlvry, ExchType = param.ExchType, Sharedt = param.Sharedt, Code = param.Code, CName = param.CName, DirectCl = param.DirectCl, DirectName = param.DirectName, ISINCode = param.ISINCode, DPID = param.DPID, Preference = param.Preference, gvnDepo = param.gvnDepo, FileFormatType = param.FileFormatType, BrCd=param.BrCd };
                    }
                    // Both allocation check boxes are cleared together through a chained
                    // assignment.
                    chkaloctqty.IsChecked = chkautoalctn.IsChecked = false;
                    listallocategrid.Clear();

                    // The three cached code strings are emptied along with param, so no earlier
                    // code is carried into the next entry.
                    checkingdirectcl = CheckingClCd = CheckingScripCd = string.Empty;
                }
            }
            catch (Exception ex)
            {
		    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            // Only the error handler detaches here; FileUploadCompleted stays attached when an
            // upload fails.
            objUploader.UploadError -= objUploader_UploadError;
            try
            {
                IsLoading = false;
                MessageHelper.Show(e.Message);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// To enable or disable the controls in the window
        /// </summary>
        /// <param name="value">true: Enables the controls; false: disables the controls</param>
        private void EnableDisableCntrls(bool value)
        {
            // The transaction date, the settlement lookup and the grids are not toggled here;
            // other handlers control those.
            dtShareio.IsEnabled = value;
            cmbaccntselctn.IsEnabled = value;
            txtScripCd.IsEnabled = value;
            txtISINCd.IsEnabled = value;
            txtReceivedfrm.IsEnabled = value;
            txtDirectCl.IsEnabled = value;
            txtDpCd.IsEnabled = value;
            txtDPID.IsEnabled = value;
            cmbprfrnce.IsEnabled = value;
            cmbDepo.IsEnabled = value;
            txtqty.IsEnabled = value;
            txtDesc.IsEnabled = value;
            chkaloctqty.IsEnabled = value;
            chkautoalctn.IsEnabled = value;
        }

        //Checks the transaction date against the financial year and loads the settlements
        private void CallSettlement()
        {
            
            // The date is checked against the current company's start and end dates, and when that
            // check fails no settlement request is sent.
            if (!Helper.DateCheck(dttrasdate, dttrasdate, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true))
            {
                return; 
            }
            IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
			  // Settlements are requested for param.Trasdt, with the other arguments passed as
			  // fixed values.
			  loMainWebSrv.getSettlementmasterAsync(11, "", "", 0, Convert.ToDateTime(param.Trasdt), null);
        }

        private void loMainWebSrv_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            try
            {

                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                IsLoading = false;
                // Any reply clears the selected code and name and disables mode and scrip entry,
                // so a settlement has to be chosen again before those are used.
                cmbaccntselctn.IsEnabled = txtScripCd.IsEnabled = false;
                param.Code = param.CName = null;
                lytsettle.Header = string.Empty;
                CheckingScripCd = string.Empty;
                // The lookup is filled only when the reply has no error and its result decodes
                // into lstStlemntMstr; every other outcome empties and disables it.
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dttrasdate, "") && DeCompressor.Execute(e.Result, out lstStlemntMstr, true, "", ""))
                {
                    if (lstStlemntMstr.Count > 0)
                    {
                        leExchBookType.ItemsSource = lstStlemntMstr;
                        leExchBookType.IsEnabled = true;
                        leExchBookType.Focus();
                    }
                    else
                    {
                        leExchBookType.IsEnabled = false;
                        leExchBookType.ItemsSource = null;
                        leExchBookType.Text = string.Empty;
                        // BeginInvoke defers the focus change until the current handler has
                        // finished.
                        Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                    }
                }
                else
                {
                    leExchBookType.IsEnabled = false;
                    leExchBookType.ItemsSource = null;
                    leExchBookType.Text = string.Empty;
                    Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void _proxy_getSharesDematDetailsCompleted(object sender, DayToDayProxy.getSharesDematDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // The reply decodes into mContainer, and its first item holds the delivery rows.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out mContainer))
                {
                    _listDelSharesDtls = DeCompressor.Execute<List<Model.NotionalProfitLossDerEntity>>(mContainer[0].ListItem, "");
                    txtReceivedfrm.IsEnabled = true;
                    txtReceivedfrm.Focus();
                    // Once rows arrive, the date, settlement and share controls are locked, which
                    // fixes the context the rows belong to, and the client entry opens.
                    dttrasdate.IsEnabled = false;
                    leExchBookType.IsEnabled = false;
                    dtShareio.IsEnabled = false;

                    if (_listDelSharesDtls.Count > 0)
                    {
                        if (cmbaccntselctn.SelectedIndex == 0)
                        {
                            // Scrip-wise rows are listed per client, so the grid's first two
                            // columns are rebound to client fields; client-wise rows are listed
                            // per scrip.
                            param.CName = _listDelSharesDtls[0].ScripName; param.ISINCode = _listDelSharesDtls[0].ISINCode;
                            gridScripDetails.Columns[0].FieldName = "ClientCode"; gridScripDetails.Columns[0].Header = "Client Code";
                            gridScripDetails.Columns[1].FieldName = "ClientName"; gridScripDetails.Columns[1].Header = "Client Name";
                            gridScripDetails.ItemsSource = _listDelSharesDtls;
                        }
                        else
                        {
                            param.CName = _listDelSharesDtls[0].ClientName;
                            gridScripDetails.Columns[0].FieldName = "ScripCode"; gridScripDetails.Columns[0].Header = "Scrip Code";
                            gridScripDetails.Columns[1].FieldName = "ScripName"; gridScripDetails.Columns[1].Header = "Scrip Name";
                            gridScripDetails.ItemsSource = _listDelSharesDtls;
                            // In client-wise mode the depository, direct client and ISIN editors
                            // are locked once delivery rows exist.
                            txtDpCd.IsEnabled = txtDPID.IsEnabled = cmbprfrnce.IsEnabled = cmbDepo.IsEnabled = txtDirectCl.IsEnabled = txtISINCd.IsEnabled = false;
                        }
                    }
                    else
                    {
                        gridScripDetails.ItemsSource = null;
                    }
                }
                else
                    gridScripDetails.ItemsSource = null;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion ===========================================================================================

        #region Client Search Code Generation
        private void ClientColumnGenerator()
        {
            try
            {
                // Six pipe-separated strings each hold eight entries in the same order, and the
                // nth entry of every string describes the nth column. Example: CCLIENTCODE gets
                // header Client Code, width 80, type C, visible, no summary.
                lcFieldHeader = "Client Code|Client Name|Branch Code|Term Code|A/C Open Date|PAN Number|E-Mail|Mobile No.";
                lnColumnWidth = "80|250|120|120|120|180|180|150";
                lcDataType = "C|C|C|C|C|C|C|C";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|CTERMINALID|DACCOUNTOPENDON|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void clientUDS()
        {
            // The dialog's events are wired and its columns built before ShowDialog opens it.
            gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
            gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearch.Closed += new EventHandler(gcSearch_Closed);
            ClientColumnGenerator();
            gcSearch.ShowDialog();
        }

        private void _ClientProxy_getSearchClientCompleted(object sender, MasterProxy.getSearchClientCompletedEventArgs e)
        {
            try
            {
                _ClientProxy.getSearchClientCompleted -= _ClientProxy_getSearchClientCompleted;

                // The loading panel is hidden whenever the grid exists, even when the reply is an
                // error.
                if (gcSearch.GridControl != null)
                    gcSearch.GridControl.ShowLoadingPanel = false;

                List<getSearchData> lstgetSearchData = new List<getSearchData>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out lstgetSearchData))
                {
                    // Columns are cleared and rebuilt on each successful reply before the rows are
                    // shown.
                    gcSearch.Columns.Clear();
                    ClientColumnGenerator();
                    if (lstgetSearchData.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.ItemsSource = null;
                        return;
                    }
                    // Results are shown sorted by client name.
                    gcSearch.ItemsSource = lstgetSearchData.OrderBy(x => x.CCLIENTNAME);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // SelectedItem is read through an as cast, so an item of another type gives
                    // null.
                    getSearchData getSearchDt = gcSearch.GridControl.SelectedItem as getSearchData;
                    // In scrip-wise mode the pick fills SecondCode and CName2, which Save checks;
                    // in client-wise mode it fills Code and CName instead.
                    if (cmbaccntselctn.SelectedIndex == 0)
                    { param.SecondCode = getSearchDt.CCLIENTCODE; param.CName2 = getSearchDt.CCLIENTNAME; }
                    else
                    { param.Code = getSearchDt.CCLIENTCODE; param.CName = getSearchDt.CCLIENTNAME; }
                    // The dialog is hidden, not closed, after a pick.
                    gcSearch.Hide();
                    completedWork = false;
                    return;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion ===========================================================================================
    }
}
