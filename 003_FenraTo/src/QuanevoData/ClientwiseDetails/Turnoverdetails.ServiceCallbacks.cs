/*
 * Handles the results of the asynchronous service calls made by the turnover and SEBI MTF screen,
 * and wires its action-bar buttons. Most callbacks first detach themselves from the proxy event
 * and clear the loading flag. They then run the success path only when DeCompressor.ErrorHandle
 * returns true, unpack the compressed result, and bind it to grids, combo boxes or a browse tab,
 * choosing the branch from the UserState token sent with the call ("TurnoverGrid", "Grid", "Brow",
 * "Ok", "UDS"). Progress messages from the duplex report service update the _EmailLogStatus rows.
 * For Email output those rows are serialized, compressed and uploaded, and the MIS service is
 * asked to insert the email log only after the upload reports "Uploaded". The callbacks share form
 * fields such as _listClients, _TurnoverGrid, mBROWGenrater, objUploader and IsOKClick.
 */
using AppControls;
using DevExpress.Xpf.Controls;
using Model;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using FenraTo.MISReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using ServerSerialization;
using Serialization;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Management;
using System.Resources;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    /// <summary>
    /// Interaction logic for Turnoverdetails.xaml
    /// </summary>
    public partial class Turnoverdetails : BaseControl, IBaseControl
    {

        #region BatchPDF Progress Duplex
        /// <summary>
        /// This event fires when the PDF batchreport generation progress is changed. This event will get initiated once Number of PDF report generated is updated
        /// Avoiding Http Timeout exception
        /// </summary>
        void _loReportProgressServiceClient_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            // The loading panel is raised again on every progress message, so it stays visible
            // while batch generation is still running.
            base.StartLoadingPanel("Loading");
            Model.ReportStatusByre mModReportStatus = e.ReportStatusn;
            // ClientDetails carries a serialized List<ReportStatus>; the direct cast throws if the
            // payload deserializes to any other type.
            List<ReportStatus> mList = (List<ReportStatus>)Server.Deserialize(mModReportStatus.ClientDetails);

            foreach (var item in mList)
            {
                // Rows are matched on client code and on the status date formatted with dashes as
                // day-month-year, so DTRANSACTIONDATE in the grid must use that same text form.
                // Each match makes one StatusUpdate call over the full _EmailLogStatus list,
                // passing the item's status and a completion message chosen by the output combo.
                _EmailLogStatus.Where(a => a.CCLIENTCODE == item.sGroupBy && a.DTRANSACTIONDATE == item.DtDate.ToString("dd-MM-yyyy")).Select(Y => Y).ToList().ForEach(a => DuplexExpStatus.StatusUpdate(_EmailLogStatus, item.Status, ReportClientDematConf.ccboOutput.Text == "Email" ? "Send Email Completed" : "PDF File Generation Completed"));
            }
            // Runs after every progress message, so each message uploads the whole current list
            // again, not just the rows it changed.
            if (ReportClientDematConf.ccboOutput.Text == "Email") InsertEmailLog(_EmailLogStatus);
        }

        /// <summary>
        /// Converts the grid rows into EmailLogger records and sends them to the server as an
        /// uploaded file instead of in the call itself; the insert finishes in
        /// objUploader_FileUploadCompletedForInsertMail.
        /// </summary>
        private void InsertEmailLog(List<EmailLogGrid> mList)
        {
            List<EmailLogger> mModlogger = new List<EmailLogger>();
            // Builds one logger record per grid row. CSENDSTATUS maps "Success" to "Y", "Failed"
            // to "N" and every other value to "C". Dates here use slashes, unlike the dashed
            // format used for matching in the progress handler. The transaction date comes from
            // the dtTrans control for all rows, not from each row.
            mModlogger = mList.Select(a =>
                                new EmailLogger
                                {
                                    CCATEGORY = "SebiMtf",
                                    CCLIENTCODE = a.CCLIENTCODE,
                                    CENTRYID = "",
                                    CFILENAME = a.FILENAME,
                                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                                    CREADSTATUS = "N",
                                    CREADTIME = "",
                                    CREPORTCODE = "RPT-000027",
                                    CSENDER = CurrentUser.Userid,
                                    CSENDSTATUS = (a.CSENDSTATUS == "Success" ? "Y" : a.CSENDSTATUS == "Failed" ? "N" : "C"),
                                    CVERIFY = "",
                                    DMAILERDATE = DateTime.Today.ToString("dd/MM/yyyy"),
                                    DREADDATE = "",
                                    DSENDDATE = DateTime.Today.ToString("dd/MM/yyyy"),
                                    DTRANSACTIONDATE = dtTrans.DateTime.ToString("dd/MM/yyyy"),
                                    CEMAIL = a.CEMAIL,
                                    CEMAILCC = a.CEMAILCC,
                                    CEMAILBCC = a.CEMAILBCC
                                }).ToList();
            // The generated name becomes e.ItemInfo.Name in the completion handler, which passes
            // it to InsertEmailLogAsync so the server can find the file.
            string FileName = bllBase.getFileName() + ".txt";
            // The list is serialized first and then compressed, so anything reading the file has
            // to decompress before it deserializes.
            byte[] mSerliaze = ServerSerialization.Client.Serialize(mModlogger);
            byte[] compressed = DeCompressor.GetCompressedByteArray(mSerliaze);
            // objUploader is a single field that each call replaces, so the handlers below attach
            // to the new instance only.
            objUploader = new Uploader(FileName, compressed);
            // Both handlers are attached before StartUpload, so an error or completion raised
            // early by the upload is not missed.
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompletedForInsertMail);
            objUploader.StartUpload();
        }
        /// <summary>
        /// Clears loading and shows the uploader's message. Only the error handler is detached
        /// here; the completion handler stays attached to that uploader.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            base.IsLoading = false;
            MessageHelper.Show(e.Message);
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
        }
        void objUploader_FileUploadCompletedForInsertMail(object sender, UploadItemEventArgs e)
        {
            // The state is compared by its text. Any state other than "Uploaded" is ignored and
            // leaves the handler attached, so a later completion event from the same uploader can
            // still trigger the insert.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompletedForInsertMail);
                // A fresh MIS client is created for each insert. No completion handler is attached
                // in this method, so nothing here observes the result of InsertEmailLogAsync.
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.InsertEmailLogAsync(bllBase.getDownloadPath(), e.ItemInfo.Name);
            }
        }
        void _loReportProgressServiceClient_getSebiMtfCompleted(object sender, FenraTo.ReportProgressDuplexProxy.getSebiMtfCompletedEventArgs e)
        {
            // Detaching first keeps this handler from running twice if the shared duplex client is
            // reused for another request.
            _loReportProgressServiceClient.getSebiMtfCompleted -= new EventHandler<FenraTo.ReportProgressDuplexProxy.getSebiMtfCompletedEventArgs>(_loReportProgressServiceClient_getSebiMtfCompleted);
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // Only the "Entire PDF" output offers a download. For other outputs the callback
                // ends here, with loading already cleared above.
                if (ReportClientDematConf.ccboOutput.DisplayText == "Entire PDF")
                {
                    // Ok opens the save dialog; Cancel only clears the loading flag in the else
                    // branch.
                    var result = MessageHelper.Show("PDF Exported successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkCancel);
                    if (result == ErrorWindow.Result.Ok)
                    {
                        try
                        {
                            DownloadEngine = new DownloadEngine();
                            DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                            // The same zip name is used as the dialog's default file name and as
                            // the name DownloadReportFile asks the server for.
                            string Name = e.Result.ZipName + ".zip";
                            fileDialog = new SaveFileDialog();
                            fileDialog.DefaultFileName = Name;
                            // ShowDialog returns a nullable bool, and only true continues. If the
                            // user dismisses the dialog nothing else happens, and loading stays
                            // off as set above.
                            bool? mResult = fileDialog.ShowDialog();
                            if (mResult == true)
                            {
                                // The stream opened from the user's chosen path, and the dialog
                                // itself, are handed to the engine so it can write the downloaded
                                // bytes into that file.
                                DownloadEngine.fileStream = fileDialog.OpenFile();
                                DownloadEngine.fileDialog = fileDialog;
                                DownloadEngine.DownloadReportFile(Name, fileDialog.FileName);
                                // The panel is raised after the download starts and is cleared in
                                // DownloadEngine_DownloadFileCompleted.
                                base.StartLoadingPanel("Downloading Files..");
                            }
                        }
                        catch (Exception mEx)
                        {
                            // Any exception from creating the dialog, opening the file or starting
                            // the download is shown to the user and clears the loading state.
                            base.IsLoading = false;
                            MessageHelper.Show(mEx.Message, "Error");
                        }
                    }
                    else
                    {
                        base.IsLoading = false;
                    }
                }
            }
        }
        /// <summary>
        /// Runs when the engine finishes writing the file and receives the downloaded path.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            base.IsLoading = false;
            var result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkCancel);

            // Choosing Cancel in this OkCancel box passes the downloaded path to
            // DeCompressor.UnZipFileOpen; Ok just closes the message.
            if (result == ErrorWindow.Result.Cancel)
            {
                DeCompressor.UnZipFileOpen(DownloadFile);
            }
        }
        #endregion

        #region Print
        void mClient_getDosClientTurnplusbrokCompleted(object sender, getDosClientTurnplusbrokCompletedEventArgs e)
        {
            base.IsLoading = false;
            mClient.getDosClientTurnplusbrokCompleted -= new EventHandler<getDosClientTurnplusbrokCompletedEventArgs>(mClient_getDosClientTurnplusbrokCompleted);
            // A null result shows a no-data message tied to dtStart, passed as the third argument.
            // An empty, non-null list prints nothing and shows no message.
            if (e.Result != null)
            {
                // Maps the print output choice to a print code: index 0 gives 1, index 1 gives 2
                // (PDF), and any other index gives 4.
                int PrintOp = (_PrintOptionsSC.OutputIndex == 0 ? 1 :
                               _PrintOptionsSC.OutputIndex == 1 ? 2 : 4);
                // Each result can mix zipped and plain entries. PDF output prints only names
                // containing ".zip", and every other output prints only names without it.
                foreach (clsZipFile item in e.Result)
                {
                    if (PrintOp == 2)//PDF
                    {
                        if (item.ZipName.Contains(".zip"))
                            PrintFactory.PrintData(item.ZipName, item.ZipStream, PrintOp, null, true);
                    }
                    else
                    {
                        if (!item.ZipName.Contains(".zip"))
                            PrintFactory.PrintData(item.ZipName, item.ZipStream, PrintOp, null, true);
                    }
                }
            }
            else
                MessageHelper.Show("No Data Exist", "No Data", dtStart);
        }
        void mClient_getClientTurnplusbrokCompleted(object sender, getClientTurnplusbrokCompletedEventArgs e)
        {
            base.IsLoading = false;
            // The browse grid's loading panel is turned off before the error check, so error and
            // exception paths do not leave it spinning.
            mBROWGenrater.GridControl.ShowLoadingPanel = false;
            mClient.getClientTurnplusbrokCompleted -= new EventHandler<getClientTurnplusbrokCompletedEventArgs>(mClient_getClientTurnplusbrokCompleted);
            List<clsZipFile> mList = null;
            try
            {
                // Two stages: Execute unpacks the raw result into clsZipFile parts, then
                // DeSerializeLarge reassembles those parts into turnover rows.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<clsZipFile>>(e.Result, out mList))
                {
                    // _TurnoverGrid is filled before the UserState branch, so the main grid and
                    // the browse window bind the same list.
                    _TurnoverGrid = DeCompressor.DeSerializeLarge<ModTurnoverGridDeSC>(mList, true);
                    if (e.UserState == "TurnoverGrid")
                    {
                        if (_TurnoverGrid != null && _TurnoverGrid.Count > 0)
                        {
                            // The date group collapses when rows arrive and expands again when
                            // none do, so the user can change the dates and retry.
                            lGropDate.IsCollapsed = true;
                            grdTurnover.ItemsSource = _TurnoverGrid;

                            // Print is enabled only after rows have been bound.
                            myActionCtrl.EnableButton(ButtonType.Print, true);
                        }
                        else
                        {
                            lGropDate.IsCollapsed = false;
                            grdTurnover.ItemsSource = null;
                            MessageHelper.Show("No Data Found", "No Data", dtStart);
                            return;
                        }
                    }
                    else if (e.UserState == "Brow")
                    {
                        if (_TurnoverGrid != null && _TurnoverGrid.Count > 0)
                        {
                            mBROWGenrater.GridControl.ItemsSource = _TurnoverGrid;
                            // For these two options the NPRODUCTCODE column is hidden at Group
                            // Level and shown at visible index 4 at Product Level. Any other
                            // output text leaves the column as it was.
                            if (OptionName == "brClientWise208" || OptionName == "brScripWiseD265")
                            {
                                if (cboOutput.Text.Equals("Group Level"))
                                    mBROWGenrater.GridControl.Columns["NPRODUCTCODE"].Visible = false;
                                else if (cboOutput.Text.Equals("Product Level"))
                                {
                                    mBROWGenrater.GridControl.Columns["NPRODUCTCODE"].Visible = true;
                                    mBROWGenrater.GridControl.Columns["NPRODUCTCODE"].VisibleIndex = 4;
                                }
                            }
                            // brStockExcha175 gives the browse grid report code "525", the same
                            // code the SEBI MTF browse uses.
                            if (OptionName == "brStockExcha175")
                                mBROWGenrater.GridView.ReportCode = "525";

                            // Opens the browse grid as a tab titled with TitleHint followed by " -
                            // Browse Window".
                            base.AddTabItem(mBROWGenrater.GridControl, string.Format("{0} - Browse Window", base.TitleHint));
                            IsBrowseClick = false;
                            mBROWGenrater.GridControl.Focus();
                            // A double-click on a browse row is routed to
                            // mBROWGenrater_GridDoubleClickHandler.
                            mBROWGenrater.GridDoubleClickHandler += new SearchBox.GridRowSelected(mBROWGenrater_GridDoubleClickHandler);
                        }
                        else
                        {
                            // The empty or null list is still bound, so rows from an earlier
                            // browse are cleared before the message appears.
                            mBROWGenrater.GridControl.ItemsSource = _TurnoverGrid;
                            MessageHelper.Show("No Data Found", "No Data", dtStart);
                            return;
                        }
                    }
                }
            }
            catch (Exception mExp)
            {
                // Exceptions are only written to the error log with this method's name; no message
                // is shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(mExp.Message, mExp.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }

        }
        void mClient_SebimtfclientreportCompleted(object sender, SebimtfclientreportCompletedEventArgs e)
        {
            base.IsLoading = false;
            mBROWGenrater.GridControl.ShowLoadingPanel = false;
            mClient.SebimtfclientreportCompleted -= new EventHandler<SebimtfclientreportCompletedEventArgs>(mClient_SebimtfclientreportCompleted);
            List<ListContainer> mList = null;
            // The result is a list of containers at fixed positions: 0 MTF rows, 1 collateral, 2
            // funded stock MTM, 3 today's sell and 4 browse rows. The grid branch reads four
            // positions and the browse branch reads the fifth.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mList))
            {
                if (Convert.ToString(e.UserState) == "Grid")
                {
                    _listSebimtf = DeCompressor.Execute<List<ModSebimtf>>(mList[0].ListItem);
                    _listColl = DeCompressor.Execute<List<ModCollateral>>(mList[1].ListItem);
                    _listFundMTM = DeCompressor.Execute<List<ModFundMTM>>(mList[2].ListItem);
                    _listTodaySell = DeCompressor.Execute<List<ModtblTdaysell>>(mList[3].ListItem);
                    // Any one of the four lists being non-empty counts as data, and all four grids
                    // are then bound, including those whose lists are null or empty.
                    if ((_listSebimtf != null && _listSebimtf.Count > 0) || (_listColl != null && _listColl.Count > 0) || (_listFundMTM != null && _listFundMTM.Count > 0) || (_listTodaySell != null && _listTodaySell.Count > 0))
                    {
                        lGropDate.IsCollapsed = true;
                        grdtblSebimtf.ItemsSource = _listSebimtf;
                        grdtblFundedstkmtm.ItemsSource = _listFundMTM;
                        grdtblCollateral.ItemsSource = _listColl;
                        grdtblTdaysell.ItemsSource = _listTodaySell;
                        myActionCtrl.EnableButton(ButtonType.Print, true);
                    }
                    else
                    {
                        lGropDate.IsCollapsed = false;
                        // Unlike the turnover callbacks, the no-data message here is tied to
                        // dtTrans.
                        MessageHelper.Show("No Data Found", "No Data", dtTrans);
                    }

                }
                else if (Convert.ToString(e.UserState) == "Brow")
                {
                    _listSebiBrow = DeCompressor.Execute<List<ModSebiMtfBrow>>(mList[4].ListItem);
                    if ((_listSebiBrow != null && _listSebiBrow.Count > 0))
                    {
                        mBROWGenrater.GridControl.ItemsSource = _listSebiBrow;
                        mBROWGenrater.GridView.ReportCode = "525";

                        base.AddTabItem(mBROWGenrater.GridControl, string.Format("{0} - Browse Window", base.TitleHint));
                        IsBrowseClick = false;
                        mBROWGenrater.GridControl.Focus();
                        mBROWGenrater.GridDoubleClickHandler += new SearchBox.GridRowSelected(mBROWGenrater_GridDoubleClickHandler);
                    }
                    else
                    {
                        mBROWGenrater.GridControl.ItemsSource = _listSebiBrow;
                        MessageHelper.Show("No Data Found", "No Data", dtTrans);
                        return;
                    }
                    // tnAngleselection is set to 1 only after a non-empty browse, because the
                    // empty path returns before this line.
                    _Turnover.tnAngleselection = 1;
                }
            }
        }
        #endregion

        #region Client account details INIBuz.QUERY_DATA_SERVICES

        #region public
        void mClient_getTurnovrClientCompleted(object sender, getTurnovrClientCompletedEventArgs e)
        {
            mClient.getTurnovrClientCompleted -= new EventHandler<getTurnovrClientCompletedEventArgs>(mClient_getTurnovrClientCompleted);
            base.IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            // The list is reset before Execute fills it through its out parameter.
            _listClients = new List<Model.getClientlisttable>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.getClientlisttable>>(e.Result, out _listClients, false))
                {
                    if (_listClients != null && _listClients.Count > 0)
                    {
                        // An Ok click loads every client into the combo, selects the first and
                        // sets TotalCount for record navigation. The filter joins code and branch
                        // with a comma: code A01 and branch B2 give "A01,B2".
                        if (IsOKClick)
                        {
                            if (e.UserState.Equals("Ok"))
                            {
                                ctxtAccCode.Text = string.Empty;
                                cboAccount.ItemsSource = _listClients;
                                cboAccount.SelectedIndex = 0;
                                myActionCtrl.TotalCount = _listClients.Count;
                                SetClientcode(_listClients[0]);
                                _Turnover.tcClientFilter = _listClients[0].OOWNCODE + "," + _listClients[0].BRCODE;
                            }
                        }
                        else
                        {
                            // Without an Ok click, the typed code is matched exactly after
                            // trimming both sides. The first match supplies the account name,
                            // branch and record counter.
                            var mLclientlist = _listClients.Where(p => p.OOWNCODE.Trim().Equals(ctxtAccCode.Text.Trim())).ToList();

                            if (mLclientlist.Count > 0)
                            {
                                ctxtAccount.Text = mLclientlist[0].FIBSACCT;
                                BrCode = mLclientlist[0].BRCODE;
                                SetControlAccCounter(mLclientlist[0].RECORDNUMBER);
                                AccountCode = ctxtAccCode.Text.Trim();
                                cboAccount.ItemsSource = AccountCode;
                                // Export and Print are enabled only in this callback and only when
                                // the typed code matched a client.
                                myActionCtrl.EnableButton(ButtonType.ExportToExcel, true);
                                myActionCtrl.EnableButton(ButtonType.Print, true);
                            }
                        }
                        // The "UDS" check runs whether or not IsOKClick is set. It stores the list
                        // for the dialog and opens dxWindow modally.
                        if (e.UserState.Equals("UDS"))
                        {
                            _ClientUDS = _listClients;
                            dxWindow.ShowDialog();
                        }
                    }
                    else
                    {
                        // With no clients, the search box, the account combo and the turnover grid
                        // are all cleared together.
                        mSearchBox.ItemsSource = cboAccount.ItemsSource = grdTurnover.ItemsSource = null;
                        MessageHelper.Show("No record found ", "No Record", dtStart);
                        return;
                    }
                }
            }
            catch (Exception mEX)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(mEX.Message, mEX.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Follows the same flow as the turnover client lookup, for the cash segment. It has no
        /// try/catch, also sets the combo text on a typed-code match, and clears both text boxes
        /// when no clients come back.
        /// </summary>
        void mClient_getCashSegClientListCompleted(object sender, getCashSegClientListCompletedEventArgs e)
        {
            mClient.getCashSegClientListCompleted -= new EventHandler<getCashSegClientListCompletedEventArgs>(mClient_getCashSegClientListCompleted);
            base.IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            _listClients = new List<Model.getClientlisttable>();
            // A failed call leaves the controls as they were; only the empty-list branch clears
            // them.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.getClientlisttable>>(e.Result, out _listClients, false))
            {
                if (_listClients != null && _listClients.Count > 0)
                {
                    if (IsOKClick)
                    {
                        if (e.UserState == "Ok")
                        {
                            ctxtAccCode.Text = string.Empty;
                            cboAccount.ItemsSource = _listClients;
                            cboAccount.SelectedIndex = 0;
                            myActionCtrl.TotalCount = _listClients.Count;
                            SetClientcode(_listClients[0]);
                            _Turnover.tcClientFilter = _listClients[0].OOWNCODE + "," + _listClients[0].BRCODE;
                        }
                    }
                    else
                    {
                        var mLclientlist = _listClients.Where(p => p.OOWNCODE.Trim().Equals(ctxtAccCode.Text.Trim())).ToList();

                        if (mLclientlist.Count > 0)
                        {
                            cboAccount.Text = mLclientlist[0].OOWNCODE;
                            ctxtAccount.Text = mLclientlist[0].FIBSACCT;
                            BrCode = mLclientlist[0].BRCODE;
                            SetControlAccCounter(mLclientlist[0].RECORDNUMBER);
                            AccountCode = ctxtAccCode.Text.Trim();
                        }
                    }
                    if (e.UserState.Equals("UDS"))
                    {
                        _ClientUDS = _listClients;
                        dxWindow.ShowDialog();
                    }
                }
                else
                {
                    ctxtAccCode.Text = ctxtAccount.Text = string.Empty;
                    mSearchBox.ItemsSource = cboAccount.ItemsSource = grdTurnover.ItemsSource = null;
                    MessageHelper.Show("No record found.", "No Record", dtStart);
                }
            }
        }

        /// <summary>
        /// Follows the same flow as the cash-segment lookup, for the SEBI MTF client list.
        /// </summary>
        void mClient_getSEBIMTFClientlistCompleted(object sender, getSEBIMTFClientlistCompletedEventArgs e)
        {
            mClient.getSEBIMTFClientlistCompleted -= new EventHandler<getSEBIMTFClientlistCompletedEventArgs>(mClient_getSEBIMTFClientlistCompleted);
            base.IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            _listClients = new List<Model.getClientlisttable>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.getClientlisttable>>(e.Result, out _listClients, false))
            {
                if (_listClients != null && _listClients.Count > 0)
                {
                    if (IsOKClick)
                    {
                        if (e.UserState == "Ok")
                        {
                            ctxtAccCode.Text = string.Empty;
                            cboAccount.ItemsSource = _listClients;
                            cboAccount.SelectedIndex = 0;
                            myActionCtrl.TotalCount = _listClients.Count;
                            SetClientcode(_listClients[0]);
                            _Turnover.tcClientFilter = _listClients[0].OOWNCODE + "," + _listClients[0].BRCODE;
                        }
                    }
                    else
                    {
                        var mLclientlist = _listClients.Where(p => p.OOWNCODE.Trim().Equals(ctxtAccCode.Text.Trim())).ToList();

                        if (mLclientlist != null && mLclientlist.Count > 0)
                        {
                            cboAccount.Text = mLclientlist[0].OOWNCODE;
                            ctxtAccount.Text = mLclientlist[0].FIBSACCT;
                            BrCode = mLclientlist[0].BRCODE;
                            SetControlAccCounter(mLclientlist[0].RECORDNUMBER);
                            AccountCode = ctxtAccCode.Text.Trim();
                        }
                    }
                    if (e.UserState.Equals("UDS"))
                    {
                        _ClientUDS = _listClients;
                        dxWindow.ShowDialog();
                    }
                }
                else
                {
                    ctxtAccCode.Text = ctxtAccount.Text = string.Empty;
                    mSearchBox.ItemsSource = cboAccount.ItemsSource = grdTurnover.ItemsSource = null;
                    MessageHelper.Show("No record found.", "No Record", dtStart);
                }
            }
        }

        /// <summary>
        /// Fills the exchange combo from the first container of the demat result.
        /// </summary>
        void mClient_getDematClientCompleted(object sender, getDematClientCompletedEventArgs e)
        {
            base.IsLoading = false;
            mClient.getDematClientCompleted -= new EventHandler<getDematClientCompletedEventArgs>(mClient_getDematClientCompleted);
            List<Model.ListContainer> mList = new List<Model.ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mList))
            {
                // Setting ItemsSource to null first makes the combo drop its old items before the
                // new list is bound and the first exchange is selected.
                cboExch.ItemsSource = null;
                cboExch.ItemsSource = DeCompressor.Execute<List<Model.getExchangemaster>>(mList[0].ListItem);
                cboExch.SelectedIndex = 0;
            }
        }
        #endregion

        #region Private INIBuz.MASTER_SERVICES Methods And Events

        /// <summary>
        /// This event will execute once the command executied from the SP and its returned collection
        /// </summary>
        private void _MasterProxy_getProductMasterCompleted(object sender, getProductMasterCompletedEventArgs e)
        {
            // This handler does not detach itself, so it runs for every later completion raised by
            // the master proxy it is attached to.
            base.IsLoading = false;

            _product = new List<ProductMaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ProductMaster>>(e.Result, out _product))
            {
                // The product combo is bound to the fresh list with the first product selected.
                cboProduct.ItemsSource = _product;
                cboProduct.SelectedIndex = 0;
            }
        }
        #endregion

        #endregion

        #region Myaction Bind Part
        /// <summary>
        /// Connects the Ok button and the action-bar buttons to this form's actions; every delegate
        /// runs its action and then returns true.
        /// </summary>
        void CrudNavigation()
        {
            btnOk.OkFunc = () => { OkAction(); return true; };
            myActionCtrl.RefreshFunc = () => { RefreshAction(); return true; };
            myActionCtrl.ExportToExcelFunc = () => { ExcelClick(); return true; };
            myActionCtrl.PrintFunc = () => { PrintClick(); return true; };
            myActionCtrl.InfoFunc = () => { InfoClick(); return true; };
            myActionCtrl.BrowseFunc = () => { BrowseClick(); return true; };
        }
        /// <summary>
        /// Info only sets ShowShortcutKeyInfo; the rows it shows come from ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        void ShortCutBind()
        {
            // Each row holds a caption in STr1, a key chord in STr2 and a description in STr3.
            // Eight rows are added in display order.
            List<AppControls.tbllds> ShortCutList = new List<AppControls.tbllds>();
            ShortCutList.Add(new AppControls.tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok Click" });
            ShortCutList.Add(new AppControls.tbllds { STr1 = "First", STr2 = "Alt + F", STr3 = "First Navigation" });
            ShortCutList.Add(new AppControls.tbllds { STr1 = "Previous", STr2 = "Alt + V", STr3 = "Previous Navigation" });
            ShortCutList.Add(new AppControls.tbllds { STr1 = "Next", STr2 = "Alt + N", STr3 = "Next Navigation" });
            ShortCutList.Add(new AppControls.tbllds { STr1 = "Last", STr2 = "Alt + L", STr3 = "Last Navigation" });
            ShortCutList.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortCutList.Add(new AppControls.tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortCutList.Add(new AppControls.tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(ShortCutList, true);
        }
        #endregion
    }
}
