/*
 * Handles the screen's asynchronous service traffic: objUploader_FileUploadCompleted takes an
 * uploaded file's name and, chosen by the OptionType string, sends it to one save or fetch call on
 * the main reports client (mClient) or the day-to-day client (_DayToDay), and the other handlers
 * receive those calls' results. Each branch attaches its completion handler and starts the call;
 * each handler first detaches itself, clears IsLoading, checks the service error and then shows a
 * message, fills grdTrnBook or saves a file. The methods share the fields IsLoading, mClient,
 * _DayToDay, mContainer, obj and OptionType. A handler that stays attached would run again on a
 * later call, so detaching it is part of every round trip.
 */
using AppControls;
using DevExpress.Office.Utils;
using DevExpress.Xpf.Charts.Native;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using FenraTo.DayToDayProxy;
using AppControls.Helpers;
using FenraTo.LDErrorWriter;
using FenraTo.MainReport;
using FenraTo.MainReportProxy;
using AppControls.UserControls;
using Microsoft.Win32;
using Model;
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Drawing.Design;
using System.Globalization;
using System.IO;
using System.ComponentModel.Design;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media.TextFormatting;
using System.Windows.Media.Effects;
using System.Windows.Media.Animation;
using System.Windows.Media.Converters;

namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        /// <summary>
        /// Receives the demat request register, sorts and filters it by the on-screen criteria,
        /// sets up the editable and date columns, and binds the result to grdTrnBook.
        /// </summary>
        private void mClient_getDematRequestRegisterCompleted(object sender, FenraTo.MainReportProxy.getDematRequestRegisterCompletedEventArgs e)
        {
            List<DematRequestSC> DemReq;
            try
            {
                // Detached on arrival so that attaching the handler again for the next request
                // leads to one call per completion, not two.
                mClient.getDematRequestRegisterCompleted -= new System.EventHandler<FenraTo.MainReportProxy.getDematRequestRegisterCompletedEventArgs>(this.mClient_getDematRequestRegisterCompleted);
                this.IsLoading = false;

                // Cleared first so that a failed decode cannot leave an earlier response in
                // mContainer.
                mContainer = null;
                // Continues only when the error check and the decode into mContainer both succeed;
                // if either fails, nothing is shown.
                if (DeCompressor.ErrorHandle(e.Error, "",null, "") == true && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mContainer, true, "", "") == true)
                {
                    // The first container's ListItem is decoded into the request list; this
                    // assumes the service returned at least one container.
                    this._DematReq = DeCompressor.Execute<List<DematRequestSC>>(mContainer[0].ListItem, "");
                    // A null or empty list ends at the "No data" message, and the Edit and Save
                    // buttons stay as they were.
                    if (_DematReq != null && _DematReq.Count > 0)
                    {
                        BtnBasic.EnableButton(ButtonType.Edit, true);
                        BtnBasic.EnableButton(ButtonType.Save, true);
                        // Default order is by request date; any selection other than the first in
                        // ccboOrderDataBy sorts the full list by scrip name instead.
                        DemReq = _DematReq.OrderBy(j => j.DREQUESTDATE).ToList();

                        if (ccboOrderDataBy.SelectedIndex != 0)
                        {
                            DemReq = _DematReq.OrderBy(j => j.CSCRIPNAME).ToList();
                        }

                        // Keeps only token numbers in the inclusive range tnTokenfrom to
                        // tnTokento; with 10 and 20, tokens 10, 15 and 20 stay and 21 is dropped.
                        if (!string.IsNullOrWhiteSpace(ntxtTokenfrom.Text) && !string.IsNullOrWhiteSpace(ntxtTokenfrom.Text)) DemReq = DemReq.Where(x => x.NTOKENNUMBER >= tnTokenfrom && x.NTOKENNUMBER <= tnTokento).ToList();
                        
                        // A blank status box means no status filter.
                        if (!string.IsNullOrWhiteSpace(ccboStatus.Text))
                        {
                            // Compared after upper-casing the displayed text, so a row passes only
                            // when CSTATUS equals that upper-case text exactly.
                            string lcStatus = ccboStatus.DisplayText.ToString().ToUpper();
                            DemReq = DemReq.Where(x => x.CSTATUS == lcStatus).ToList();
                        }

                        // Column 28 becomes a free-text editor of up to 300 characters; the mask
                        // allows upper-case letters, digits, space and the listed symbols, so
                        // lower-case letters cannot be typed.
                        grdTrnBook.Columns[28].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns[28].EditSettings = new TextEditSettings();
                        ((TextEditSettings)(grdTrnBook.Columns[28]).EditSettings).MaxLength = 300;
                        ((TextEditSettings)(grdTrnBook.Columns[28]).EditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        ((TextEditSettings)(grdTrnBook.Columns[28]).EditSettings).Mask = @"[A-Z 0-9'~!@#$%^*()_\-+={}:;./?]{1,300}";
                        // Column 29 uses StatusCombo as its editor with a 15-character limit and
                        // the same character set.
                        grdTrnBook.Columns[29].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns[29].EditSettings = StatusCombo;
                        ((TextEditSettings)(grdTrnBook.Columns[29]).EditSettings).MaxLength = 15;
                        ((TextEditSettings)(grdTrnBook.Columns[29]).EditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        ((TextEditSettings)(grdTrnBook.Columns[29]).EditSettings).Mask = @"[A-Z 0-9'~!@#$%^*()_\-+={}:;./?]{1,15}"; 
                        
                        // Column 9 shows dates as day/month/year.
                        grdTrnBook.Columns[9].EditSettings = new TextEditSettings();
                        grdTrnBook.Columns[9].EditSettings.DisplayFormat = "dd/MM/yyyy";
                        ((TextEditSettings)(grdTrnBook.Columns[9]).EditSettings).MaskUseAsDisplayFormat = true;
                        // A cell holding DateTime.MinValue counts as null and shows as blank
                        // instead of the minimum date.
                        grdTrnBook.Columns[9].EditSettings.NullValue = DateTime.MinValue;
                        grdTrnBook.Columns[9].EditSettings.NullText = string.Empty;

                        // Column 26 gets the same date display and blank-for-MinValue rule as
                        // column 9.
                        grdTrnBook.Columns[26].EditSettings = new TextEditSettings();
                        grdTrnBook.Columns[26].EditSettings.DisplayFormat = "dd/MM/yyyy";
                        ((TextEditSettings)(grdTrnBook.Columns[26]).EditSettings).MaskUseAsDisplayFormat = true;
                        grdTrnBook.Columns[26].EditSettings.NullValue = DateTime.MinValue;
                        grdTrnBook.Columns[26].EditSettings.NullText = string.Empty;

                        // The filtered, sorted list is bound as a new list, and focus moves to the
                        // grid's first column so editing can start at once.
                        grdTrnBook.ItemsSource = DemReq.ToList();
                        grdTrnBook.Focus();
                        grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                    }
                    else
                    {
                        // Reached when the decoded list is null or has no rows.
                        MessageHelper.Show("No data exist for the criteria selected by you", "No Data");
                    }
                }
            }
            catch (Exception Ex)
            {
                // Any exception ends loading and is written to the error log; the user sees no
                // message.
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the returned IPO allocation rows to grdTrnBook and opens the editor on the first
        /// column; an empty or failed result leaves the grid unchanged.
        /// </summary>
        private void _DayToDay_getipoallocationCompleted(object sender, FenraTo.DayToDayProxy.getipoallocationCompletedEventArgs e)
        {
            _DayToDay.getipoallocationCompleted -= new System.EventHandler<FenraTo.DayToDayProxy.getipoallocationCompletedEventArgs>(this._DayToDay_getipoallocationCompleted);
            this.IsLoading = false;
            // Reset before decoding so that stale rows are not shown if the decode fails.
            _ipoalloc = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") == true && DeCompressor.Execute<List<Model.getiopallocation>>(e.Result, out _ipoalloc, true, "", "") == true)
            {
                if (_ipoalloc != null && _ipoalloc.Count > 0)
                {
                    grdTrnBook.ItemsSource = _ipoalloc;
                    grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                    grdTrnBook.View.ShowEditor();
                }
            }
        }

        /// <summary>
        /// Starts the service call that matches OptionType once the file has uploaded, passing the
        /// uploaded item's name, or a field in one branch, as the file reference.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            this.objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
            // Loading is switched on here; every branch that stops early or makes no call switches
            // it off again itself.
            this.IsLoading = true;
            // A fresh main reports client is made on every upload, so handlers attached below
            // start on a clean client.
            this.mClient = ServiceFactory.CreateMainReportsClient();

            if(OptionType.Equals("brMarginPled2937"))
            {
                // Product code and type come from the product chosen in cboProduct.
                int lmprodcode = (this.cboProduct.SelectedItem as Model.GetProductMaster).NPRODUCTCODE;
                string lcprodtype = (this.cboProduct.SelectedItem as Model.GetProductMaster).CPRODTYPE;


                // With no settlement entity loaded, the upload stops with a message and no service
                // call.
                if (this._listSettlementEntity == null || this._listSettlementEntity.Count == 0)
                {
                    this.IsLoading = false;
                    MessageHelper.Show("No Exchange Booktype Selected");
                    
                }
                else
                {
                   // Exchange code, group code and name, VALLAN and operation are all taken from
                   // the entry chosen in cboSquareOffExch.
                   string lcExchcode = (this.cboSquareOffExch.SelectedItem as Model.getSettlementMaster).EXCHCODE;
                   string lcGroupcode = (this.cboSquareOffExch.SelectedItem as Model.getSettlementMaster).GROUPCODE;
                   int lnVallan = (this.cboSquareOffExch.SelectedItem as Model.getSettlementMaster).VALLAN;
                   string lcGroupname = (this.cboSquareOffExch.SelectedItem as Model.getSettlementMaster).GROUPNAME;
                   string lcOperation = (this.cboSquareOffExch.SelectedItem as Model.getSettlementMaster).OPERATION;

                   // Takes the first ten characters of the transaction date's string form and
                   // reads them as dd/MM/yyyy under en-GB, keeping only the day, month and year.
                   DateTime ltPayoutDate = DateTime.ParseExact(Convert.ToString(this.dtxtTransactionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                   // The save runs only with a non-blank exchange code, a non-blank group code and
                   // a positive VALLAN; otherwise loading is cleared and nothing is sent.
                   if (!string.IsNullOrWhiteSpace(lcExchcode) && !string.IsNullOrWhiteSpace(lcGroupcode) && lnVallan > 0)
                   {
                       this.IsLoading = true;
                       // The existing day-to-day client is reused when there is one.
                       if (this._DayToDay == null) this._DayToDay = ServiceFactory.CreateDayToDayClient();
                       this._DayToDay.OTPNonConfSqOffsaveCompleted += new System.EventHandler<FenraTo.DayToDayProxy.OTPNonConfSqOffsaveCompletedEventArgs>(_DayToDay_OTPNonConfSqOffsaveCompleted);
                       // This call passes the lcXmlFileName field as the file reference, not the
                       // uploaded item's name.
                       this._DayToDay.OTPNonConfSqOffsaveAsync(lcXmlFileName, lcprodtype, ltPayoutDate, lmprodcode, lcExchcode, lcGroupname, lcGroupcode, lnVallan, lcOperation);
                   }
                   else this.IsLoading = false;
                }
            }
            else if(OptionType.Equals("brGeneralDed2895"))
            {
               // The request carries the user's IP address and a source of "Branch" when OleClass
               // is true, else "H.O.".
               string lcIpAddress = CurrentUser.MyIpAddress;
               string lcSource = (CurrentUser.OleClass == true ? "Branch" : "H.O.");

               this._DayToDay = ServiceFactory.CreateDayToDayClient();
               this._DayToDay.saveSEBIMtfOTPCompleted += new System.EventHandler<FenraTo.DayToDayProxy.saveSEBIMtfOTPCompletedEventArgs>(_DayToDay_saveSEBIMtfOTPCompleted);
               this._DayToDay.saveSEBIMtfOTPAsync(e.ItemInfo.Name, lcIpAddress, lcSource);

            }
            else if (OptionType == "brShareRegis2198" || OptionType == "brMarginPled2886")
            {
                this.mClient.SaveDematReqRegisterCompleted += new System.EventHandler<FenraTo.MainReportProxy.SaveDematReqRegisterCompletedEventArgs>(mClient_SaveDematReqRegisterCompleted);
                // Sends the uploaded file with the transaction date and option type; the
                // completion handler also clears the grid for brMarginPled2886.
                this.mClient.SaveDematReqRegisterAsync(e.ItemInfo.Name,this.dtTransaction.DateTime,OptionType);
            }
            else if (OptionType == "brMISReports791" || OptionType == "brMISReports791~")
            {
                // An OutputIndex of 2 makes no call and only ends loading; any other index sends
                // the file with the copy count and output file name.
                if (this._PrintOptionsSC.OutputIndex != 2)
                {
                    this.mClient.getDosBasketCompleted += new System.EventHandler<FenraTo.MainReportProxy.getDosBasketCompletedEventArgs>(mClient_getDosBasketCompleted);
                    this.mClient.getDosBasketAsync(e.ItemInfo.Name, this.dtTransaction.DateTime, this._PrintOptionsSC.OutputIndex, this.lnCopies, this._PrintOptionsSC.cFileName, this.OptionType);
                }
                else this.IsLoading = false;
            }
            else if (OptionType == "brDematStock822")
            {
                // The start and end dates must pass Helper.DateCheck against the company's start
                // and end dates; if they fail, loading stops and no call is made.
                if (!Helper.DateCheck(this.dtStart, this.dtEnd, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true)) { this.IsLoading = false; return; }
                this._DayToDay = ServiceFactory.CreateDayToDayClient();
                this._DayToDay.setDeleteStockTransferCompleted += new System.EventHandler<FenraTo.DayToDayProxy.setDeleteStockTransferCompletedEventArgs>(this._DayToDay_setDeleteStockTransferCompleted);
                this._DayToDay.setDeleteStockTransferAsync(e.ItemInfo.Name);
            }
            else if (OptionType.Equals("brAddonUtili1304") || OptionType.Equals("brAddonUtili1415") || OptionType.Equals("brGeneralDed2895"))
            {
                // The service's text result is shown as it is by the completion handler.
                this.mClient.PoaTransferaddCompleted += new System.EventHandler<FenraTo.MainReportProxy.PoaTransferaddCompletedEventArgs>(this.mClient_PoaTransferaddCompleted);
                this.mClient.PoaTransferaddAsync(e.ItemInfo.Name, this.OptionType);
            }
            else if (this.OptionType.Equals("brDematStock829"))
            {
                // The flag is true only when cboMark's text contains the phrase "Transfer all Hold
                // shares to Beneficiary A/c".
                mClient.SaveAutoholdtransferAsync(e.ItemInfo.Name, this.dtTransaction.DateTime, this.cboMark.Text.Contains("Transfer all Hold shares to Beneficiary A/c"), this.dtStart.DateTime);
                mClient.SaveAutoholdtransferCompleted += new System.EventHandler<FenraTo.MainReportProxy.SaveAutoholdtransferCompletedEventArgs>(this.mClient_SaveAutoholdtransferCompleted);
            }
            else if (this.OptionType.Equals("brDematStock824") || this.OptionType.Equals("brSEBIInspec2620") || this.OptionType.Equals("brFirmIncorp2651") || this.OptionType.Equals("brFirmIncorp2652"))
            {
                // The parameter object is kept in the shared field obj; file name, option type and
                // transaction date are set for all four option types.
                this.obj = new ModBreakupParamSC();
                this.obj.tcXmlFile = e.ItemInfo.Name;
                this.obj.tcOptiontyp = this.OptionType;
                this.obj.tdTransactiondate = this.dtTransaction.DateTime;

                // Only brDematStock824 adds the transfer, execution and payout dates and the four
                // allocation flags.
                if (this.OptionType.Equals("brDematStock824"))
                {
                    this.obj.tdTrnasferdate = this.dtEndDate.DateTime;
                    this.obj.tdDoExecutiondt = this.dtStart.DateTime;
                    this.obj.tdPayoutdate = this.dtpayout.DateTime;
                    // Each flag is 1 when cboAutoall's text contains its phrase and 0 otherwise,
                    // so text naming several options sets several flags.
                    this.obj.tnAutoAllocateqty = (this.cboAutoall.Text.Contains("POA Transfer") ? 1 : 0);
                    this.obj.tnCDSLgrosspayin = (this.cboAutoall.Text.Contains("CDSL Gross Payin") ? 1 : 0);
                    this.obj.tnNSDLgrosspayin = (this.cboAutoall.Text.Contains("NSDL Gross Payin") ? 1 : 0);
                    this.obj.tnBeneficiaryTransfer = (this.cboAutoall.Text.Contains("Beneficiary Transfer") ? 1 : 0);
                }
                this.mClient.SaveAutointersettleinstCompleted += new EventHandler<FenraTo.MainReportProxy.SaveAutointersettleinstCompletedEventArgs>(mClient_SaveAutointersettleinstCompleted);
                this.mClient.SaveAutointersettleinstAsync(this.obj);
            }
            else if (OptionType.Equals("brSEBIInspec2621"))
            {
                this.obj = new ModBreakupParamSC();
                this.obj.tcXmlFile = e.ItemInfo.Name;
                this.obj.tcOptiontyp = OptionType;
                // tnAutoAllocateqty carries the selected index of chkIsFuClExcp, and
                // tnBeneficiaryTransfer is 1 when chkDel is checked, 0 when it is unchecked or
                // null.
                this.obj.tnAutoAllocateqty = this.chkIsFuClExcp.SelectedIndex;
                this.obj.tnBeneficiaryTransfer = this.chkDel.IsChecked.GetValueOrDefault() == true ? 1 : 0;
                this.mClient.SaveSebiExcepCompleted += new System.EventHandler<FenraTo.MainReportProxy.SaveSebiExcepCompletedEventArgs>(mClient_SaveSebiExcepCompleted);
                this.mClient.SaveSebiExcepAsync(this.obj);
                // The grid is emptied and Save is disabled while the call runs; the completion
                // handler enables Save again when rows come back.
                this.grdTrnBook.ItemsSource = null;
                this.BtnBasic.EnableButton(ButtonType.Save, false);
            }
            else if (OptionType.Equals("brCorporateB2678"))
            {
              
                // Resets the allocation list and stores the uploaded name in tcXmlFile, with an
                // empty scrip code.
                this._ipoalloc = new  List<Model.getiopallocation>();
                this.tcXmlFile = e.ItemInfo.Name;
                this.tcScripcode = string.Empty;
                // txtMarketrate is read as a number in the current culture; any other text stops the upload.
                double tnMarketrate;
                if (!double.TryParse(this.txtMarketrate.Text, out tnMarketrate)) { this.IsLoading = false; MessageHelper.Show("Enter a valid market rate"); return; }
              

                this._DayToDay.saveipoallocCompleted += new EventHandler<FenraTo.DayToDayProxy.saveipoallocCompletedEventArgs>(this._DayToDay_saveipoallocCompleted);
                // Exchange code, group code and VALLAN come from the selectstring entry, together
                // with the entry date and the parsed market rate.
                this._DayToDay.saveipoallocAsync(this.selectstring.EXCHCODE, this.selectstring.GROUPCODE, this.selectstring.VALLAN, this.tcScripcode, this.tcXmlFile, this.dtEntrydate.DateTime, tnMarketrate);
                              
            }
            else if (OptionType.Equals("brMarginPled2937"))
            {
                this._DayToDay = ServiceFactory.CreateDayToDayClient();
                this._DayToDay.getPoatoMarginPledgeCompleted += new System.EventHandler<FenraTo.DayToDayProxy.getPoatoMarginPledgeCompletedEventArgs>(_DayToDay_getPoatoMarginPledgeCompleted);
                this._DayToDay.getPoatoMarginPledgeAsync(System.DateTime.Today, "", "", System.DateTime.Today, "", "", 0, "brMarginPled2937", e.ItemInfo.Name);
            }
        }


        /// <summary>
        /// Ends loading, detaches itself, and shows either the service error or a save
        /// confirmation.
        /// </summary>
        private void _DayToDay_OTPNonConfSqOffsaveCompleted(object sender, FenraTo.DayToDayProxy.OTPNonConfSqOffsaveCompletedEventArgs e)
        {
            this.IsLoading = false;
            this._DayToDay.OTPNonConfSqOffsaveCompleted -= new System.EventHandler<FenraTo.DayToDayProxy.OTPNonConfSqOffsaveCompletedEventArgs>(_DayToDay_OTPNonConfSqOffsaveCompleted);
            if (e.Error != null)
            {
                MyMessageHelper.ShowError(e.Error);
            }
            else MessageHelper.Show("Record Saved successfully.", "Save", MsgBoxBtnType.Ok);
        }
        /// <summary>
        /// Ends loading, detaches itself, and shows either the service error or a save confirmation
        /// for the square-off save.
        /// </summary>
        private void DaytoDaySrv_setSebiMtfSqrOffCompleted(object sender, FenraTo.DayToDayProxy.setSebiMtfSqrOffCompletedEventArgs e)
        {
            this.IsLoading = false;
            this._DayToDay.setSebiMtfSqrOffCompleted -= new System.EventHandler<FenraTo.DayToDayProxy.setSebiMtfSqrOffCompletedEventArgs>(DaytoDaySrv_setSebiMtfSqrOffCompleted);
            if(e.Error != null)
            {
                MyMessageHelper.ShowError(e.Error);
            }
            else MessageHelper.Show("Record Saved successfully.", "Save", MsgBoxBtnType.Ok);
            
        }
        /// <summary>
        /// Receives the export content for brMarginPled2937, asks where to save it as a zip file,
        /// writes it there and offers to open it.
        /// </summary>
        private void _DayToDay_getPoatoMarginPledgeCompleted(object sender, FenraTo.DayToDayProxy.getPoatoMarginPledgeCompletedEventArgs e)
        {
            try
            {
                this._DayToDay.getPoatoMarginPledgeCompleted -= new System.EventHandler<FenraTo.DayToDayProxy.getPoatoMarginPledgeCompletedEventArgs>(_DayToDay_getPoatoMarginPledgeCompleted);
                this.IsLoading = false;
                // The grid's loading panel and myFlipper's timer are both stopped before the
                // result is checked, so they end even when the call failed.
                this.grdTrnBook.ShowLoadingPanel = false;

                mContainer = null;
                this.myFlipper.StopTimer();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") == true && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mContainer, true, "", "") == true)
                {
                    if (OptionType == "brMarginPled2937")
                    {
                        // The first container's ListItem holds the export content.
                        if (mContainer.Count > 0)
                        {
                            this.loExportFile = mContainer[0].ListItem;
                        }
                        // Null or zero-length content ends with a message and no save dialog.
                        if (this.loExportFile == null || this.loExportFile.Length == 0)
                        {
                            MessageHelper.Show("Export data does not exist");
                            return;
                        }

                        SaveFileDialog loSave = new SaveFileDialog();
                        loSave.DefaultExt = "*.Zip";
                        loSave.Filter = "All files (*.Zip)|*.Zip";
                        // The suggested name is the prefix "OTPNONCONFIRMATION_" plus the name
                        // from bllBase.getFileName() and a .zip extension.
                        string fileName = "OTPNONCONFIRMATION_" + bllBase.getFileName() + ".zip";
                        loSave.FileName = fileName;

                        // Cancelling the dialog writes nothing.
                        if (loSave.ShowDialog() == true)
                        {
                            // The content is written to the chosen file, and the writer is closed
                            // before the download message appears.
                            System.IO.BinaryWriter loWriter = new System.IO.BinaryWriter(loSave.OpenFile());
                            loWriter.Write(loExportFile);
                            loWriter.Close();
                            ErrorWindow.Result LnResult = MessageHelper.Show("File Downloaded Successfully", "Download File", MsgBoxBtnType.OkCancel);
                            // Choosing OK passes the saved path to DeCompressor.UnZipFileOpen;
                            // Cancel leaves the file as it is.
                            if (LnResult == ErrorWindow.Result.OK) DeCompressor.UnZipFileOpen(loSave.FileName);
                        }

                    }
                }
            }
            catch (Exception ex)
            {
               // Clears the loading panel and IsLoading and logs the exception, so a failed save
               // does not leave the screen busy.
               this.grdTrnBook.ShowLoadingPanel = false;
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// After the error check passes, disables Edit and shows the text the service returned, but
        /// only when that text is not blank.
        /// </summary>
        private void _DayToDay_saveSEBIMtfOTPCompleted(object sender, FenraTo.DayToDayProxy.saveSEBIMtfOTPCompletedEventArgs e)
        {
            this._DayToDay.saveSEBIMtfOTPCompleted -= new System.EventHandler<FenraTo.DayToDayProxy.saveSEBIMtfOTPCompletedEventArgs>(_DayToDay_saveSEBIMtfOTPCompleted);
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                BtnBasic.EnableButton(ButtonType.Edit, false);
                if (!String.IsNullOrWhiteSpace(e.Result)) MessageHelper.Show( e.Result);
            }
        }
        /// <summary>
        /// Shows a success message when there is no error, otherwise the error's message; an
        /// exception while showing it is only logged.
        /// </summary>
        private void _DayToDay_saveipoallocCompleted(object sender, FenraTo.DayToDayProxy.saveipoallocCompletedEventArgs e)
        {
            this.IsLoading = false;
            this._DayToDay.saveipoallocCompleted -= new System.EventHandler<FenraTo.DayToDayProxy.saveipoallocCompletedEventArgs>(_DayToDay_saveipoallocCompleted);

            try
            {
                if (e.Error == null)
                {
                    MessageHelper.Show( "IPO File Allocation Updated Successfully");
                }
              else
              {
                   MessageHelper.Show(e.Error.Message);
              }

            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Receives the list returned by the save; rows are bound to the grid with Save enabled
        /// again, and an empty list counts as a successful delete when chkDel is checked.
        /// </summary>
        private void mClient_SaveSebiExcepCompleted(object sender, FenraTo.MainReportProxy.SaveSebiExcepCompletedEventArgs e)
        {
            this.IsLoading = false;
            this.mClient.SaveSebiExcepCompleted -= new System.EventHandler<FenraTo.MainReportProxy.SaveSebiExcepCompletedEventArgs>(mClient_SaveSebiExcepCompleted);
            // Cleared before decoding so a failed decode leaves no old rows to bind.
            this._SubscribCharg = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") == true && DeCompressor.Execute<List<Model.ModSubCharStatus>>(e.Result, out this._SubscribCharg, true, "", "") == true)
            {
                if (this._SubscribCharg != null && this._SubscribCharg.Count > 0)
                {
                    BtnBasic.EnableButton(ButtonType.Save, true);
                    this.grdTrnBook.ItemsSource = this._SubscribCharg;
                    MessageHelper.Show("Save Successfully", "Save", this.grdTrnBook);
                    this.grdTrnBook.CurrentColumn = this.grdTrnBook.Columns[0];
                    // After binding, the first column gets focus and its editor opens.
                    this.grdTrnBook.View.ShowEditor();
                }
                else
                {
                    // With no rows and chkDel unchecked, no message is shown.
                    if (this.chkDel.IsChecked.GetValueOrDefault() == true) MessageHelper.Show("Delete Successfully", "Delete", this.grdTrnBook);
                }
            }
        }
        /// <summary>
        /// After the error check passes, empties both report grids and confirms the save.
        /// </summary>
        private void mClient_SaveAutointersettleinstCompleted(object sender, FenraTo.MainReportProxy.SaveAutointersettleinstCompletedEventArgs e)
        {
            this.IsLoading = false;
            this.mClient.SaveAutointersettleinstCompleted -= new System.EventHandler<FenraTo.MainReportProxy.SaveAutointersettleinstCompletedEventArgs>(mClient_SaveAutointersettleinstCompleted);

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                this.grdSebiClientStockReport.ItemsSource = null;
                this.grdSebiClientFinanceReport.ItemsSource = null;
                MessageHelper.Show("Save Successfully", "Save", this.dtTransaction);
            }
        }
        /// <summary>
        /// Shows a save confirmation only when the error check passes; nothing else on screen
        /// changes.
        /// </summary>
        private void mClient_SaveAutoholdtransferCompleted(object sender, FenraTo.MainReportProxy.SaveAutoholdtransferCompletedEventArgs e)
        {
            this.IsLoading = false;
            this.mClient.SaveAutoholdtransferCompleted -= new System.EventHandler<FenraTo.MainReportProxy.SaveAutoholdtransferCompletedEventArgs>(mClient_SaveAutoholdtransferCompleted);

            if (DeCompressor.ErrorHandle(e.Error, "", null, "")) MessageHelper.Show("Save Successfully", "Save", this.dtTransaction);
        }
        /// <summary>
        /// The service's result text is shown as the message once the error check passes.
        /// </summary>
        private void mClient_PoaTransferaddCompleted(object sender, FenraTo.MainReportProxy.PoaTransferaddCompletedEventArgs e)
        {
            this.IsLoading = false;
            this.mClient.PoaTransferaddCompleted -= new System.EventHandler<FenraTo.MainReportProxy.PoaTransferaddCompletedEventArgs>(mClient_PoaTransferaddCompleted);

            if(DeCompressor.ErrorHandle(e.Error, "", null, "")) MessageHelper.Show(e.Result);
        }
        /**************************Save data with XML call back*******************************/
        private void mClient_SaveDematReqRegisterCompleted(object sender, FenraTo.MainReportProxy.SaveDematReqRegisterCompletedEventArgs e)
        {
            // Detached first, then loading is cleared; the result text is shown only after the
            // error check passes.
            this.mClient.SaveDematReqRegisterCompleted -= new System.EventHandler<FenraTo.MainReportProxy.SaveDematReqRegisterCompletedEventArgs>(mClient_SaveDematReqRegisterCompleted);
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // Only brMarginPled2886 empties the grid after the save; brShareRegis2198 keeps
                // its rows.
                if (OptionType == "brMarginPled2886") this.grdTrnBook.ItemsSource = null;
                MessageHelper.Show(e.Result);
            }
        }
    }
}
