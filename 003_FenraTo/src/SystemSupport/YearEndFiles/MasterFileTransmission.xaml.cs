/*
 * Copies the firm's master files into the current financial year and lists per-table timings in a
 * grid. The constructor fills the shortcut grid, builds the grid columns, binds the Excel, Save
 * and Info buttons, and asks the add-on service for role details that enable or disable the Ok
 * button. Save sends the firm number, financial year and a Y/N direct-transfer flag to the duplex
 * report-progress service, and listens for progress on the static
 * ServiceFactory.PdfGeneratedCountReceived event. When the first status entry carries a file name,
 * FiletoClszip fetches the result; its rows each get an elapsed-time text and are bound to the
 * grid with totals. A status carrying an error description, or a failed duplex call, stops the
 * timer and loading instead, and Dispose detaches the static handler and aborts every proxy.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.SystemSupportProxy;
using Model;
using FenraTo.ReportProgressDuplexProxy;

namespace FenraTo.SystemSupport.YearEndFiles
{
    /// <summary>
    /// Interaction logic for MasterFileTransmission.xaml
    /// </summary>
    public partial class MasterFileTransmission : BaseControl, IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// These three totals are filled only after a successful run. Total and completed are both
        /// the row count, so the percentage is always 100 there.
        /// </summary>
        private double lnTotalFiles;
        private double lnFilesCompleted;
        private double lnPercentage;
        private string lcSql = string.Empty;
        /// <summary>
        /// Set from e.p_Error in the LD_Datatable handler when the reply passes its "99" check and
        /// carries a result.
        /// </summary>
        private string p_Error = string.Empty;
        SystemSupportProxy.SystemSupportServiceClient sobject = null;
        ServiceReference1.Service1Client mClient = null;
        ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        ReportDataProxy.MyServiceClient _ReportDataProxy = null;
        FenraTo.AddonProxy.AddonServiceClient mOptionHis = null;
        readonly App app = (App)Application.Current;
        #endregion

        #region Constructor
        public MasterFileTransmission()
        {
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = btnBasic;
            // The grid columns are built before any Save, because the result rows bind to these
            // field names.
            GridColumnGenerator();
            Actionfunction();
            CheckRole();
        }
        private void CheckRole()
        {
            // The proxy is created lazily with the application's Current_Url endpoint. ExcelClick
            // replaces this same field with a new client.
            if (mOptionHis == null)
            {
                mOptionHis = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress RemoveAdd = new System.ServiceModel.EndpointAddress(app.Current_Url);
                mOptionHis.Endpoint.Address = RemoveAdd;
            }
            mOptionHis.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHis_GetRolesDetailsCompleted);
            // "MASTFILETRANSMIT" matches STr4 of the Save shortcut in ShortCutBind.
            mOptionHis.GetRolesDetailsAsync("MASTFILETRANSMIT", "", "");
        }
        void mOptionHis_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHis.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHis_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                // Only the first entry is read. A null or empty result leaves the Ok button
                // unchanged.
                if (e.Result != null && e.Result.Count > 0)
                    btnBasic.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));
            }
        }
        #endregion

        #region "Action Button Function"
        private void Actionfunction()
        {
            // Each lambda wraps a void method so it fits the Func<bool> the button control
            // expects, and always reports true.
            btnBasic.ExportToExcelFunc = () => { ExcelClick(); return true; };
            btnBasic.SaveFunc = () => { SaveClick(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion

        #region Save Methods
        private void SaveClick()
        {
            // The previous results are cleared so they are not shown while a new run is in
            // progress.
            grConMastFile.ItemsSource = null;
            IsLoading = true;
            // The flipper timer keeps running until the zip reply arrives, an error status
            // arrives, or the duplex call fails.
            myFlipper.StartTimer();
            string lcFirmNumber = CurrentCompany.Firmnumber;
            string lcFinYear = CurrentCompany.FinancialYear;
            // Comparing with true maps an unchecked or indeterminate (null) checkbox to "N".
            string p_CheckTransmission = (this.chkDirectTransfer.IsChecked == true) ? "Y" : "N";
            MasterFileTransmissionPara _masterfiletransmissionpara = new Model.MasterFileTransmissionPara();
            _masterfiletransmissionpara.icfirmnumber = lcFirmNumber;
            _masterfiletransmissionpara.icfinancialyear = lcFinYear;
            _masterfiletransmissionpara.icchecktransmission = p_CheckTransmission;
            // A new duplex client is made on each Save. The field keeps the latest one so Dispose
            // can abort it.
            _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
            // Any earlier handler is removed before one is added to the static event, so only one
            // listens. It is removed when a reply carrying a file name or an error description
            // arrives, when the call fails, or on dispose.
            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            // Here the completion only handles failure; a successful run is reported through the
            // static event.
            _ReportProgressDuplexProxy.GetMasterFileTransmissionUpdateCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_GetMasterFileTransmissionUpdateCompleted);
            _ReportProgressDuplexProxy.GetMasterFileTransmissionUpdateAsync(_masterfiletransmissionpara);

        }
        void _ReportProgressDuplexProxy_GetMasterFileTransmissionUpdateCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // ErrorHandle is called only for its own handling of e.Error, and its return value is
            // ignored.
            if (DeCompressor.ErrorHandle(e.Error))
            {
            }
            // On failure, the timer, the loading state and the static listener are all ended here,
            // because no file-name status will start the zip step.
            if (e.Error != null)
            {
                myFlipper.StopTimer();
                IsLoading = false;
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            }
        }

        void ServiceFactory_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            // Progress text is set on every notification, including ones with neither a file name
            // nor an error, and those keep the loading state on.
            LoadingText = "Updating In Process";
            ReportStatusByre ReportStatusn = e.ReportStatusn;
            // Only the first deserialized status is checked. A null or empty list is ignored, and
            // the run keeps waiting.
            List<ReportStatus> lstRR = (List<ReportStatus>)Serialization.Server.Deserialize(ReportStatusn.ClientDetails);

            if (lstRR != null && lstRR.Count > 0)
            {
                // A file name takes precedence over an error description when both are present.
                if (!string.IsNullOrWhiteSpace(lstRR[0].FileName))
                {
                    // Loading is cleared and the listener removed, but the timer keeps running
                    // until FiletoClszip completes.
                    IsLoading = false;
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
                    _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                    _ReportDataProxy.FiletoClszipCompleted += new EventHandler<ReportDataProxy.FiletoClszipCompletedEventArgs>(_ReportDataProxy_FiletoClszipCompleted);
                    _ReportDataProxy.FiletoClszipAsync(lstRR[0].FileName);
                }
                else if (!string.IsNullOrWhiteSpace(lstRR[0].ErrorDescription))
                {
                    myFlipper.StopTimer();
                    IsLoading = false;
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
                    MessageHelper.Show(lstRR[0].ErrorDescription);
                }
            }
        }
        void _ReportDataProxy_FiletoClszipCompleted(object sender, ReportDataProxy.FiletoClszipCompletedEventArgs e)
        {
            // The handler detaches itself, so a later Save adds exactly one subscription.
            _ReportDataProxy.FiletoClszipCompleted -= new EventHandler<ReportDataProxy.FiletoClszipCompletedEventArgs>(_ReportDataProxy_FiletoClszipCompleted);
            IsLoading = false;
            myFlipper.StopTimer();
            List<ListContainer> LstErrorFlag = null;
            // Rows are shown only if the call had no error and DeCompressor.Execute unpacks the
            // result. The rows come from the ListItem of the first container.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out LstErrorFlag, true))
            {
                IsLoading = false;
                myFlipper.StopTimer();
                var ie = DeCompressor.Execute<List<Model.ModMasterFileTransaction>>(LstErrorFlag[0].ListItem);
                for (int i = 0; i <= ie.Count() - 1; i++)
                {
                    DateTime lcDate = ie[i].STARTTIME;
                    DateTime lcDate2 = ie[i].ENDTIME;
                    // The elapsed text is the TimeSpan's default format. For example, a start of
                    // 10:00:00 and an end of 10:01:30 give "00:01:30", and an end before the start
                    // gives a negative value such as "-00:01:30".
                    TimeSpan ts = lcDate2 - lcDate;
                    String lnTS = ts.ToString();
                    ie[i].TIMEINSECONDS = lnTS;
                }
                grConMastFile.ItemsSource = ie;
                // For example, 12 rows set Total Files and Files Over to 12 and the percentage to
                // 100.
                lnTotalFiles = ie.Count();
                lnFilesCompleted = ie.Count();
                lnPercentage = 100;
                txtTotalFiles.Header = "Total Files ";
                txtTotalFiles.Content = lnTotalFiles.ToString();
                txtFilesOver.Header = "Files Over ";
                txtFilesOver.Content = lnFilesCompleted.ToString();
                // The header also carries the number, so it reads "% Completion 100".
                txtPercentageComplete.Header = "% Completion " + lnPercentage.ToString();
                txtPercentageComplete.Content = lnPercentage.ToString();
                MessageHelper.Show("Master Files Transmitted to the Current Year", "Master File Transmission");
            }
        }
        /// <summary>
        /// This handler does the same unpacking and display as the zip path, but for the
        /// system-support proxy's reply. An error is shown first and ends the handler.
        /// </summary>
        void sobject_GetMasterFileTransmissionUpdateCompleted(object sender, SystemSupportProxy.GetMasterFileTransmissionUpdateCompletedEventArgs e)
        {
            sobject.GetMasterFileTransmissionUpdateCompleted -= new EventHandler<GetMasterFileTransmissionUpdateCompletedEventArgs>(sobject_GetMasterFileTransmissionUpdateCompleted);
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                IsLoading = false;
                myFlipper.StopTimer();
                return;
            }
            List<ListContainer> LstErrorFlag = null;
            // After the early return e.Error is null here, so the outcome depends on
            // DeCompressor.Execute.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out LstErrorFlag, true))
            {
                IsLoading = false;
                myFlipper.StopTimer();
                var ie = DeCompressor.Execute<List<Model.ModMasterFileTransaction>>(LstErrorFlag[0].ListItem);
                for (int i = 0; i <= ie.Count() - 1; i++)
                {
                    DateTime lcDate = ie[i].STARTTIME;
                    DateTime lcDate2 = ie[i].ENDTIME;
                    TimeSpan ts = lcDate2 - lcDate;
                    String lnTS = ts.ToString();
                    ie[i].TIMEINSECONDS = lnTS;
                }
                grConMastFile.ItemsSource = ie;
                lnTotalFiles = ie.Count();
                lnFilesCompleted = ie.Count();
                lnPercentage = 100;
                txtTotalFiles.Header = "Total Files ";
                txtTotalFiles.Content = lnTotalFiles.ToString();
                txtFilesOver.Header = "Files Over ";
                txtFilesOver.Content = lnFilesCompleted.ToString();
                txtPercentageComplete.Header = "% Completion " + lnPercentage.ToString();
                txtPercentageComplete.Content = lnPercentage.ToString();
                MessageHelper.Show("Master Files Transmitted to the Current Year", "Master File Transmission");
            }
        }
        #region Save Methods Server
        /// <summary>
        /// The whole body is inside a try, so any exception, including one from the Substring
        /// checks, is logged instead of rising to the caller.
        /// </summary>
        private void mClient_LD_DataTableCompleted(object sender, ServiceReference1.LD_DatatableCompletedEventArgs e)
        {
            try
            {
                mClient.LD_DatatableCompleted -= new EventHandler<ServiceReference1.LD_DatatableCompletedEventArgs>(mClient_LD_DataTableCompleted);
                // e.p_Error must be at least two characters long, because Substring(0, 2) throws
                // on a shorter or null value and the catch below logs it.
                if (DeCompressor.ErrorHandle(e.Error) && e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        string retValue = e.Result.ZipName;
                        // Only a zip name beginning with "01~" is shown; any other name is kept
                        // silent. A name shorter than three characters throws and is logged.
                        if (retValue.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(retValue);
                        }
                    }
                    else
                        MessageHelper.Show(e.p_Error);
                }
                else
                    MessageHelper.Show(e.p_Error);
            }
            catch (Exception ex)
            {
                // The message, the stack trace and this method's name are written to the error
                // log.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #endregion

        #region Export to Excel
        private void ExcelClick()
        {
            try
            {
                //Log the click
                mOptionHis = ServiceFactory.CreateAddonServiceClient();
                // Records the Excel click in option history with the module name, the action text
                // and the numeric argument 1481.
                mOptionHis.OptionHistoryAsync("System Support", "Master Transmission-Excel Click", 1481);
                string p_strHeader = "";
                string lcOrderDate;
                // With financial year X, the header reads "Master Files Transmission for the
                // Financial Year : X |".
                lcOrderDate = string.Format("Master Files Transmission for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                p_strHeader = p_strHeader + lcOrderDate;
                if (p_strHeader == null) p_strHeader = "";
                string p_strHeaderLeft;
                string p_strHeaderRight;
                p_strHeaderLeft = "";
                p_strHeaderRight = "";

                GridControl lcExportThisGrid;
                lcExportThisGrid = grConMastFile;
                // Exports the grid's current rows, with the company telephone number and the
                // application's Excel version setting. A non-empty result string is shown as the
                // completion message.
                string result = TalteTra.ExportToExcel.ExportDataGrid(lcExportThisGrid, "MasterTransmission.xml", "MasterTransmission", p_strHeader, CurrentCompany.Telnofen, p_strHeaderLeft, p_strHeaderRight, AppResources.XLVersion);

                if (!string.IsNullOrWhiteSpace(result))
                    MessageHelper.Show(result, "Export Done Sucessfully", string.Empty);

            }
            catch (Exception ex)
            {
                // Any export failure is shown as a message rather than thrown.
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        #region Grid Column Generator
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox cs = new SearchBox();
                // These pipe-separated strings line up by position, six entries each. For example,
                // the fifth entry maps the "Time Taken" caption to TIMEINSECONDS, which holds the
                // elapsed-time text.
                string FieldCaption = "Serial #|Table Description|Start Time|End Time|Time Taken|Total Rows";
                string FieldWidth = "100|300|120|120|120|120";
                string FieldAlignment = "N|C|C|C|N|N";
                string FieldName = "SUBCODE|OPERATIONNAME|STARTTIME|ENDTIME|TIMEINSECONDS|TOTALROWS";
                string FieldVisbility = "Y|Y|Y|Y|Y|Y";
                string FieldGrouping = "N|N|N|N|N|N";
                cs.Generate(FieldCaption, FieldName, FieldVisbility, FieldWidth, FieldAlignment, FieldGrouping, grConMastFile);
                FieldGrouping = null;
                FieldAlignment = null;
                FieldWidth = null;
                FieldVisbility = null;
                FieldName = null;
                FieldCaption = null;
                cs = null;
            }
            catch (Exception ExceptionObj)
            {
                // A failure while building the columns is shown with a "01~" prefix and this
                // method's name.
                MessageHelper.Show("01~Error Description : " + ExceptionObj.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Support Methods

        public string GetTitle()
        {
            return "Master Files Transmission";
        }

        /// <summary>
        /// Focus starts on the direct-transfer checkbox, because Save reads it first.
        /// </summary>
        public Control DefaultFocusableControl
        { get { return chkDirectTransfer; } }

        #endregion

        #region Disposable

        public void Dispose()
        {
            // The static event is detached first, because as long as it is subscribed it keeps a
            // reference to this control and would keep calling it after disposal.
            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            if (sobject != null)
            {
                sobject.Abort();
                sobject.GetMasterFileTransmissionUpdateCompleted -= new EventHandler<SystemSupportProxy.GetMasterFileTransmissionUpdateCompletedEventArgs>(sobject_GetMasterFileTransmissionUpdateCompleted);
                sobject = null;
            }
            if (_ReportDataProxy != null)
            {
                _ReportDataProxy.Abort();
                _ReportDataProxy.FiletoClszipCompleted -= new EventHandler<ReportDataProxy.FiletoClszipCompletedEventArgs>(_ReportDataProxy_FiletoClszipCompleted);
                _ReportDataProxy = null;
            }
            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy.GetMasterFileTransmissionUpdateCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_GetMasterFileTransmissionUpdateCompleted);
                _ReportProgressDuplexProxy = null;
            }
            if (mClient != null)
            {
                mClient.Abort();
                mClient.LD_DatatableCompleted -= new EventHandler<ServiceReference1.LD_DatatableCompletedEventArgs>(mClient_LD_DataTableCompleted);
                mClient = null;
            }
            if (mOptionHis != null)
            {
                mOptionHis.Abort();
                mOptionHis.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHis_GetRolesDetailsCompleted);
                mOptionHis = null;
            }
            txtTotalFiles = null;
            txtFilesOver = null;
            txtPercentageComplete = null;
            btnBasic = null;
            // The totals are reset and the control references cleared so the disposed view holds
            // no result state.
            this.lnPercentage = this.lnFilesCompleted = this.lnTotalFiles = 0;
            this.lcSql = p_Error = null;
            this.chkDirectTransfer = null;
            this.grConMastFile = null;
            this.grVwMastFile = null;
            this.layoutGroup2 = null;
            this.mainlayout = null;
        }
        #endregion
        #region Shortcut Bind
        private void ShortCutBind()
        {
            List<AppControls.tbllds> tblList = new List<AppControls.tbllds>();
            // Unlike the Save entry, the Excel shortcut has no STr4 key.
            tblList.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            tblList.Add(new AppControls.tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "MASTFILETRANSMIT" });
            ShortcutKeyInfo.FillGrid(tblList, true);
            tblList = null;
        }
        #endregion
    }
}
