/*
 * Command handlers and asynchronous service callbacks for the transaction book screen, with
 * OptionType choosing which branch of most methods runs. CrudNavigation connects the toolbar
 * buttons to local commands. Those commands start service calls, uploads, file dialogs or popups.
 * Each callback shown detaches itself from its proxy event before doing any work, so the next call
 * through the same proxy does not fire a stale handler. Shared fields carry state between a
 * request and its callback: the proxies, the decoded lists, the uploader and IsLoading, which is
 * raised before some calls and cleared in their handlers.
 */
#pragma warning disable 1591

namespace FenraTo.MainReport.TransactionBook
{
    #region NameSpaces

    using AppControls;
    using FenraTo.AddonProxy;
    using FenraTo.DayToDayProxy;
    using FenraTo.LDErrorWriter;
    using FenraTo.MainReportProxy;
    using FenraTo.QueryDataProxy;
    using FenraTo.SystemSupportProxy;
    using Microsoft.Win32;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.ServiceModel;
    using System.Windows;
    using System.Windows.Controls;

    using DevExpress.Xpf.Controls;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Data;
    using DevExpress.Xpf.Docking;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.Printing;
    using DevExpress.Xpf.Ribbon;
    using DevExpress.Data.Filtering;
    using DevExpress.Xpf.Editors;
    #endregion

    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        /// <summary>
        /// Handles the FillBeneficaryChargesCompleted event of the loWebSrv control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="FenraTo.DayToDayProxy.FillBeneficaryChargesCompletedEventArgs"/> instance containing the event data.</param>
        private void loWebSrv_FillBeneficaryChargesCompleted(object sender, FillBeneficaryChargesCompletedEventArgs e)
        {
            // If _DayToDay is null the method returns at once, so the handler stays attached and
            // no combo is bound.
            if (this._DayToDay == null)
            {
                return;
            }

            // Detaching here pairs each subscription with exactly one callback; without it a
            // second FillBeneficaryCharges call would run this handler twice.
            this._DayToDay.FillBeneficaryChargesCompleted -= new EventHandler<FillBeneficaryChargesCompletedEventArgs>(this.loWebSrv_FillBeneficaryChargesCompleted);

            List<ListContainer> loCompressedEntity;
            // Binding goes ahead only when ErrorHandle reports no error and the outer result
            // decompresses into a container list. Each container's ListItem is compressed again
            // and is decoded separately below.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loCompressedEntity, true))
            {
                if (loCompressedEntity != null)
                {
                    // The container at position 1 holds narration rows and the one at position 2
                    // holds series rows; position 0 is not read here. The combo both shows and
                    // stores the CODE column.
                    this.cboNarration.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(loCompressedEntity[1].ListItem);
                    this.cboNarration.DisplayMember = "CODE";
                    this.cboNarration.ValueMember = "CODE";

                    this.cboSeriesCode.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(loCompressedEntity[2].ListItem);
                    this.cboSeriesCode.DisplayMember = "SERIESCODE";
                    this.cboSeriesCode.ValueMember = "SERIESCODE";

                    // Selecting the first series means the combo starts with a value instead of
                    // being blank.
                    cboSeriesCode.SelectedIndex = 0;
                }
            }
        }

        /// <summary>
        /// Handles the getProductMasterCompleted event of the SysSupportSrv control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="FenraTo.SystemSupportProxy.getProductMasterCompletedEventArgs"/> instance containing the event data.</param>
        private void SysSupportSrv_getProductMasterCompleted(object sender, getProductMasterCompletedEventArgs e)
        {
            // IsLoading is cleared before anything else, so the busy state ends even if the
            // binding below throws.
            this.IsLoading = false;
            // Detaches the handler so that a later product master request produces only one
            // callback.
            this.SysSupportSrv.getProductMasterCompleted -= new EventHandler<getProductMasterCompletedEventArgs>(this.SysSupportSrv_getProductMasterCompleted);
            try
            {
                // The combo is bound only when both calls return true.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<GetProductMaster>>(e.Result, out this._ProdMast))
                {
                    // The decoded list stays in _ProdMast for other members to use. The combo
                    // shows the product description but its value is the numeric product code.
                    this.cboProduct.ItemsSource = this._ProdMast;
                    this.cboProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                    this.cboProduct.ValueMember = "NPRODUCTCODE";
                    cboProduct.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                // Failures are only written to the error log, not shown to the user; the combo
                // keeps whatever source it had before.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles the getSettlementDetailsCompleted event of the objQuanevo control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs"/> instance containing the event data.</param>
        private void objQuanevo_getSettlementDetailsCompleted(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            // Loading ends and the handler detaches before decoding, mirroring the product master
            // callback.
            this.IsLoading = false;
            this.objService.getSettlementDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            try
            {
                // On success the decoded settlement master rows replace the contents of
                // _listSettlementEntity22.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<Model.getSettlementMaster>>(e.Result, out this._listSettlementEntity22, false))
                {
                    // The display column is set even when no rows survive the filter below.
                    cboSquareOffExch.DisplayMember = "EXCHGRPVal";
                    // Only rows whose GROUPCODE is "SQ" are kept. For example, rows coded SQ, NR
                    // and SQ leave two rows.
                    if (this._listSettlementEntity22.Count > 0) this._listSettlementEntity22 = this._listSettlementEntity22.Where(p => p.GROUPCODE.Equals("SQ")).ToList();
                    if (this._listSettlementEntity22.Count > 0)
                    {
                        // Only a request made with user state "Exch1" rebinds the square-off
                        // exchange combo. Other requests still update the fields that follow.
                        if (e.UserState.Equals("Exch1"))
                        {
                            cboSquareOffExch.ItemsSource = this._listSettlementEntity22;
                            cboSquareOffExch.SelectedIndex = 0;
                        }
                        // The first filtered row supplies the exchange, book type, settlement
                        // number and operation kept in fields for later requests.
                        this.tcExchange = this._listSettlementEntity22[0].EXCHCODE;
                        this.tcBookType = this._listSettlementEntity22[0].GROUPCODE;

                        this.tnSettlement = this._listSettlementEntity22[0].VALLAN;
                        this.tcOperation = this._listSettlementEntity22[0].OPERATION;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A checked New Format box enables the summary file option. Unchecked or indeterminate
        /// (null) both disable it and clear its tick, so a summary choice cannot remain selected
        /// while it is unavailable.
        /// </summary>
        private void chkNewFormat_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            bool? nn = this.chkNewFormat.IsChecked;
            if (nn == true)
            {
                this.chkSummFile.IsEnabled = true;
            }
            else
            {
                this.chkSummFile.IsEnabled = false;
                this.chkSummFile.IsChecked = false;
            }
        }

        /// <summary>
        /// Checks the role.
        /// </summary>
        private void CheckRole()
        {
            // The addon proxy is created once and pointed at app.Current_Url. Later role checks
            // reuse it.
            if (_AddonProxy == null)
            {
                this._AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress loRemoteAddress = new EndpointAddress(app.Current_Url);
                this._AddonProxy.Endpoint.Address = loRemoteAddress;
            }
            // A handler is attached on each call and the completion handler removes it, so
            // repeated checks do not stack callbacks.
            this._AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(this._AddonProxy_GetRolesDetailsCompleted);
            // OptionType is mapped to a role key; for example, "brFirmIncorp2651" sends
            // "STATEMASTER". Any option outside the six listed sends an empty string.
            this._AddonProxy.GetRolesDetailsAsync(OptionType == "brFirmIncorp2652" ? "STATEGST" : OptionType == "brFirmIncorp2651" ? "STATEMASTER" : OptionType == "brAddonUtili1304" ? "MARKPOATRANSFER" : OptionType == "brAddonUtili1415" ? "REINITIALIATIONDEMATID" : OptionType == "brSEBIInspec2621" ? "IMPSEBIEXCEPTCLIENTS" : OptionType == "brSEBIInspec2620" ? "EXCHANGECOLLATERAL" : "", string.Empty, string.Empty, null);
        }

        /// <summary>
        /// Checks the role.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="GetRolesDetailsCompletedEventArgs" /> instance containing the event data.</param>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // The handler detaches first so that the next CheckRole call gets a single callback.
            this._AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(this._AddonProxy_GetRolesDetailsCompleted);
            // A service error is shown to the user. A null or empty result does nothing, so the
            // buttons keep their current state.
            if (e.Error != null)
                AppControls.MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // For the six options that CheckRole maps, the first result item converted to bool
                // is stored in lOptionEnable. It enables or disables Import for brSEBIInspec2621
                // and Save for the other five.
                if (OptionType == "brAddonUtili1304" || OptionType == "brAddonUtili1415" || OptionType == "brFirmIncorp2651" || OptionType == "brFirmIncorp2652" || OptionType == "brSEBIInspec2621" || OptionType == "brSEBIInspec2620")
                {
                    this.lOptionEnable = Convert.ToBoolean(e.Result[0]);
                    if (OptionType == "brSEBIInspec2621")
                        BtnBasic.EnableButton(ButtonType.Import, Convert.ToBoolean(e.Result[0]));
                    else
                        BtnBasic.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
                }
                // The denial message appears for any option whose first result converts to false,
                // including options outside the list above.
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    AppControls.MessageHelper.Show("You do not have rights to access this option");
                }
            }
        }
        /// <summary>
        /// Handles the Validate event of the dtTransaction control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ValidationEventArgs"/> instance containing the event data.</param>
        private void dtTransaction_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                // Only option brCorporateB2678 reacts to a date change.
                if (OptionType.Equals("brCorporateB2678"))
                {
                    // A request is sent only when validation is raised by the value changing, not
                    // by other update sources.
                    if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
                    {
                        this.IsLoading = true;
                        // A new reports client is created for each change, and the picked date and
                        // OptionType go with the request. IsLoading stays raised until the
                        // callback runs.
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.getTransactionDetailsCompleted += new EventHandler<FenraTo.MainReportProxy.getTransactionDetailsCompletedEventArgs>(mClient_getTransactionDetailsCompleted);
                        mClient.getTransactionDetailsAsync(dtTransaction.DateTime, OptionType, i);
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Crud Navigation
        /// </summary>
        private void CrudNavigation()
        {
            // Each toolbar delegate must return bool. Most wrap a void command and return true,
            // while Settings, ClearData, SampleFile and Link return whatever their command
            // returns.
            this.BtnBasic.RefreshFunc = () => { this.BtnBasic_RefreshClick(null, null); return true; };
            this.BtnBasic.ExportToExcelFunc = () => { this.BtnBasic_ExcelClick(null, null); return true; };
            this.BtnBasic.ExportFunc = () => { this.Export(); return true; };
            this.BtnBasic.PrintFunc = () => { this.PrintClick(); return true; };
            this.BtnBasic.SaveFunc = () => { this.SaveClick(); return true; };
            this.BtnBasic.ImportFunc = () => { this.ImportClick(); return true; };
            this.BtnBasic.InfoFunc = () => { this.InfoClick(); return true; };
            this.BtnBasic.SettingsFunc = () => this.CommandSaveSetting();
            this.BtnBasic.SMSFunc = () => { this.fnSmsClick(); return true; };
            this.BtnBasic.ClearDataFunc = () => this.CommandClear();
            this.BtnBasic.SampleFileFunc = () => this.CommandSampleFile();
            this.BtnBasic.LinkFunc = () => this.CommandLink();
        }

        private bool CommandLink()
        {
            // The exchange text chooses the prefix: "BSE" gives "brSEBIInspec2871BSEAPI" and any
            // other text gives "brSEBIInspec2871API". tcXMLFileName is appended, and today's date
            // is passed.
            if (ccboExchOpApi.Text == "BSE") this.brSEBIInspec2871("brSEBIInspec2871BSEAPI" + tcXMLFileName, DateTime.Today);
            else this.brSEBIInspec2871("brSEBIInspec2871API" + tcXMLFileName, DateTime.Today);
            return true;
        }

        private bool CommandSampleFile()
        {
            // Only brCorporateB2678 offers a sample file. Every path returns true, so the toolbar
            // treats the click as handled.
            if (OptionType.Equals("brCorporateB2678"))
            {
                string fileName = string.Empty, delemiter = string.Empty;
                // A CDSL file is requested only when the DP28 box is ticked. CDSL without it, and
                // any other type, produce nothing.
                if (cboTransType.DisplayText == "CDSL" && chkdp28file.IsChecked == true)
                {
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    // The click is logged to option history under code 2678 before the file is
                    // requested.
                    _AddonProxy.OptionHistoryAsync("Day To Day", "General Decuction - IPO File Allocation - Sample File Clicked", 2678, null);
                    fileName = "IPO-File-Allocation-CDSL-DP28";
                    delemiter = "Tilde Delimited";
                    this.lSampleFileClk = true;
                    // A fresh client sends the request, with the control itself as user state, for
                    // the tilde-delimited CDSL DP28 allocation file. lSampleFileClk records that
                    // the click happened.
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    _AddonProxy.getSampleFilesAsync(fileName, delemiter, this);
                }
                else if (cboTransType.DisplayText == "NSDL")
                {
                    // For NSDL the flag is still set, but only a message is shown and no request
                    // is made.
                    this.lSampleFileClk = true;
                    AppControls.MessageHelper.Show("NSDL Sample File Not Found");
                }

            }
            return true;
        }

        private bool CommandClear()
        {
            // Calling the selection handler with null arguments resets the screen as if the
            // selection had changed. The selection combo is then unlocked and both grids are
            // emptied.
            this.cboSelection_SelectedIndexChanged(null, null);
            this.cboSelection.IsEnabled = true;
            this.grdTrnBook.ItemsSource = this.grdZoom.ItemsSource = null;
            return true;
        }

        /// <summary>
        /// To display message box process for send sms
        /// </summary>
        private void fnSmsClick()
        {
            // SMS is offered only after a refresh has bound data to the grid; otherwise the user
            // is told to refresh.
            if (grdTrnBook.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The click is logged under code 2892, with the shown date range in the text.
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - OTP Pledge Status - SMS Click" + " - From Date : " + dtTransaction.DisplayText + " To  " + dtToTransaction.DisplayText, 2892, null);
                // The popup is sized and configured with report code 1 and its confirm and cancel
                // buttons enabled before rows are added.
                this.gcSMS = new LDSendSMS();
                this.gcSMS.Width = 1060;
                this.gcSMS.Height = 600;
                this.gcSMS.nReportCode = 1;
                this.gcSMS.IsSizable = true;
                this.gcSMS.btnSrchCnfm.IsEnabled = true;
                this.gcSMS.btnSrchCncl.IsEnabled = true;
                this.gcSMS.btnSrchCnfm.IsChecked = false;
                this.gcSMS.GridControl.ShowLoadingPanel = true;

                // The grid source is cast to a list of pledge rows. Only rows with a non-empty
                // mobile, CSENDSMS equal to "Y" and a non-empty message are kept. Each becomes a
                // preselected SMSSEND row with a blank status, and the rows are ordered by client
                // name. A row with CSENDSMS "N" is dropped.
                _lcSortedList = ((List<ModPledgeReplLdgebalanceSC>)grdTrnBook.ItemsSource).Where(a => a.CMOBILE != "" && a.CSENDSMS == "Y" && a.CSMSMESSAGE != "").Select<ModPledgeReplLdgebalanceSC, SMSSEND>(a => new SMSSEND()
                {
                    CCLIENTCODE = a.CCLIENTCODE,
                    CCLIENTNAME = a.CCLIENTNAME,
                    CMOBILE = a.CMOBILE,
                    CMESSAGE = a.CSMSMESSAGE,
                    CSTATUS = "",
                    NSelect = true
                }).OrderBy(a => a.CCLIENTNAME).ToList<SMSSEND>();

                this.gcSMS.GridControl.ItemsSource = _lcSortedList;
                // The field is cleared once the popup grid holds the list; the grid keeps its own
                // reference.
                _lcSortedList = null;
                this.gcSMS.GridControl.ShowLoadingPanel = false;
                this.gcSMS.ShowDialog();
            }
            else
            {
                AppControls.MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
            }
        }
        /// <summary>
        /// Imports the click.
        /// </summary>
        private void ImportClick()
        {
            // Nothing happens unless the user answers Yes to the confirmation.
            ErrorWindow.Result loResult = AppControls.MessageHelper.Show("Do you want to Import record ?", "Import Record ", MsgBoxBtnType.YesNo);
            if (loResult == ErrorWindow.Result.Yes)
            {
                // The list is reset on every import, so codes from an earlier file are not carried
                // over.
                _SubscribCharg = new List<ModSubCharStatus>();

                OpenFileDialog objDialog = new OpenFileDialog();
                // The file dialog accepts only a single .csv file.
                objDialog.Filter = "(*.csv)|*.csv";
                objDialog.Multiselect = false;
                if (objDialog.ShowDialog() == true)
                {
                    System.IO.StreamReader objStrmReader = new System.IO.StreamReader(objDialog.OpenFile());
                    string loFileContent = string.Empty;
                    while (!objStrmReader.EndOfStream)
                    {
                        string lcCurLine = objStrmReader.ReadLine();
                        if (lcCurLine == null)
                        {
                            AppControls.MessageHelper.Show("This is not a valid file", "Error");
                            return;
                        }
                        else
                        {

                            // Only the first comma-separated column is read, trimmed, as the
                            // client code. Lines with a blank first column are skipped. For
                            // example, "A123, John" gives "A123".
                            string[] lcValues = lcCurLine.Split(',');
                            if (!string.IsNullOrWhiteSpace(lcValues[0].Trim()))
                            {
                                _SubscribCharg.Add(new ModSubCharStatus() { CCLIENTCODE = lcValues[0].Trim() });
                            }
                        }
                    }

                    byte[] TypesExecCompress = null;
                    string loQueryId = string.Empty;
                    if (_SubscribCharg != null && _SubscribCharg.Count > 0)
                    {
                        // Duplicate codes are removed, keeping the first occurrence; for example,
                        // A1, B2, A1 become A1, B2. The list is then compressed to bytes.
                        List<ModSubCharStatus> _DupRemovedList = _SubscribCharg.GroupBy(p => new { p.CCLIENTCODE })
                            .Select(g => g.First()).ToList();
                        TypesExecCompress = DeCompressor.ExecuteCompressInByte<List<ModSubCharStatus>>(_DupRemovedList);
                        // The upload name gets a GUID so that separate imports do not overwrite
                        // each other on the server.
                        loQueryId = "SebiExcp_" + Guid.NewGuid() + ".txt";

                    }
                    else
                    {
                        // An empty import stops here with a message, and no upload starts.
                        AppControls.MessageHelper.Show("No data found for Import", "No Data", grdTrnBook);
                        return;
                    }
                    if (TypesExecCompress != null && !string.IsNullOrWhiteSpace(loQueryId))
                    {
                        // IsLoading stays raised until the uploader's completion or error handler
                        // runs.
                        this.IsLoading = true;
                        objUploader = new FenraTo.Uploader(loQueryId, TypesExecCompress);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(this.objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
            }

        }


        /// <summary>
        /// Exports this instance.
        /// </summary>
        private void Export()
        {
            // These two options log the export click to option history first. brMainReport2317
            // logs under code 2490.
            if (OptionType.Equals("brMarginPled2892"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - OTP Pledge Status - Export Click", 2892, null);
            }

            if (OptionType.Equals("brMainReport2317"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "SEBI Qtrly Release Report - SEBI Qtrly Detail Report - Export Click", 2490, null);
            }

            // After logging, only one export branch runs, chosen by OptionType.
            if (this.OptionType == "brSEBIInspec2871")
            {
                this.brSEBIInspec2871("brSEBIInspec2871Export" + tcXMLFileName, System.DateTime.Today);
            }
            else if (this.OptionType == "brAddonUtili2892")
            {
                // loExportFile must already hold bytes from an earlier load; otherwise the user is
                // told there is nothing to export.
                if (this.loExportFile == null || this.loExportFile.Length == 0)
                {
                    AppControls.MessageHelper.Show("Export data does not exist");
                }
                else
                {
                    SaveFileDialog loSaveFileDialog = new SaveFileDialog();
                    loSaveFileDialog.DefaultExt = "*.Zip";
                    loSaveFileDialog.Filter = "All files (*.Zip)|*.Zip";
                    string ldate = FenraTo.bllBase.getFileName();
                    // The suggested name is "OTP_" plus the value from getFileName, with a .zip
                    // extension.
                    loSaveFileDialog.FileName = "OTP_" + ldate + ".zip";

                    if (loSaveFileDialog.ShowDialog() == true)
                    {
                        // The bytes are written as they are, and the writer is closed before the
                        // user is asked to confirm. Answering OK opens the saved file through
                        // UnZipFileOpen.
                        BinaryWriter loBinWrtr = new BinaryWriter(loSaveFileDialog.OpenFile());
                        loBinWrtr.Write(this.loExportFile);
                        loBinWrtr.Close();
                        ErrorWindow.Result Resultexe = AppControls.MessageHelper.Show("File Downloaded Successfully", "Download File", MsgBoxBtnType.OK);

                        if (Resultexe == ErrorWindow.Result.OK)
                            DeCompressor.UnZipFileOpen(loSaveFileDialog.FileName);
                    }
                }
            }
            else if (this.OptionType == "brMarginPled2937")
            {
                this.otpnonconfirmationexport();
            }
            else
            {
                // The fallback runs only when _SebiFlushClient has items and the flush-out grid is
                // bound.
                if (this._SebiFlushClient.Count > 0 && this.grdFlushOutClient.ItemsSource != null)
                {
                    this.ModSebiFlushClientTemp = new List<ModSebiFlushClient>();
                    // Rows are collected by walking row handles from 0 to VisibleRowCount minus 1.
                    // Only the rows the grid currently shows are sent to the PDF request.
                    for (int i = 0; i < this.grdFlushOutClient.VisibleRowCount; i++)
                    {
                        ModSebiFlushClient _SebiFlushClient = this.grdFlushOutClient.GetRow(i) as ModSebiFlushClient;
                        this.ModSebiFlushClientTemp.Add(_SebiFlushClient);
                    }
                    this.IsLoading = true;
                    mClient = ServiceFactory.CreateMainReportsClient();
                    mClient.getBouncedRecordsPDFCompleted += new EventHandler<FenraTo.MainReportProxy.getBouncedRecordsPDFCompletedEventArgs>(mClient_getBouncedRecordsPDFCompleted);
                    mClient.getBouncedRecordsPDFAsync(this.ModSebiFlushClientTemp);
                }
            }
        }
        /// <summary>
        /// Otpnonconfirmationexports this instance.
        /// </summary>
        private void otpnonconfirmationexport()
        {
            byte[] TypesExecCompress = null;
            // Four answers are possible. Yes uploads the data, No clears the grid, and Cancel
            // re-enables Print. Any other result, such as Save, does nothing.
            ErrorWindow.Result loResult = AppControls.MessageHelper.Show("Do you want to Export?", "OTP Non-Confirmation Square off", MsgBoxBtnType.YesNoCancelSave);
            if (loResult == ErrorWindow.Result.Yes)
            {

                // Rows marked with ROWSTATE "U" are sent when any exist; otherwise every grid row
                // is sent. For example, three rows with one "U" send just that row, and its name
                // starts with an underscore: "_OtpNonConfirmationsqoff_".
                List<getotpnonconfirmationsqoff> _modmarginpledgersv1dataentity = ((List<getotpnonconfirmationsqoff>)grdTrnBook.ItemsSource).Where(row => row.ROWSTATE == "U").ToList();
                if (_modmarginpledgersv1dataentity != null & _modmarginpledgersv1dataentity.Count > 0)
                {
                    this.IsLoading = true;
                    lcXmlFileName = "_OtpNonConfirmationsqoff_" + Guid.NewGuid() + ".zip";
                    TypesExecCompress = ServerSerialization.Client.Serialize(_modmarginpledgersv1dataentity);
                }
                else
                {
                    List<getotpnonconfirmationsqoff> _grditemsource = (List<getotpnonconfirmationsqoff>)grdTrnBook.ItemsSource;
                    this.IsLoading = true;
                    lcXmlFileName = "OtpNonConfirmationsqoff_" + Guid.NewGuid() + ".zip";
                    TypesExecCompress = ServerSerialization.Client.Serialize(_grditemsource);
                }
                // The serialized rows are compressed before being handed to the uploader under the
                // GUID name.
                byte[] compressedQuery = DeCompressor.GetCompressedByteArray(TypesExecCompress);
                this.objUploader = new FenraTo.Uploader(this.lcXmlFileName, compressedQuery);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(this.objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
            else if (loResult == ErrorWindow.Result.No)
            {
                grdTrnBook.ItemsSource = null;
            }
            else if (loResult == ErrorWindow.Result.Cancel)
            {
                BtnBasic.EnableButton(ButtonType.Print, true);
            }
        }
        /// <summary>
        /// This callback ends the loading state and offers to open the downloaded file once the
        /// user presses OK.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            this.IsLoading = false;

            // Let the user know it worked.
            ErrorWindow.Result Result = AppControls.MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OK);

            if (Result == ErrorWindow.Result.OK)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        private void InfoClick()
        {
            // Only the flag is set here. The rows it refers to are built by ShortCutBind.
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Holds the popup shortcut keys in a separate method
        /// </summary>
        private void ShortCutBind()
        {
            // The shortcut list is rebuilt from scratch on every call, so no entries are
            // duplicated.
            this.lstShortcutInfo = new List<tbllds>();
            // The Excel row is listed for every option except brSEBIInspec2621.
            if (this.OptionType != "brSEBIInspec2621")
                this.lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            // Print is listed only when not zoomed, and only for options other than the four
            // excluded ones.
            if (!IsZoomClick)
                if (OptionType != "brFirmIncorp2651" && OptionType != "brAddonUtili1304" && OptionType != "brAddonUtili1415" && OptionType != "brSEBIInspec2621")
                    this.lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            this.lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            // Zoom shortcuts depend on the option. brMainReport485 alone lists three keys: F2, F8
            // and F9.
            if (OptionType.Equals("brMISReports583") || OptionType.Equals("brMainReport485") || OptionType.Equals("brSpanMargin1154") || OptionType.Equals("brSpanMargin1156"))
            {
                if (OptionType == "brMISReports583")
                {
                    this.lstShortcutInfo.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "F2", STr3 = "Zoom to New Window" });
                }
                else if (OptionType.Equals("brMainReport485"))
                {
                    this.lstShortcutInfo.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "F2", STr3 = "Scrip Code" });
                    this.lstShortcutInfo.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "F8", STr3 = "Bought Code" });
                    this.lstShortcutInfo.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "F9", STr3 = "Sold Code" });
                }
                else if (OptionType.Equals("brSpanMargin1154"))
                {
                    this.lstShortcutInfo.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "F2", STr3 = "Client Code" });
                }
                else if (OptionType.Equals("brSpanMargin1156"))
                {
                    this.lstShortcutInfo.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "F2", STr3 = "Scrip Code" });
                }
            }
            // STr4 carries the role key for the Save row; for example, brDematStock829 shows
            // "AUTOHOLDDELIVERIES". For the options CheckRole also maps, such as brFirmIncorp2651
            // with "STATEMASTER", the keys match.
            if (OptionType == "brShareRegis2198" || OptionType == "brDematStock829" || OptionType == "brAddonUtili1304")
                this.lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = (OptionType == "brShareRegis2198" ? "CHANGEDELIVERYREQUESTSTATUS" : OptionType == "brDematStock829" ? "AUTOHOLDDELIVERIES" : OptionType == "brAddonUtili1304" ? "MARKPOATRANSFER" : string.Empty) });
            if (OptionType == "brDematStock822")
                this.lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "DEMATUPDATE / DEMATDELETE" });
            if (OptionType.Equals("brDematStock824"))
                this.lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "INTERSETTLESTOCKTRANSFERAUTO" });
            if (OptionType.Equals("brSEBIInspec2620"))
                this.lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "EXCHANGECOLLATERAL" });
            if (OptionType == "brFirmIncorp2651")
                this.lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "STATEMASTER" });
            if (OptionType == "brFirmIncorp2652")
                this.lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "STATEGST" });
            if (OptionType == "brAddonUtili1415")
                this.lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "REINITIALIATIONDEMATID" });
            // For brCorporateB2678 the row has empty text columns and only the "AUTOTRADEUPLOAD"
            // key.
            if (OptionType.Equals("brCorporateB2678"))
                this.lstShortcutInfo.Add(new tbllds { STr1 = "", STr2 = "", STr3 = "", STr4 = "AUTOTRADEUPLOAD" });
            if (OptionType == "brSEBIInspec2621")
                this.lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import", STr4 = "IMPSEBIEXCEPTCLIENTS" });
            // The finished list is handed to the shortcut grid in one call, with true as the
            // second argument.
            ShortcutKeyInfo.FillGrid(this.lstShortcutInfo, true);
        }
    }
}
#pragma warning restore 1591
