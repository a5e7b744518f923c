/*
 * Handles the report's toolbar, scheduled-job setup and export upload. ButtonNavigation wires the
 * toolbar buttons to the handlers here. A scheduled job is built in SetJob, serialized and
 * compressed in SetJobUrl, and uploaded as a file. When the upload finishes, the job is registered
 * with InsertJobDetailsAsync and the user is told the outcome. ExportClick uploads report rows in
 * the same serialize-then-compress way, and both uploads use the shared objUploader field.
 */
using AppControls;
using DevExpress.XtraPrinting;
using FenraTo.AddonProxy;
using FenraTo.iTradeProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO.Compression;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    /// <summary>
    /// Interaction logic for CashSegCumulative.xaml
    /// </summary>
    public partial class CashSegCumulative : BaseControl
    {
        #region Method
        /// <summary>
        /// Turns all eleven filter inputs on the zoom form on or off together, so they are either
        /// all editable or all locked.
        /// </summary>
        void EnableZoomControls(bool llStatus1)
        {
            _frmZoom.cbcExchange.IsEnabled = llStatus1;
            _frmZoom.cbcBookType.IsEnabled = llStatus1;
            _frmZoom.spnSettlement.IsEnabled = llStatus1;
            _frmZoom.spnSettleTo.IsEnabled = llStatus1;
            _frmZoom.cbcFirm.IsEnabled = llStatus1;
            _frmZoom.cboProduct.IsEnabled = llStatus1;
            _frmZoom.ddpFromDate.IsEnabled = llStatus1;
            _frmZoom.ddpToDate.IsEnabled = llStatus1;
            _frmZoom.ddpMktDate.IsEnabled = llStatus1;
            _frmZoom.leAccCode.IsEnabled = llStatus1;
            _frmZoom.txtAccName.IsEnabled = llStatus1;
        }
        /// <summary>
        /// ButtonNavigation....
        /// </summary>
        private void ButtonNavigation()
        {
            // Each delegate runs its handler and then returns true. Print, mail, Excel and info
            // are called with false.
            this.navCrud.RefreshFunc = delegate () { this.RefreshClick(); return true; };
            this.navCrud.PrintFunc = delegate () { PrintClick(false); return true; };
            this.navCrud.SendMailFunc = delegate () { EmailClick(false); return true; };
            this.navCrud.ExportToExcelFunc = delegate () { ExcelClick(false); return true; };
            this.navCrud.InfoFunc = delegate () { this.InfoClick(false); return true; };
            this.navCrud.BrowseFunc = delegate () { this.BrowseClick(); return true; };
            this.navCrudOK.OkFunc = delegate () { this.OkClick(); return true; };
            this.navCrudOK.ExportFunc = delegate () { this.ExportClick(); return true; };
            this.navCrudOK.InfoFunc = delegate () { this.InfoClick(false); return true; };
            // The scheduled-job button gets a handler only for this option type. For any other
            // option type it stays unassigned.
            if (OptionType == "PersonalAd2764")
                navCrudOK.ScheduledJobFunc = delegate () { SetJob(); return true; };
        }

        /// <summary>
        /// Builds one daily job from the current date range and time box, then passes the list to
        /// SetJobUrl for upload.
        /// </summary>
        private void SetJob()
        {
            if (OptionType == "PersonalAd2764")
            {
                // Records the button use in the option history before the job is built. This only
                // happens for this option type.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Personal Addon III", "SYDALIA Portfolio Export - Job Set Click", 2764);
            }
            //convertion String To DateTime
            DateTime obTime = DateTime.ParseExact(ctxtTime.DisplayText, "HH:mm:ss tt", new System.Globalization.CultureInfo("en-GB"));
            // The current URL is lowercased first, so "Service1.svc" in any casing matches
            // "service1.svc". The inserted page name keeps its own casing.
            string lJobUrl = app.Current_Url.ToLower().Replace("service1.svc", "ExecuteAutoJob.aspx?srvSendVal=");
            // The job is appended to the mScheduledList field without clearing it, and the whole
            // list is serialized. The job name drops every "0" from the firm number, so a firm
            // number of "0105" gives a suffix of "15". Both query dates use a day, three-letter
            // month and four-digit year format.
            mScheduledList.Add(new ModelValtetoScheduler()
            {
                JobName = "LD_AD_STCIPRTFOLIOEXP_" + CurrentCompany.Firmnumber.Replace("0", ""),
                jobtype = "Daily",
                OptionName = "SYDALIA PortFolio Export",
                jobFor = 9,
                JobStartDate = ddpFromDate.DateTime,
                JobStartTime = obTime,
                mcJobEndDateTime = ddpToDate.DateTime,
                queryString = "&tcStartDate=" + ddpFromDate.DateTime.ToString("ddMMMyyyy") + "&tcEndDate=" + ddpToDate.DateTime.ToString("ddMMMyyyy") + "&srvOption=sydaliaPortfolio",
                isFTPNeeded = false,
                JobInterval = 1,
                url = lJobUrl
            });
            SetJobUrl(mScheduledList);
        }

        /// <summary>
        /// Returns true as soon as the upload starts, not when the job is registered. The result
        /// and any error arrive later through the uploader events.
        /// </summary>
        public bool SetJobUrl(List<ModelValtetoScheduler> mScheduledList)
        {
            // The loading state stays on until the upload fails or the job registration completes.
            IsLoading = true;
            bool llScheduledResult = true;

            Random random = new Random();
            // The file name joins a random number from 1 to 999999 with the UTC time of day, with
            // its colons and dots removed. For example, 4821 and 09:15:30.1234567 give
            // "48210915301234567.txt".
            string lcTime = string.Format("{0}{1}", random.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            mResult = ServerSerialization.Client.Serialize(mScheduledList);
            // The serialized bytes are compressed before upload, and this is the payload the
            // server-side job reader receives.
            byte[] abc = DeCompressor.GetCompressedByteArray(mResult);
            objUploader = new Uploader(lcTime, abc);
            // The handlers are attached before StartUpload, so the upload's outcome reaches them.
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUploader_FileUploadCompleted);
            objUploader.StartUpload();
            return llScheduledResult;
        }

        /// <summary>
        /// Takes action only when the upload state is Finished. It then sends the uploaded file's
        /// name to InsertJobDetailsAsync with false and 0, so the server registers the job from
        /// that file.
        /// </summary>
        void oUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            bool lbIncrease = false;
            _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
            if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.Finished)
            {
                // Detaches itself so a later upload on the same uploader does not register the job
                // twice.
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUploader_FileUploadCompleted);
                _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
                // The completion handler is attached before the async call is made.
                _proxyItrade.InsertJobDetailsCompleted += new EventHandler<InsertJobDetailsCompletedEventArgs>(_proxyItrade_InsertJobDetailsCompleted);
                _proxyItrade.InsertJobDetailsAsync(e.ItemInfo.Name.ToString(), lbIncrease, 0);
            }
        }
        /// <summary>
        /// Turns off loading as soon as the registration reply arrives. A success message appears
        /// only when ErrorHandle passes and the reply's result can be unpacked into a job list.
        /// </summary>
        void _proxyItrade_InsertJobDetailsCompleted(object sender, InsertJobDetailsCompletedEventArgs e)
        {
            _proxyItrade.InsertJobDetailsCompleted -= new EventHandler<InsertJobDetailsCompletedEventArgs>(_proxyItrade_InsertJobDetailsCompleted);
            IsLoading = false;
            List<ModelValtetoScheduler> listRollOver = new List<ModelValtetoScheduler>();
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute(e.Result, out listRollOver))
            {
                MessageHelper.Show("Job Scheduled Process Completed", "Completed");
                IsLoading = false;
            }
        }
        /// <summary>
        /// Detaches itself, clears the loading state and shows the uploader's error text.
        /// </summary>
        void oUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUploader_UploadError);
            IsLoading = false;
            MessageHelper.Show(e.Message, "Error");
        }

        /// <summary>
        /// Opens a new search box and sets it up for browsing. IsBrowseClick is true during
        /// GridBrowseWindow and FinalCashSegmentCumul and is reset after the latter returns.
        /// </summary>
        private void BrowseClick()
        {
            if (OptionType == "PersonalAd2566")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("QuanevoData", "Personal Addon II -  Portfolio Position -  Browse Clik", 2566);
            }
            mBROWGenrater = new SearchBox();
            IsBrowseClick = true;
            GridBrowseWindow();
            mBROWGenrater.Open(true);
            mBROWGenrater.GridView.ShowGroupPanel = false;
            mBROWGenrater.KeepPosition = false;
            mBROWGenrater.HorizontalAlignment = HorizontalAlignment.Center;
            mBROWGenrater.VerticalAlignment = VerticalAlignment.Center;
            FinalCashSegmentCumul(OptionType, false);
            IsBrowseClick = false;
        }

        /// <summary>
        /// Does nothing when the grid has no data source. The upload starts only if there is at
        /// least one row to send.
        /// </summary>
        private void ExportClick()
        {
            if (grConCashSegCul.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (OptionType == "PersonalAd2764")
                    mOptionHistory.OptionHistoryAsync("Personal Addon III", "SYDALIA Portfolio Export - Export Click", 2764);
                if (OptionType == "PersonalAd2770")
                    mOptionHistory.OptionHistoryAsync("Personal Addon III", "CALTENEX Portfolio Export - Export Click", 2770);
                if (OptionType == "brPersonalAd2879")
                    mOptionHistory.OptionHistoryAsync("Personal Addon III", "CALTENEX FT Mobile Portfolio Export - Export Click", 2879);

                List<CashSegmentCumulativeSC> selectedRows = new List<CashSegmentCumulativeSC>();
                List<CashSegmentCumulativeSC> lParameter = listNetFinalDel;
                // For these option types the export takes the grid's visible rows in their
                // displayed order, so the grid's current filtering and sorting apply. Group header
                // rows are skipped because they have no data row. Other option types send the
                // whole listNetFinalDel list.
                if (OptionType.Equals("PersonalAd2770") || OptionType == "PersonalAd2879")
                {
                    for (int i = 0; i < grConCashSegCul.VisibleRowCount; i++)
                    {
                        int lnRowHandle = grConCashSegCul.GetRowHandleByVisibleIndex(i);
                        if (grConCashSegCul.IsGroupRowHandle(lnRowHandle))
                            continue;
                        CashSegmentCumulativeSC row = grConCashSegCul.GetRow(lnRowHandle) as CashSegmentCumulativeSC;
                        selectedRows.Add(row);
                    }
                    lParameter = selectedRows;
                }

                if (lParameter.Count() > 0)
                {
                    IsLoading = true;
                    // The upload is named with a ".zip" extension and carries the compressed
                    // serialized rows.
                    lcXmlfile = bllBase.getFileName() + ".zip";
                    byte[] mResult = ServerSerialization.Client.Serialize(lParameter);
                    byte[] abc = DeCompressor.GetCompressedByteArray(mResult);
                    objUploader = new Uploader(lcXmlfile, abc);
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
            }
        }

        #endregion Method
    }
}
