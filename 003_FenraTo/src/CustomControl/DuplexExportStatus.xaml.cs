/*
 * Shows the progress of a batch job on a status screen. A grid lists the rows, three tiles count
 * pending, successful and failed items, and a chart counts file statuses. The caller first calls
 * IntializeGrid to set the totals. It then reports progress through StatusUpdate, one item per
 * call, or through StatusUpdateDigi, which recounts the whole list. When the pending count reaches
 * zero, the flipper timer stops and PDFCompleted is raised. Export runs a chain of events: it
 * uploads the rows' file locations, asks the service for a zip, prompts the user to save it,
 * downloads it and can open it.
 */
using AppControls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Controls;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using Xceed.Wpf.Toolkit;

namespace FenraTo.CustomControl
{
    /// <summary>
    /// Interaction logic for DuplexExportStatus.xaml
    /// </summary>
    public partial class DuplexExportStatus : IDisposable
    {
        #region ---------VARIABLE DECLARATION--------------

        /// <summary>
        /// The current upload is held here so that its completion and error handlers, and Dispose,
        /// can detach from it.
        /// </summary>
        Uploader objUploader = null;
        /// <summary>
        /// The service client is created when an upload finishes; Dispose detaches from it and
        /// aborts it.
        /// </summary>
        AddonServiceClient loWebSrv = null;
       /// <summary>
       /// Backing delegate for PDFCompleted; StatusUpdate and StatusUpdateDigi invoke it directly,
       /// and Dispose clears it.
       /// </summary>
       EventHandler _PDFCompleted;
        /// <summary>
        /// Created when the user agrees to save the zip, and kept so that Dispose can detach and
        /// release it.
        /// </summary>
        DownloadEngine DownloadEngine = null;
        #endregion

        #region ---------PROPERTIES-------------------

        /// <summary>
        /// Bound to the controlPending tile; IntializeGrid sets its value to the row count, and
        /// each update lowers it.
        /// </summary>
        public MyTileClass controlPendingContext { get; set; }

        public MyTileClass controlSuccessContext { get; set; }

        public MyTileClass controlFailedContext { get; set; }
        #endregion

        #region ---------EVENTS-------------------

        /// <summary>
        /// Raised once the pending count reaches zero. The accessors update the backing field
        /// without taking a lock.
        /// </summary>
        public event EventHandler PDFCompleted
        {
            add
            {
                // The loop reads the field, builds a new combined delegate and swaps it in only if
                // the field still holds the value that was read. If another thread changed it in
                // the meantime, the loop retries with the newer value, so no subscription is lost.
                EventHandler currentEvent = _PDFCompleted;
                while (true)
                {
                    EventHandler eventBeforeSync = currentEvent;
                    EventHandler newEvent = (EventHandler)Delegate.Combine(eventBeforeSync, value);
                    currentEvent = System.Threading.Interlocked.CompareExchange<EventHandler>(ref _PDFCompleted, newEvent, eventBeforeSync);
                    if (currentEvent == eventBeforeSync)
                        break;
                }
            }
            remove
            {
                // Works like add: Delegate.Remove builds a new delegate without the handler, and
                // the compare-exchange retries until no concurrent change intervened.
                EventHandler currentEvent = _PDFCompleted;
                while (true)
                {
                    EventHandler beforeSyncEvent = currentEvent;
                    EventHandler itemEvent = (EventHandler)Delegate.Remove(beforeSyncEvent, value);
                    currentEvent = System.Threading.Interlocked.CompareExchange<EventHandler>(ref _PDFCompleted, itemEvent, beforeSyncEvent);
                    if (currentEvent == beforeSyncEvent)
                        break;
                }
            }
        } 
        #endregion

        #region ----------TYPE CONSTRUCTOR-------------------

        public DuplexExportStatus()
        {
            // ActionControl runs before the tile contexts exist; it only hands over the export
            // callbacks.
            InitializeComponent();
            ActionControl();
            // All three tiles start at zero of zero; IntializeGrid later sets their maximum to the
            // row count.
            controlPendingContext = new MyTileClass()
            {
                Label = "Pending",
                ProgressMaxValue = 0,
                ProgressValue = 0,
                Percentage = 100
            };

            controlSuccessContext = new MyTileClass()
            {
                Label = "Success",
                ProgressMaxValue = 0,
                ProgressValue = 0,
                Percentage = 100
            };

            controlFailedContext = new MyTileClass()
            {
                Label = "Failed",
                ProgressMaxValue = 0,
                ProgressValue = 0,
                Percentage = 100
            };

            controlPending.DataContext = controlPendingContext;
            controlSuccess.DataContext = controlSuccessContext;
            controlFailed.DataContext = controlFailedContext;
        } 
        #endregion

        #region -----------HELPER METHODS------------------

        /// <summary>
        /// Resets the failed and success counts but leaves the pending count and every maximum as
        /// they are.
        /// </summary>
        public void IntializeValue()
        {
            controlFailedContext.ProgressValue = 0;
            controlSuccessContext.ProgressValue = 0;
        }

        /// <summary>
        /// Points the send-status columns at the fields of the rows the given report hands in.
        /// The margin run's rows (DigitallySignedReports) carry ClientCode, ClientName, BranchCode,
        /// Status, Remarks and FileName; any other report keeps the columns of the XAML.
        /// </summary>
        public void IntializeValuecolumn(string ReportType)
        {
            if (ReportType == "Margin")
            {
                gceClientCode.FieldName = "ClientCode";
                gceClientName.FieldName = "ClientName";
                gceBranchName.FieldName = "BranchCode";
                gceSendStatus.FieldName = "Status";
                gceErrorDescription.FieldName = "Remarks";
                gceFileName.FieldName = "FileName";
            }
        }

        /// <summary>
        /// Shows on the chart how many report slots stand in each file status (Processing,
        /// Completed, No data available ...).
        /// </summary>
        public void UpdateChart_Margin(List<PDFStatus> pdfStatuslist)
        {
            // After Dispose the chart field is null, so a call made then returns here without
            // doing anything.
            if (chart == null || pdfStatuslist == null)
                return;
            series.ArgumentDataMember = "Key";
            series.ValueDataMember = "Value";
            // Clearing the source first makes the chart rebind even when the new list is built the
            // same way.
            chart.DataSource = null;
            // A null FileStatus is grouped under an empty key. For example, statuses Processing,
            // Completed, Processing give ("Processing", 2) and ("Completed", 1).
            chart.DataSource = pdfStatuslist.GroupBy(x => x.FileStatus ?? "").Select(x => new KeyValuePair<string, int>(x.Key, x.Count())).ToList();
        }
        public void ActionControl()
        {
            // The action bar receives the two export routines as callbacks; each returns a bool to
            // the bar.
            ActControl.ExportToExcelFunc = ExportToExcel;
            ActControl.ExportFunc = Export;
        }

        /// <summary>
        /// Returns false when the grid has no rows, or when no row has a non-blank FILELOCATION;
        /// otherwise it starts the asynchronous upload and returns true before that upload
        /// finishes.
        /// </summary>
        private bool Export()
        {
            if (grSendStatus.ItemsSource == null)
                return false;
            List<EmailLogGrid> mcon = (grSendStatus.ItemsSource as List<EmailLogGrid>).
                Where(x => !string.IsNullOrWhiteSpace(x.FILELOCATION)).ToList();

            if (mcon == null || mcon.Count == 0)
            {
                MessageHelper.Show("File location not available for Export");
                return false;
            }


            // The busy indicator is cleared in the upload error handler, or once the user answers
            // the save prompt.
            bsyIndctr.IsBusy = true;

            var lo_StringFileName_List = mcon.Select(y => y.FILELOCATION).ToList();

            // Only the rows that passed the FILELOCATION filter go into the byte payload.
            byte[] lo_Byte_File = DeCompressor.ExecuteCompressInByte(lo_StringFileName_List);

            // A new GUID in the name gives each export its own upload name; the completion handler
            // passes that name on to the service.
            var lo_File = "PdfFilezip_" + Guid.NewGuid().ToString() + ".txt";
            objUploader = new Uploader(lo_File, lo_Byte_File);
            objUploader.UploadError += objUploader_UploadError;
            objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
            objUploader.StartUpload();
            return true;
        }

        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // Detaching here means a single completion event is handled for this upload.
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            // Only the "Uploaded" state leads to the server request; any other state ends the
            // chain here.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                loWebSrv = ServiceFactory.CreateAddonServiceClient();
                loWebSrv.DownloadPdfZipAsync(e.ItemInfo.Name);
                loWebSrv.DownloadPdfZipCompleted += new EventHandler<DownloadPdfZipCompletedEventArgs>(loWebSrv_DownloadPdfZipCompleted);
            }
        }

        void loWebSrv_DownloadPdfZipCompleted(object sender, DownloadPdfZipCompletedEventArgs e)
        {
            // The busy indicator is cleared after the prompt is answered, whichever button the
            // user picks.
            AppControls.ErrorWindow.Result result = MessageHelper.Show("PDF Zip File Generated Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkCancel);

            bsyIndctr.IsBusy = false;
            if (result == ErrorWindow.Result.btnOK)
            {
                try
                {
                    DownloadEngine = new DownloadEngine();
                    DownloadEngine.DownloadFileCompleted += DownloadEngine_DownloadFileCompleted;
                    // The name the service returns, plus ".zip", is used both as the default save
                    // name and as the name handed to DownloadFile.
                    string lo_FileName = e.Result + ".zip";
                    SaveFileDialog objFileBrowser = new SaveFileDialog();
                    objFileBrowser.DefaultFileName = lo_FileName;
                    bool? o_DialogResult = objFileBrowser.ShowDialog();
                    // If the user cancels, the engine stays created but no download starts.
                    if (o_DialogResult.HasValue && o_DialogResult.Value)
                    {
                        // The engine is given the open stream and the dialog before DownloadFile
                        // so that it can write to the file the user chose.
                        DownloadEngine.fileStream = objFileBrowser.OpenFile();
                        DownloadEngine.fileDialog = objFileBrowser;
                        DownloadEngine.DownloadFile(lo_FileName, objFileBrowser.FileName);
                    }
                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
        }

        /// <summary>
        /// Receives the path of the downloaded file; answering Yes passes it to UnZipFileOpen.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            AppControls.ErrorWindow.Result result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.YesNo);

            if (result == ErrorWindow.Result.btnYes)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// This ends the export chain on error: the busy indicator is cleared and the handler
        /// detaches itself before the message is shown.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            bsyIndctr.IsBusy = false;
            objUploader.UploadError -= objUploader_UploadError;
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Always returns true, even when the grid has no data.
        /// </summary>
        private bool ExportToExcel()
        {
            if (grSendStatus.ItemsSource != null)
            {
                bsyIndctr.IsBusy = true;
                var objGridControl = grSendStatus;
                // The file name has today's date appended as day, month and four-digit year
                // digits.
                string fileName = "ContractFile" + DateTime.Today.ToString("ddMMyyyy");
                string reportName = "Contract File Generation for Financial Year " + CurrentCompany.FinancialYear;
                string message = TalteTra.ExportToExcel.ExportDataGrid(objGridControl, fileName, "ContractFile", reportName, CurrentCompany.Telnofen, "", "", AppResources.XLVersion,0,null);
                bsyIndctr.IsBusy = false;
                // A blank result from ExportDataGrid shows no message.
                if (!string.IsNullOrWhiteSpace(message))
                    MessageHelper.Show(message, "Export done", "");
            }
            else
            {
                MessageHelper.Show("No data Exists");
            }
            return true;
        }

        /// <summary>
        /// A null list counts as zero rows: every tile then has a maximum of 0 and pending is 0.
        /// For example, 5 rows give pending 5/5, success 0/5 and failed 0/5.
        /// </summary>
        public void IntializeGrid(List<EmailLogGrid> mlist)
        {
            grSendStatus.ItemsSource = null;
            grSendStatus.ItemsSource = mlist;
            int TotalCount = 0;
            if (mlist != null)
                TotalCount = mlist.Count;

            controlPendingContext.ProgressMaxValue = TotalCount;
            controlPendingContext.ProgressValue = TotalCount;

            controlFailedContext.ProgressValue = 0;
            controlSuccessContext.ProgressValue = 0;

            // Setting DataContext to null and back makes the tile re-read the context object's
            // current values.
            controlPending.DataContext = null;
            controlPending.DataContext = controlPendingContext;


            controlSuccessContext.ProgressMaxValue = TotalCount;
            controlSuccess.DataContext = null;
            controlSuccess.DataContext = controlSuccessContext;


            controlFailedContext.ProgressMaxValue = TotalCount;
            controlFailed.DataContext = null;
            controlFailed.DataContext = controlFailedContext;
        }



        /// <summary>
        /// Counts one finished item per call, so it relies on IntializeGrid having set pending to
        /// the row count. Every call lowers pending by one, whatever the Status. Only "Failed" or
        /// "Success" also raise a tile. For example, with 3 rows, three calls take pending to 0,
        /// which stops the timer, raises PDFCompleted and shows OptionType unless it is blank.
        /// </summary>
        public void StatusUpdate(List<EmailLogGrid> mlist, string Status, string OptionType = "PDF File Generation Completed")
        {
            try
            {
                // After Dispose the grid is null, so a late update returns here.
                if (grSendStatus == null)
                    return;

                grSendStatus.ItemsSource = null;
                grSendStatus.ItemsSource = mlist;
                controlPendingContext.ProgressValue -= 1;
                controlPending.DataContext = null;
                controlPending.DataContext = controlPendingContext;

                if (Status == "Failed")
                {
                    controlFailedContext.ProgressValue += 1;
                    controlFailed.DataContext = null;
                    controlFailed.DataContext = controlFailedContext;
                }
                if (Status == "Success")
                {
                    controlSuccessContext.ProgressValue += 1;
                    controlSuccess.DataContext = null;
                    controlSuccess.DataContext = controlSuccessContext;
                }
                // The check is for exactly zero; extra calls beyond the row count take pending
                // below zero without a second completion.
                if (controlPendingContext.ProgressValue == 0)
                {
                    myFlipper.StopTimer();
                    if (_PDFCompleted != null)
                        _PDFCompleted(this, new EventArgs());
                    if (!string.IsNullOrWhiteSpace(OptionType))
                        MessageHelper.Show(OptionType);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog("Duplex Status Update : " + ex.Message, ex.StackTrace,
               System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds all three counts from the CSENDSTATUS of the rows instead of counting calls, so
        /// repeated calls with the same list give the same tiles. The maximums stay as
        /// IntializeGrid set them. Statuses other than the three exact strings are not counted.
        /// </summary>
        public void StatusUpdateDigi(List<EmailLogGrid> mlist, string OptionType = "PDF File Generation Completed",bool ShowMsg=true)
        {
            grSendStatus.ItemsSource = null;
            grSendStatus.ItemsSource = mlist;
            controlFailedContext.ProgressValue = mlist.Where(x => x.CSENDSTATUS == "Failed").Count();
            controlSuccessContext.ProgressValue = mlist.Where(x => x.CSENDSTATUS == "Success").Count();
            controlPendingContext.ProgressValue = mlist.Where(x => x.CSENDSTATUS == "Pending").Count();
            controlFailed.DataContext = null;
            controlFailed.DataContext = controlFailedContext;
            controlSuccess.DataContext = null;
            controlSuccess.DataContext = controlSuccessContext;
            controlPending.DataContext = null;
            controlPending.DataContext = controlPendingContext;
            // Completion fires on every call where no row is "Pending", including an empty list. A
            // history entry is then sent to the service before the timer stops and PDFCompleted is
            // raised.
            if (controlPendingContext.ProgressValue == 0)
            {
                AddonServiceClient objService = FenraTo.ServiceFactory.CreateAddonServiceClient();
                objService.OptionHistoryAsync("Main Report", "Main Report-Contract Details - Merge Contract PDF End", 2111);
                myFlipper.StopTimer();
                if (_PDFCompleted != null)
                    _PDFCompleted(this, new EventArgs());
                // OptionType only decides whether the message is shown; the shown text is always
                // the fixed completion text.
                if (!string.IsNullOrWhiteSpace(OptionType))
                    MessageHelper.Show("PDF File Generation Completed");
            }
        }
        #endregion

        #region ----------IDISPOSABLE MEMBERS ----------

        /// <summary>
        /// Detaches every handler and drops the references to the service, the chart, the uploader,
        /// the download engine and the named elements. After this, the public methods other than
        /// StatusUpdate and UpdateChart_Margin will reach null fields.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                // The completion handler is detached before Abort so that the handler does not run
                // against the fields cleared below.
                loWebSrv.DownloadPdfZipCompleted -= loWebSrv_DownloadPdfZipCompleted;
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (chart != null)
            {
                series.Points.Clear();
                chart.Titles.Clear();
                diargram.Series.Clear();
                chart.Diagram.Series.Clear();
                series = null;
                diargram = null;
                chart.Legend = null;
                chart.DataSource = null;
                chart = null;
            }
            // Clearing the backing field drops every subscriber at once, without going through
            // remove.
            _PDFCompleted = null;
            if (objUploader != null)
            {
                // Both handlers are detached before Dispose, because the uploader may not have
                // raised either event yet.
                objUploader.UploadError -= objUploader_UploadError;
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                objUploader.Dispose();
            }
            objUploader = null;

            if (DownloadEngine != null)
            {
                DownloadEngine.DownloadFileCompleted -= DownloadEngine_DownloadFileCompleted;
                // The engine's stream reference is cleared before the engine itself is disposed.
                DownloadEngine.fileStream = null;
                DownloadEngine.Dispose();
            }
            DownloadEngine = null;

            // The tiles' contexts and templates are cleared before the tile fields are set to
            // null, because the fields are needed to reach them.
            this.controlPending.DataContext = this.controlFailed.DataContext = this.controlSuccess.DataContext = null;
            this.controlPending.Template = this.controlFailed.Template = this.controlSuccess.Template = null;
            this.controlSuccessContext = null;
            this.controlPendingContext = null;
            this.controlFailedContext = null;
            this.controlPendingContext = null;
            controlPending = controlSuccess = controlFailed = null;
            TEST.Children.Clear();
            TEST.Header = null;
            TEST = null;
            lytGrpGridControl.Children.Clear();
            lytGrpGridControl.Header = null;
            lytGrpGridControl = null;
            this.gceFileName.CellTemplate = this.gceErrorDescription.CellTemplate = null;
            // Headers and field names are cleared on each of the six columns before the column
            // fields are released.
            this.gceClientCode.Header = this.gceClientName.Header = this.gceBranchName.Header = this.gceSendStatus.Header = this.gceErrorDescription.Header = this.gceFileName.Header = null;
            this.gceClientCode.FieldName = this.gceClientName.FieldName = this.gceBranchName.FieldName = this.gceSendStatus.FieldName = this.gceErrorDescription.FieldName = this.gceFileName.FieldName = null;
            this.gceClientCode = this.gceClientName = this.gceBranchName = this.gceSendStatus = this.gceErrorDescription = this.gceFileName = null;
            // Only the grid is checked for null here; the other named elements are used without a
            // check.
            if (grSendStatus != null)
            {
                grSendStatus.DataContext = null;
                grSendStatus.TotalSummary.Clear();
                grSendStatus.GroupSummary.Clear();
                grSendStatus.ItemsSource = null;
                grSendStatus.Columns.Clear();
            }
            grViewSendStatus = null;
            grSendStatus = null;
            myFlipper = null;
            ActControl = null;
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
            bsyIndctr.Content = null;
            bsyIndctr = null;
            // The converter resource entry is set to null.
            Resources["myWidthConverter"] = null;
        } 
        #endregion

    }
}
