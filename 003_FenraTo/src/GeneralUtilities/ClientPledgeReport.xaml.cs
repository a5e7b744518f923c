/*
 * Collects client pledge report options, sends them to report services and delivers the result as
 * printed or file output, a downloaded zip, an in-app preview, an on-screen grid, or per-client
 * PDFs with live status. At start-up the saved default settings are fetched asynchronously and
 * applied to the controls. CommandSaveSetting saves them back as a serialized key/value
 * dictionary, and CommandSave uploads them as a pipe-delimited layout string. OkClick copies the
 * client selection controls into shared fields, picks a service call by output type, and the
 * matching completion handler routes the result. A reusable search window fills client ranges or
 * multi-client (UDS) selections through radio-button filters. Every service call is asynchronous:
 * handlers detach themselves, and Dispose detaches the rest.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Input;
using AppControls;
using FenraTo.QueryDataProxy;
using Model;
using FenraTo.MISReportProxy;
using System.Management;
using System.ServiceModel;
using DevExpress.Xpf.Core;
using System.Windows.Controls;
using System.Linq;
using FenraTo.ReportDataProxy;
using System.IO;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Printing;
using FenraTo.ReportProgressDuplexProxy;
using DevExpress.XtraPrinting;
using System.Timers;

namespace FenraTo.GeneralUtilities
{
    public partial class ClientPledgeReport : BaseControl, IBaseControl
    {
        /// <summary>
        /// Created by each CommandSave run. Its completion handler starts the layout save on the
        /// reports service, and Dispose detaches and disposes it.
        /// </summary>
        Uploader objUploader;

        /// <summary>
        /// Set by ShowSearch: true when opened from ButtonInfo_Click and false from
        /// ButtonInfo_Click_1.
        /// </summary>
        bool IsRangeFromSelected { get; set; }

        SearchBox generateCol = new SearchBox();
        /// <summary>
        /// A single search window instance is kept for the life of the control. DefaultSettings
        /// wires its handlers and Dispose detaches them.
        /// </summary>
        LDSearchWindow frmSearch = new LDSearchWindow();

        /// <summary>
        /// Each report request replaces this with a new client. Completion handlers unsubscribe
        /// from whichever client the field holds when they run.
        /// </summary>
        ReportDataProxy.MyServiceClient loutil = null;
        ReportProgressDuplexProxy.ReportProgressServiceClient loReport = null;
        MISReportProxy.MISReportsServiceClient _MISReportProxy = null;
        QueryDataProxy.QuanevoDataServiceClient loWebSrv = null;
        AddonProxy.AddonServiceClient mOption = null;

        /// <summary>
        /// Rows picked in the search window in UDS mode, rebuilt on each completed UDS search.
        /// </summary>
        List<getClientlisttable> loSelectedList = null;

        SearchBox grdColumnGenerate = null;

        List<EmailLogGrid> lstEmailLogGrid = null;

        /// <summary>
        /// Rows for the shortcut-key help grid, filled once by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        /// <summary>
        /// Pipe-delimited column layout strings shared by GridColumnCreator (result grid) and
        /// GridColumnGenerator (search grid). Each of them overwrites these before generating
        /// columns.
        /// </summary>
        string lcFieldHeader = string.Empty, lcFieldName = string.Empty, lnColumnWidth = string.Empty;
        string lcDataType = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;
        string lcFilter = string.Empty, tcSubString = string.Empty;
        /// <summary>
        /// Export file name returned by the last report callback. The export save dialog derives
        /// its default name from it.
        /// </summary>
        string tcExxportfile = string.Empty;

        /// <summary>
        /// Zip payload returned with the last report response. A null value after export means
        /// there is nothing to save.
        /// </summary>
        clsZipFile tczipfile = null;

        RadioButton ctrl = null; RadioButton ctrl1 = null;

        string Filter = string.Empty;
        string cFileName = string.Empty;

        /// <summary>
        /// Client range and filter values read by OkClick and sent with each request. They are
        /// overwritten only when the matching selection branch in OkClick runs, so otherwise
        /// earlier values remain.
        /// </summary>
        string lcStartClientCode = string.Empty, lcEndClientCode = string.Empty;
        string lcStartClientName = string.Empty, lcEndClientName = string.Empty;
        string lcClientFilter = string.Empty, lcBranchCode = string.Empty;
        /// <summary>
        /// Collects "client,branch;" pairs from UDS searches. It is appended to in
        /// frmSearch_SearchDone and cleared only in Dispose.
        /// </summary>
        string SelectedText = string.Empty;
        string FileName = string.Empty;
        string tcReportName = string.Empty;
        SaveFileDialog fileDialog = null;

        DownloadEngine DownloadEngine = null;

        /// <summary>
        /// Rows from the last successful report call. For per-client PDF output it is replaced by
        /// one row per client code.
        /// </summary>
        List<ClientPledgeRptSC> lstClientPledge = new List<ClientPledgeRptSC>();
        List<getClientlisttable> lo = new List<getClientlisttable>();
        /// <summary>
        /// True until the first client list arrives. That first arrival moves focus back to the
        /// output combo.
        /// </summary>
        bool flag = true;

        /// <summary>
        /// Settings containers from the last settings fetch, replaced on each completion.
        /// </summary>
        List<ListContainer> mContainer = null;

        public ClientPledgeReport()
        {
            InitializeComponent();
            // FillControls also starts the asynchronous settings fetch. Its result arrives in a
            // callback and can overwrite the date defaults assigned below.
            FillControls();

            DefaultSettings();

            // Each date editor starts at today with the time removed. Formatting to dd/MM/yyyy and
            // parsing back with en-GB culture yields midnight of the current day.
            dtStartCreationDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));
            dtEndCreationDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));
            dtSpanDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));
            dtHoldingDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));
            dtBenFromDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));
            dtBenEndDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));
            dtFutureDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));
            // Attached after the initial dates are assigned. The handler acts only when the start
            // date loses focus.
            dtStartCreationDate.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtStartCreationDate_Validate);
            navCrud.ShowSettings = true;
            ShortCutBind();
            GridColumnCreator();
            _CurrActionControl = navCrud;
        }
        void dtStartCreationDate_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Only validation caused by leaving the field refetches settings. It passes
            // "LostFocus", so the callback reapplies just the saved dates and leaves the check
            // boxes and exchange alone.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                FillSetting("LostFocus");
            }
        }

        void ShortCutBind()
        {
            // The Alt+O entry describes the OK action. InfoClick shows this grid through the base
            // control.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
           
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        private void FillControls()
        {
            // The order of these output choices fixes the SelectedIndex values tested in
            // ccboOutput_SelectedIndexChanged: 0 Print, 1 File, 2 Dos Preview, 3 Window Preview, 4
            // PDF, 5 Entire PDF, 6 Dat File, 7 Screen. The text values are compared by name in
            // OkClick and the callbacks.
            List<tblld> sourceData = new List<tblld>();
            sourceData.Add(new tblld() { Str1 = "Print" }); sourceData.Add(new tblld() { Str1 = "File" });
            sourceData.Add(new tblld() { Str1 = "Dos Preview" }); sourceData.Add(new tblld() { Str1 = "Window Preview" });
            sourceData.Add(new tblld() { Str1 = "PDF" }); sourceData.Add(new tblld() { Str1 = "Entire PDF" });
            sourceData.Add(new tblld() { Str1 = "Dat File" }); sourceData.Add(new tblld() { Str1 = "Screen" });

            ccboOutput.ValueMember = "Str1"; ccboOutput.DisplayMember = "Str1";
            ccboOutput.SelectedIndex = 0;
            ccboOutput.ItemsSource = sourceData;

            // BeginInvoke defers the focus change until the dispatcher finishes the current work.
            Dispatcher.BeginInvoke(() => { ccboOutput.Focus(); });

            // Each exchange item starts with a letter code. OkClick and CommandSave map that first
            // letter to a segment list.
            cboExch.Items.Add("B: BSE");
            cboExch.Items.Add("N: NSE");
            cboExch.Items.Add("M: CALTATRA");
            cboExch.SelectedIndex = 0;
            // An empty option type makes the callback apply every saved setting through
            // AssignSetting.
            FillSetting("");
        }


        /// <summary>
        /// Each call creates a new data client and subscribes the completion handler to it.
        /// OptionType is the proxy call's final, user-state argument; the handler reads it back as
        /// e.UserState to choose a dates-only or a full apply.
        /// </summary>
        private void FillSetting(string OptionType="")
        {
            loWebSrv = ServiceFactory.CreateQuanevoDataClient();

            // The start date's display text is normalised by Helper.year4Dig and parsed as
            // dd/MM/yyyy. Settings are requested for that date under this form's settings key.
            DateTime startdate = DateTime.ParseExact(Helper.year4Dig(dtStartCreationDate.DisplayText), "dd/MM/yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("en-GB"));

            loWebSrv.getFormAssignSettingCompleted += new EventHandler<getFormAssignSettingCompletedEventArgs>(loWebSrv_getFormAssignSettingCompleted);
            loWebSrv.getFormAssignSettingAsync(startdate, "brSEBIInspec2640", OptionType);

        }

        /// <summary>
        /// Expects exactly one container holding a serialized string dictionary. Any other count, a
        /// null item or a failed decompress leaves the controls unchanged, though IsLoading is
        /// still cleared.
        /// </summary>
        void loWebSrv_getFormAssignSettingCompleted(object sender, getFormAssignSettingCompletedEventArgs e)
        {
            IsLoading = false;
            mContainer = new List<ListContainer>();
            loWebSrv.getFormAssignSettingCompleted -= new EventHandler<getFormAssignSettingCompletedEventArgs>(loWebSrv_getFormAssignSettingCompleted);
            if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer))
            {
                if (mContainer != null && mContainer.Count == 1 && mContainer[0] != null && mContainer[0].ListItem != null)
                {

                    var loDic = ServerSerialization.Client.Deserialize(mContainer[0].ListItem) as System.Collections.Generic.Dictionary<string, string>;
                    if (Convert.ToString(e.UserState) == "LostFocus")
                        setDefDate(loDic);
                    else
                        AssignSetting(loDic);
                }
            }
        }

        /// <summary>
        /// Applies a saved-settings dictionary: first the dates, then the exchange text and each
        /// check box keyed by its control name. Last comes the DisableCtrl flag, which is passed
        /// with this form's key and the comma-separated list of selection controls to
        /// BaseControl.DisableCtrl.
        /// </summary>
        private void AssignSetting(System.Collections.Generic.IDictionary<string, string> loDic)
        {
            setDefDate(loDic);
            Helper.getDicTextEdit(loDic, "cboExch", cboExch);
            Helper.getDicCheckEdit(loDic, "chkClearbal", chkClearbal);
            Helper.getDicCheckEdit(loDic, "chkInclMar", chkInclMar);
            Helper.getDicCheckEdit(loDic, "chkBenTopool", chkBenTopool);
            Helper.getDicCheckEdit(loDic, "chkEconfirm", chkEconfirm);
            Helper.getDicCheckEdit(loDic, "chkExcludeSEBIexcep", chkExcludeSEBIexcep);
            Helper.getDicCheckEdit(loDic, "chkSegAct", chkSegAct);
            Helper.getDicCheckEdit(loDic, "chkBenMar", chkBenMar);
            Helper.getDicCheckEdit(loDic, "chkEntireCli", chkEntireCli);
            Helper.getDicCheckEdit(loDic, "chkExFuTran", chkExFuTran);
            Helper.getDicCheckEdit(loDic, "chkIgEconfirm", chkIgEconfirm);
            Helper.getDicCheckEdit(loDic, "chkDay2Pled", chkDay2Pled);           
            bool disCtrl = Convert.ToBoolean(Helper.getDicVal(loDic, "DisableCtrl"));
            BaseControl.DisableCtrl(this, disCtrl, "brSEBIInspec2640", "ccboOutput,dtStartCreationDate,dtEndCreationDate,cboExch,chkEntireCli,chkEntireAccounts,chkAlphabeticalSelects,txtFrom,txtTo,chkRange,chkUDS,UdsSearchBtn,butNameFrom,butNameTo");
           
        }

        private void setDefDate(System.Collections.Generic.IDictionary<string, string> loDic)
        {
            // DateSetting holds the seven pipe-separated dates written by CommandSaveSetting in
            // the order start, end, dtBenFromDate, dtBenEndDate, span, holding, future. A value
            // with fewer than seven parts changes nothing.
            string[] dateSetting = Helper.getDicVal(loDic, "DateSetting").Split('|');
            if (dateSetting.Length >= 7)
            {
               
                // Index 0, the saved start date, is not assigned, so the start date currently in
                // the editor stays. Indexes 1 to 6 follow the save order.
                Helper.DateAssign(dtEndCreationDate, dateSetting[1]);               
                Helper.DateAssign(dtBenFromDate, dateSetting[2]);
                Helper.DateAssign(dtBenEndDate, dateSetting[3]);
                Helper.DateAssign(dtSpanDate, dateSetting[4]);
                Helper.DateAssign(dtHoldingDate, dateSetting[5]);
                Helper.DateAssign(dtFutureDate, dateSetting[6]);
            }
        }

        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            ShowSearch(true);
        }

        /// <summary>
        /// Wires the toolbar actions and the search window events. OK, Info and Export are wrapped
        /// in lambdas that return true, while SettingsFunc and SaveFunc take the bool-returning
        /// methods directly.
        /// </summary>
        private void DefaultSettings()
        {
            this.navCrud.OkFunc = () => { OkClick(); return true; };
            this.navCrud.InfoFunc = () => { InfoClick(); return true; };
            this.navCrud.ExportFunc = () => { ExportClick(); return true; };
            this.navCrud.SettingsFunc = CommandSaveSetting;
            this.navCrud.SaveFunc = CommandSave;
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);

            // Sets the initial enabled state of the client selection controls from the Entire
            // Accounts and alphabetical check boxes.
            EnabledControls();

            Dispatcher.BeginInvoke(() => { ccboOutput.Focus(); });

        }

        /// <summary>
        /// Yes saves the current controls as this form's default settings, Cancel deletes the saved
        /// defaults, and any other answer does nothing. The method returns true in every case.
        /// </summary>
        bool CommandSaveSetting()
        {
            ErrorWindow.Result tobjResult = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.OkCancel, "");

            if (tobjResult == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
                System.Collections.Generic.IDictionary<string, string> loDic = new System.Collections.Generic.Dictionary<string, string>();


                // The dates are joined in a fixed order that setDefDate reads back by index.
                // Adding a date means appending it here and reading the new index there.
                loDic.Add("DateSetting", string.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}", Helper.DateFormat(dtStartCreationDate), Helper.DateFormat(dtEndCreationDate), Helper.DateFormat(dtBenFromDate), Helper.DateFormat(dtBenEndDate), Helper.DateFormat(dtSpanDate), Helper.DateFormat(dtHoldingDate), Helper.DateFormat(dtFutureDate)));
                loDic.Add("ccboOutput", cboExch.Text);
                loDic.Add("cboExch", cboExch.Text);
                loDic.Add("chkClearbal", Helper.ChktoString(chkClearbal));
                loDic.Add("chkInclMar", Helper.ChktoString(chkInclMar));
                loDic.Add("chkBenTopool", Helper.ChktoString(chkBenTopool));
                loDic.Add("chkEconfirm", Helper.ChktoString(chkEconfirm));
                loDic.Add("chkExcludeSEBIexcep", Helper.ChktoString(chkExcludeSEBIexcep));
                loDic.Add("spnNosCopy", spnNosCopy.Text);
                loDic.Add("ctxtFileName", ctxtFileName.Text);
                loDic.Add("chkSegAct", Helper.ChktoString(chkSegAct)); 
                loDic.Add("chkBenMar", Helper.ChktoString(chkBenMar));
                loDic.Add("chkEntireCli", Helper.ChktoString(chkEntireCli));                
                loDic.Add("chkExFuTran", Helper.ChktoString(chkExFuTran));
                loDic.Add("chkIgEconfirm", Helper.ChktoString(chkIgEconfirm));                
                loDic.Add("chkDay2Pled", Helper.ChktoString(chkDay2Pled));                
                loDic.Add("chkEntireAccounts", Helper.ChktoString(chkEntireAccounts));
                loDic.Add("chkAlphabeticalSelects", Helper.ChktoString(chkAlphabeticalSelects));
                loDic.Add("txtFrom", txtFrom.Text);
                loDic.Add("txtTo", txtTo.Text);               
                // The two radio buttons are stored as "1" or "0" directly, while the check editors
                // go through Helper.ChktoString.
                loDic.Add("chkRange", chkRange.IsChecked == true ? "1" : "0");
                loDic.Add("chkUDS", chkUDS.IsChecked == true ? "1" : "0");
                loDic.Add("ctxtUdsSel", ctxtUdsSel.Text);
                loDic.Add("butNameFrom", butNameFrom.Text);
                loDic.Add("butNameTo", butNameTo.Text);
                
                // The dictionary is serialized and saved under the same key string that
                // FillSetting requests.
                byte[] toDefaultSettingsStream = ServerSerialization.Client.Serialize(loDic);
                new CommonAsyncMethods().SaveDefSetting("brSEBIInspec2640", toDefaultSettingsStream);
                IsLoading = false;
            }
            else if (tobjResult == ErrorWindow.Result.Cancel)
                new CommonAsyncMethods().DeleteeDefSetting("brSEBIInspec2640");

            return true;
        }

        /// <summary>
        /// Packs the current options into a layout record, compresses it and uploads it under a
        /// random file name. Once the upload reports Uploaded, objUploader_FileUploadCompleted asks
        /// the reports service to save the layout from that file.
        /// </summary>
        private bool CommandSave()
        {

            LayoutSC tocontainerLand = new LayoutSC();

            tocontainerLand.cSoftwaretype = "AS";
            tocontainerLand.gcUserName = (Application.Current as App).gcUserid;
            tocontainerLand.NReportCode = 1;
            tocontainerLand.LayoutName = "ClientPled";
            tocontainerLand.Status = "S";

            int cSegment = 1;
            // Maps the exchange text's first letter to a segment list. For example, an item
            // starting with N gives "N,XC", and text matching none of the listed letters gives an
            // empty string.
            string cs = cboExch.Text.StartsWith("B") ? "B,FX"
                    : cboExch.Text.StartsWith("N") ? "N,XC"
                    : cboExch.Text.StartsWith("X") ? "X"
                    : cboExch.Text.StartsWith("M") ? "M,MC,SX"
                    : cboExch.Text.StartsWith("Z") ? "Z"
                    : cboExch.Text.StartsWith("E") ? "E"
                    : "";


         

            // The start date as an eight-digit yyyyMMdd integer, sent alongside the date values.
            Int32 no = Convert.ToInt32(dtStartCreationDate.DateTime.ToString("yyyyMMdd"));

            // chkIgEconfirm_Checked and chkEconfirm_Checked set tnIgnoreeconfirm to 1 or 2. When
            // both boxes are unchecked it is reset to 0, so an earlier choice is not sent.
            if (chkEconfirm.IsChecked == false && chkIgEconfirm.IsChecked == false)
                tnIgnoreeconfirm = 0;

            Int32 lnDay2Ple = chkDay2Pled.IsChecked == true ? 1 : 0;

            List<ListContainer> mContainer = new List<ListContainer>();

            // Nineteen pipe-separated fields in fixed positions. The fourth and fifth are
            // whole-day differences: a start date ten days after the end date gives 10, and an end
            // date after the start gives a negative number. DateTime fields are written in the
            // current culture's default string form.
            string loParameter = string.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}|{8}|{9}|{10}|{11}|{12}|{13}|{14}|{15}|{16}|{17}|{18}",
                Convert.ToInt32(chkInclMar.EditValue),
                Convert.ToInt32(chkClearbal.EditValue),
                Convert.ToInt32(chkBenMar.EditValue),
                (dtStartCreationDate.DateTime - dtEndCreationDate.DateTime).Days,
                (dtStartCreationDate.DateTime - dtSpanDate.DateTime).Days,
                no,
                Convert.ToInt32(chkEntireCli.EditValue),
                (chkSegAct.IsChecked == true ? 1 : 0),
                cs,
                dtHoldingDate.DateTime,
                Convert.ToInt32(chkBenTopool.EditValue),
                dtBenFromDate.DateTime,
                dtBenEndDate.DateTime,
                Convert.ToInt32(chkExFuTran.EditValue),
                dtFutureDate.DateTime,
                tnIgnoreeconfirm,
                cSegment,
                Convert.ToInt32(chkExcludeSEBIexcep.EditValue),
                lnDay2Ple
                );

            // The parameter string is stored as ASCII bytes, so any character outside ASCII
            // becomes '?'.
            mContainer.Add(new ListContainer() { ListItem = System.Text.Encoding.ASCII.GetBytes(loParameter) });
            tocontainerLand.LayoutStream = ServerSerialization.Client.Serialize(mContainer);

            byte[] toLandSC = ServerSerialization.Client.Serialize(tocontainerLand);
            // The serialized layout record is compressed before upload.
            byte[] tozippedLandSC = DeCompressor.GetCompressedByteArray(toLandSC);

            Random loRand = new Random();
            // The name is a random number from 1 to 999999 followed by the UTC time of day with
            // colons and dots removed. For example, 42 at 13:05:09.1234567 gives
            // "421305091234567.txt".
            string uploadFileName = string.Format("{0}{1}", loRand.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            this.objUploader = new Uploader(uploadFileName, tozippedLandSC);

            this.objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();

            return true;
        }

        /// <summary>
        /// Shows the error and detaches only this handler. FileUploadCompleted stays attached until
        /// a successful upload or Dispose removes it.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            this.objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            return;
        }

        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // Only an item in the Uploaded state continues. Any other state starts nothing and
            // leaves the handler attached.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);

                _MISReportProxy = ServiceFactory.CreateMISReportsClient();

                _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<SaveLayoutGridCompletedEventArgs>(loSvc1_SaveLayoutGridCompleted);
                // Passes the uploaded item's name to the layout save call, and the result message
                // arrives in loSvc1_SaveLayoutGridCompleted.
                _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString(), null);
            }

        }

        /// <summary>
        /// Detaches from the sending client, then shows the service's returned text when
        /// DeCompressor.ErrorHandle returns true for the call's error.
        /// </summary>
        private void loSvc1_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            var lservice = sender as MISReportsServiceClient;
            if (lservice != null) lservice.SaveLayoutGridCompleted -= new EventHandler<SaveLayoutGridCompletedEventArgs>(loSvc1_SaveLayoutGridCompleted);
            lservice = null;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }

        }

        /// <summary>
        /// Requests the report as an export and logs the action first. It reuses the client filter
        /// fields as OkClick last set them and passes the raw exchange text instead of the mapped
        /// segment list. Where OkClick passes cSegment as 1, this passes 2. The result goes to
        /// loutil_getClientPledgeReportCompleted1.
        /// </summary>
        private void ExportClick()
        {
            try
            {
                IsLoading = true;

                mOption = ServiceFactory.CreateAddonServiceClient();
                // Records this action in the option history with this form's number. The call is
                // fired without a completion handler.
                mOption.OptionHistoryAsync("General Utilities", "Sebi Inspection report - Client Pledge Report-Export Click", 2640, null);
               
                string lcExch = (cboExch.Text);

                 Int32 no = Convert.ToInt32(dtStartCreationDate.DateTime.ToString("yyyyMMdd"));

                 if (chkEconfirm.IsChecked == false && chkIgEconfirm.IsChecked == false)
                     tnIgnoreeconfirm = 0;

                 Int32 lnDay2Ple = chkDay2Pled.IsChecked == true ? 1 : 0;


                loutil = ServiceFactory.CreateMyReportsClient();           
                loutil.getClientPledgeReportCompleted += new EventHandler<getClientPledgeReportCompletedEventArgs>(loutil_getClientPledgeReportCompleted1);
                loutil.getClientPledgeReportAsync(dtStartCreationDate.DateTime, Convert.ToInt32(chkInclMar.EditValue), Convert.ToInt32(chkClearbal.EditValue), Convert.ToInt32(chkBenMar.EditValue),
                    dtEndCreationDate.DateTime, lcClientFilter, lcStartClientCode, lcEndClientCode, lcStartClientName, lcEndClientName, ccboOutput.Text,
                    dtSpanDate.DateTime, no, Convert.ToInt32(chkEntireCli.EditValue), (chkSegAct.IsChecked == true ? 1 : 0), lcExch,
                    dtHoldingDate.DateTime, Convert.ToInt32(chkBenTopool.EditValue), dtBenFromDate.DateTime, dtBenEndDate.DateTime, Convert.ToInt32(chkExFuTran.EditValue), dtFutureDate.DateTime, tnIgnoreeconfirm, 2, Convert.ToInt32(chkExcludeSEBIexcep.EditValue), lnDay2Ple, null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles export results only. A null zip means there is nothing to export; otherwise the
        /// user confirms and picks a file. The default name is the export file name with ".txt"
        /// removed plus ".zip", so "rep.txt" becomes "rep.zip".
        /// </summary>
        void loutil_getClientPledgeReportCompleted1(object sender, getClientPledgeReportCompletedEventArgs e)
        {
            loutil.getClientPledgeReportCompleted -= new EventHandler<getClientPledgeReportCompletedEventArgs>(loutil_getClientPledgeReportCompleted1);
            IsLoading = false;
            tcExxportfile = e.tcExportfile;
            tczipfile = e.tczipfile;

            if (tczipfile == null)
                MessageHelper.Show("No Data Found to Export");
            else
            {
                ErrorWindow.Result _loOption = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);

                if (_loOption == ErrorWindow.Result.Yes)
                {
                    try
                    {
                        byte[] lotmpStream = tczipfile.ZipStream;
                        SaveFileDialog saveFile = new SaveFileDialog();
                        saveFile.DefaultExt = "*.zip";
                        saveFile.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        saveFile.DefaultFileName = Path.GetFileName(tcExxportfile).Replace(".txt", "") + ".zip";
                        saveFile.FilterIndex = 1;

                        if (saveFile.ShowDialog() == true)
                        {
                            // The zip bytes are written exactly as received. Choosing Open
                            // afterwards unzips and opens the saved file.
                            var writer = new BinaryWriter(saveFile.OpenFile());
                            writer.Write(lotmpStream);
                            writer.Close();

                            ErrorWindow.Result _loOpt = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OkOpen);
                            if (_loOpt == ErrorWindow.Result.Open)
                                DeCompressor.UnZipFileOpen(saveFile.FileName);
                        }
                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message, "Error");
                    }

                }
            }
            
        }

        /// <summary>
        /// Reads the selection controls into the shared client fields, maps the exchange, and sends
        /// either the DOS-file request or the report request depending on the output choice. Each
        /// request goes to a fresh service client.
        /// </summary>
        private void OkClick()
        {
           
            cFileName = ctxtFileName.Text;

            int cSegment = 1;
            Int32 no = Convert.ToInt32(dtStartCreationDate.DateTime.ToString("yyyyMMdd"));

            // With Entire Accounts unchecked, alphabetical mode reads names from the range fields
            // or the UDS text, and code mode reads txtFrom and txtTo. With Entire Accounts checked
            // nothing is read here, and the fields keep their earlier values.
            if (chkEntireAccounts.IsChecked.HasValue && !chkEntireAccounts.IsChecked.Value)
            {
                if (chkAlphabeticalSelects.IsChecked.HasValue && chkAlphabeticalSelects.IsChecked.Value)
                {
                    if (chkRange.IsChecked.HasValue && chkRange.IsChecked.Value)
                    {
                        lcStartClientName = butNameFrom.Text;
                        lcEndClientName = butNameTo.Text;
                    }

                    if (chkUDS.IsChecked.HasValue && chkUDS.IsChecked.Value)
                    {
                        lcClientFilter = ctxtUdsSel.Text;
                    }
                }
                else
                {
                    lcStartClientCode = txtFrom.Text;
                    lcEndClientCode = txtTo.Text;
                }
            }

            Int32 lnDay2Ple = chkDay2Pled.IsChecked == true ? 1 : 0;

            if (chkEconfirm.IsChecked == false && chkIgEconfirm.IsChecked == false)
                tnIgnoreeconfirm = 0;

            // An empty exchange stops here with a message. No request is sent and the OK button
            // stays enabled.
            if (string.IsNullOrWhiteSpace(cboExch.Text))
            {
                MessageHelper.Show("Exchange has not been selected atleast one exchange you have to select");
            }
            else
            {
                // Only the part before the first ';' is mapped. For example, text like "N...;B..."
                // maps by its "N" entry to "N,XC".
                string[] split = cboExch.Text.Split(new char[] { ';' });
                string ExchSegment = split[0];
                string cs = ExchSegment.StartsWith("B") ? "B,FX"
                   : ExchSegment.StartsWith("N") ? "N,XC"
                   : ExchSegment.StartsWith("X") ? "X"
                   : ExchSegment.StartsWith("M") ? "M,MC,SX"
                   : ExchSegment.StartsWith("Z") ? "Z"
                   : ExchSegment.StartsWith("E") ? "E"
                   : "";
                // Print, File and Dos Preview use the DOS-file call, which returns a ready file.
                // Every other output goes through the report call, which returns rows or a zip.
                if (ccboOutput.Text == "File" || ccboOutput.Text == "Dos Preview" || ccboOutput.Text == "Print")
                {
                    loutil = ServiceFactory.CreateMyReportsClient();
                    loutil.getClientPledgeDosFileCompleted += new EventHandler<getClientPledgeDosFileCompletedEventArgs>(loutil_getClientPledgeDosFileCompleted);
                    // The number of copies comes from the spin editor's text. Convert.ToInt32
                    // throws on text that is not a number.
                    loutil.getClientPledgeDosFileAsync(dtStartCreationDate.DateTime, Convert.ToInt32(chkInclMar.EditValue), Convert.ToInt32(chkClearbal.EditValue), Convert.ToInt32(chkBenMar.EditValue),
                        dtEndCreationDate.DateTime, lcClientFilter, lcStartClientCode, lcEndClientCode, lcStartClientName, lcEndClientName, Convert.ToInt32(spnNosCopy.Text),
                        ccboOutput.Text, ctxtFileName.Text, dtSpanDate.DateTime, no, Convert.ToInt32(chkEntireCli.EditValue), 
                        (chkSegAct.IsChecked == true ? 1 : 0), cs,
                        dtHoldingDate.DateTime, Convert.ToInt32(chkBenTopool.EditValue), dtBenFromDate.DateTime, dtBenEndDate.DateTime, Convert.ToInt32(chkExFuTran.EditValue), dtFutureDate.DateTime, tnIgnoreeconfirm, cSegment, Convert.ToInt32(chkExcludeSEBIexcep.EditValue), lnDay2Ple, null);

                }
                else
                {
                    loutil = ServiceFactory.CreateMyReportsClient();
                    loutil.getClientPledgeReportCompleted += new EventHandler<getClientPledgeReportCompletedEventArgs>(loutil_getClientPledgeReportCompleted);
                    loutil.getClientPledgeReportAsync(dtStartCreationDate.DateTime, Convert.ToInt32(chkInclMar.EditValue), Convert.ToInt32(chkClearbal.EditValue),
                        Convert.ToInt32(chkBenMar.EditValue), dtEndCreationDate.DateTime, lcClientFilter, lcStartClientCode, lcEndClientCode, lcStartClientName,
                        lcEndClientName, ccboOutput.Text, dtSpanDate.DateTime, no, Convert.ToInt32(chkEntireCli.EditValue), (chkSegAct.IsChecked == true ? 1 : 0), cs,
                        dtHoldingDate.DateTime, Convert.ToInt32(chkBenTopool.EditValue), dtBenFromDate.DateTime, dtBenEndDate.DateTime, Convert.ToInt32(chkExFuTran.EditValue), dtFutureDate.DateTime, tnIgnoreeconfirm, cSegment, Convert.ToInt32(chkExcludeSEBIexcep.EditValue), lnDay2Ple, null);

                }
                // IsLoading is raised only after a request has been sent. Both report callbacks
                // clear it.
                IsLoading = true;
                // OK stays disabled until the report callback enables it again.
                navCrud.EnableButton(ButtonType.Ok, false);
            }
        }

        /// <summary>
        /// Detaches itself, then routes the result by output type: Dat File offers the raw zip for
        /// download, Window Preview opens a report tab, Screen fills the grid, and the PDF outputs
        /// start server-side PDF generation.
        /// </summary>
        void loutil_getClientPledgeReportCompleted(object sender, getClientPledgeReportCompletedEventArgs e)
        {
            loutil.getClientPledgeReportCompleted -= new EventHandler<getClientPledgeReportCompletedEventArgs>(loutil_getClientPledgeReportCompleted);
            IsLoading = false;
            tcExxportfile = e.tcExportfile;
            tczipfile = e.tczipfile;
            navCrud.EnableButton(ButtonType.Ok, true);
            try
            {
                // Dat File output offers the result's zip for download directly, without
                // deserializing any rows.
                if (ccboOutput.Text == "Dat File" && DeCompressor.ErrorHandle(e.Error))
                {
                    IsLoading = false;
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        byte[] Stream = e.Result.ZipStream;
                        ErrorWindow.Result _loOption = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.OkCancel);
                        if (_loOption == ErrorWindow.Result.Yes)
                        {
                            SaveFileDialog saveFile = new SaveFileDialog();
                            saveFile.DefaultExt = "*.zip";
                            saveFile.Filter = "All files (*.Zip)|*.Zip";
                            saveFile.DefaultFileName = e.Result.ZipName;
                            saveFile.FilterIndex = 1;

                            if (saveFile.ShowDialog() == true)
                            {
                                var writer = new BinaryWriter(saveFile.OpenFile());
                                writer.Write(Stream);
                                writer.Close();
                                ErrorWindow.Result tobjResult = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.OkOpen);
                                if (tobjResult == ErrorWindow.Result.Open)
                                    DeCompressor.UnZipFileOpen(saveFile.FileName);
                            }
                        }
                    }
                }
                else if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lstClientPledge))
                {
                    if (lstClientPledge.Count > 0)
                    {
                        cFileName = ctxtFileName.Text;
                        // The result's zip name identifies the generated data. The preview and the
                        // PDF request both pass it back to the server.
                        FileName = e.Result.ZipName;                       
                        if (lstClientPledge.Count > 0)
                        {

                            // The preview model fills named report parameters from the company
                            // context, the zip name and the start date, then builds the document
                            // in a new closable tab.
                            if (ccboOutput.Text == "Window Preview")
                            {
                                tcReportName = "SolvoRa.Report.Report.ClientPledgeRPT";
                                ReportPreviewModel reportPreviewModel = new ReportPreviewModel
                                {
                                    ServiceClientFactory = ReportServiceFactory.Instance,
                                    ReportName = this.tcReportName,
                                };
                                // This replaces the shared Instance assigned in the initializer
                                // with a new ReportServiceFactory.
                                reportPreviewModel.ServiceClientFactory=new ReportServiceFactory();
                                reportPreviewModel.Parameters["tcTelnoFen"].Value = CurrentCompany.Telnofen;
                                reportPreviewModel.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                                reportPreviewModel.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                                reportPreviewModel.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                                reportPreviewModel.Parameters["lcFileName"].Value = FileName;
                                reportPreviewModel.Parameters["ldTransDate"].Value = dtStartCreationDate.DateTime.ToString("dd/MM/yyyy");
                                DocumentPreview documentPreview = new DocumentPreview();
                                documentPreview.Model = reportPreviewModel;

                                reportPreviewModel.AutoShowParametersPanel = false;
                                reportPreviewModel.IsDocumentMapVisible = false;
                                reportPreviewModel.CreateDocument();


                                DXTabItem open = new DXTabItem();
                                open.AllowHide = DevExpress.Utils.DefaultBoolean.True;
                                open.Content = documentPreview;
                                open.Header = "Client Pledge Report";

                                tabControl.Items.Add(open);
                                tabControl.SelectedItem = open;
                                // SelectedIndex is set to 3 after SelectedItem. If the new tab
                                // sits at another position, the tab at index 3 ends up selected.
                                tabControl.SelectedIndex = 3;
                            }
                            else if (ccboOutput.Text == "Screen")
                            {
                                // Rebinds the grid to the new rows and switches to the tab at
                                // index 2. The custom header joins the financial year and the
                                // transaction date with '|'.
                                grdDetails.ItemsSource = null;
                                grdDetails.ItemsSource = lstClientPledge;
                                tabControl.SelectedIndex = 2;
                                grVwDetails.CustomReportHeader = "Financial Year :-" + CurrentCompany.FinancialYear + "|" + "Transaction Date :-" + dtStartCreationDate.DateTime.ToString("dd/MM/yyyy");
                            }
                            else
                            {
                                IsLoading = true;
                                if (ccboOutput.Text != "Entire PDF")
                                {
                                    DuplexExpStatus.IntializeValue();
                                    lstEmailLogGrid = new List<EmailLogGrid>();
                                    // Keeps the first row per client code, so the status grid gets
                                    // one Pending row per client. For example, three rows for one
                                    // client and two for another give two status rows.
                                    // lstClientPledge itself is replaced by the reduced list.
                                    lstClientPledge = lstClientPledge.GroupBy(x => new { x.CCLIENTCODE }).Select(x => x.First()).ToList();
                                    lstClientPledge.ForEach(X => { lstEmailLogGrid.Add(new EmailLogGrid() { CCLIENTCODE = X.CCLIENTCODE, CCLIENTNAME = X.CCLIENTNAME, CSENDSTATUS = "Pending" }); });
                                    // mlist is the list that loReport_PdfGeneratedCountReceived
                                    // updates in place as PDFs are produced.
                                    mlist = lstEmailLogGrid;                                   
                                    DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
                                   DuplexExpStatus.myFlipper.StartTimer();
                                }
                                loReport = ServiceFactory.CreateReportProgressServiceClient();
                                loReport.getClientPledgePDFCompleted +=new EventHandler<getClientPledgePDFCompletedEventArgs>(loReport_getClientPledgePDFCompleted);
                                // PDF generation works from the zip name returned with the rows.
                                // With Entire PDF the status grid is skipped, and only
                                // loReport_getClientPledgePDFCompleted reacts.
                                loReport.getClientPledgePDFAsync(FileName, ccboOutput.Text,dtStartCreationDate.DateTime,"", "","", "","");
                                if (ccboOutput.Text != "Entire PDF")
                                {
                                    // The count event is attached after the request is sent and
                                    // removed when the status panel raises PDFCompleted. Each PDF
                                    // run adds another PDFCompleted lambda to the panel.
                                    ServiceFactory.PdfGeneratedCountReceived +=new ServiceFactory.PdfGeneratedCountRecd(loReport_PdfGeneratedCountReceived);
                                    DuplexExpStatus.PDFCompleted += (s1, e1) =>
                                    {
                                        ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(loReport_PdfGeneratedCountReceived);
                                    };
                                    tabControl.SelectedIndex = 1;
                                }                               
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Describes the result grid as parallel pipe-separated lists in which the nth entry of
        /// each string belongs to the same column. Adding a column means adding one entry to every
        /// string at the same position.
        /// </summary>
        private void GridColumnCreator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = "Client Code|Client Name|Terminal Code|Prefix|Address1|Address2|Address3|City|PinCode|Country|Telephone1|Telephone2|Telephone3|Fax|Mobile No.|Referred|State|STD No.|Status|PAN|SEBI Reg.No.|Mapin ID|Corr.Add1|Corr.Add2|Corr.Add3|Corr.City|Corr.Pincode|Corr.Country|Corr.State|Ledger Bal.|Scrip Code|Scrip Name|ISIN Code|Market Rate|Ben Stock|Stock value|Val.Factor|Stock Value HV|Pledge Qty.|Pledge Value|Borrowing|Pledgee Code";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CPREFIX|CADDRESS1|CADDRESS2|CADDRESS3|CCITY|NPINCODE|CCOUNTRY|CTEL1|CTEL2|CTEL3|CFAX|CMOBILE|CREFERRED|CSTATE|CSTDNO|CCONDELSTATUS|CPANGIR|CSEBIREGNO|CMAPINID|CCORRADDRESS1|CCORRADDRESS2|CCORRADDRESS3|CCORRCITY|NCORRPINCODE|CCORRCOUNTRY|CCORRSTATE|NLEDBALANCE|CSCRIPCODE|CSCRIPNAME|CISINCODE|NMARKETRATE|NBENSTOCK|NSTOCKVALUE|NVALFACTOR|NSTKVALHV|NPLEDGEQTY|NPLEDGEVAL|NBORROWING|CPLEDGEECODE";
                lnColumnWidth = "80|200|100|80|150|150|150|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|150|150|150|100|100|100|100|100|100|200|100|100|100|100|80|100|100|100|100|100";
                // Only client code, client name, terminal code and the columns from Ledger Bal.
                // onward start visible. The address, contact and registration columns start
                // hidden.
                lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|C|C|C|N2|N2|N2|N4|N2|N|N2|N2|C";

                this.grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDetails, "");

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

         /// <summary>
         /// Maps the output choice to a print mode and passes the returned file name and bytes to
         /// PrintFactory. Unlike the report callback, this handler stays attached to the client.
         /// </summary>
         void loutil_getClientPledgeDosFileCompleted(object sender, getClientPledgeDosFileCompletedEventArgs e)
        {
            IsLoading = false;
            tcExxportfile = e.tcExportfile;
            tczipfile = e.tczipfile;
            navCrud.EnableButton(ButtonType.Ok, true);
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "Message Box"))
                {

                    // Print gives 1, File gives 2 and Dos Preview gives 4. Any other output text
                    // leaves 0.
                    int Preview = 0;
                    if (ccboOutput.Text == "Print")
                    {
                        Preview = 1;
                    }
                    else if (ccboOutput.Text == "File")
                    {
                        Preview = 2;
                    }
                    else if (ccboOutput.Text == "Dos Preview")
                    {
                        Preview = 4;
                    }
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, Preview);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Stops the status panel's timer when DeCompressor.ErrorHandle accepts the result. Only
        /// Entire PDF goes on to a download; per-client runs show progress through
        /// loReport_PdfGeneratedCountReceived instead.
        /// </summary>
        void loReport_getClientPledgePDFCompleted(object sender, getClientPledgePDFCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                DuplexExpStatus.myFlipper.StopTimer();
                if (ccboOutput.Text == "Entire PDF")
                {
                    var result = MessageHelper.Show("PDF Exported successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);

                    if (result == ErrorWindow.Result.Yes)
                    {
                        try
                        {
                            DownloadEngine = new DownloadEngine();
                            DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                            // The service result is the base name of the zip. ".zip" is appended
                            // for both the download request and the default save name.
                            string lcFileName = e.Result+ ".zip";

                            fileDialog = new SaveFileDialog();
                            fileDialog.DefaultFileName = lcFileName;

                            if (fileDialog.ShowDialog() == true)
                            {
                                // The chosen file's stream and the dialog are handed to
                                // DownloadEngine before the download starts.
                                // DownloadEngine_DownloadFileCompleted then clears the loading
                                // state.
                                DownloadEngine.fileStream = fileDialog.OpenFile();
                                DownloadEngine.fileDialog = fileDialog;

                                DownloadEngine.DownloadReportFile(lcFileName, fileDialog.FileName);
                                StartLoadingPanel("Downloading Files..");
                            }

                        }
                        catch (Exception ex)
                        {
                           
                            IsLoading = false;
                            MessageHelper.Show(ex.Message, "Error");
                        }

                    }
                }
            }
        }
        /// <summary>
        /// Each status entry updates every mlist row whose trimmed client code equals the entry's
        /// trimmed ClientID, copying status, error, file name, location and date. The status panel
        /// is then refreshed with the whole list. An entry with no matching row changes no rows.
        /// </summary>
        void loReport_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {

                IsLoading = false;
                Model.ReportStatusByre lcStatus = e.ReportStatusn;

                
                List<ReportStatus> lcsettings = (List<ReportStatus>)Serialization.Server.Deserialize(lcStatus.ClientDetails);
                foreach (var item in lcsettings)
                {

                    mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y).ToList().ForEach(Z =>
                    {
                        Z.CSENDSTATUS = item.Status;
                        Z.ErrorDescription = item.ErrorDescription;
                        Z.FILENAME = item.FileName;
                        Z.FILELOCATION = item.FileLocation;
                        Z.TRDATE = item.TRDATE;
                    });
                    DuplexExpStatus.StatusUpdate(mlist, item.Status, "PDF File Generation Completed");
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Status rows shared between the PDF setup in the report callback and the progress
        /// handler.
        /// </summary>
        private List<EmailLogGrid> mlist
        {
            get;
            set;
        }

        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            // Open unzips and opens the downloaded file. Any other answer leaves it saved as is.
            var msg = MessageHelper.Show("File Downloaded Successfully", "Export Completed",MsgBoxBtnType.OkOpen);
            if (msg == ErrorWindow.Result.Open)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Detaches the search window's handlers when it closes.
        /// </summary>
        void frmSearch_Closed(object sender, EventArgs e)
        {
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
        }

        /// <summary>
        /// Columns are regenerated before the dialog shows, so they match the current range or UDS
        /// mode.
        /// </summary>
        void ShowSearch(bool RangeSelected)
        {
            IsRangeFromSelected = RangeSelected;            
            GridColumnGenerator(); 
            frmSearch.ShowDialog();
        }

        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            // Removing and then re-adding the handler leaves the subscription count unchanged.
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);

            // The clicked radio button's caption becomes the filter for the client list query.
            string lcFilterString = ((RadioButton)sender).Content.ToString();
            SearchClick(lcFilterString, sender);

        }


        #region "Value Changed Events"

        /// <summary>
        /// Range mode enables the name range fields, clears and disables the UDS text, and drops
        /// any input mask left by UDS mode. The null check skips all of this while ctxtUdsSel is
        /// not set.
        /// </summary>
        private void chkRange_Checked(object sender, RoutedEventArgs e)
        {
            if (this.ctxtUdsSel != null)
            {
                this.butNameFrom.IsEnabled = this.butNameTo.IsEnabled = true;
                this.ctxtUdsSel.IsEnabled = false;
                this.ctxtUdsSel.Text = string.Empty;

                this.butNameFrom.MaskType = DevExpress.Xpf.Editors.MaskType.None;
            }
        }
        /// <summary>
        /// Range and UDS behave as a pair: unchecking one checks the other.
        /// </summary>
        private void chkRange_Unchecked(object sender, RoutedEventArgs e)
        {
                chkUDS.IsChecked = true;
        }
        /// <summary>
        /// UDS mode unchecks range and clears all four range text fields. It disables the name
        /// fields and puts a regex mask on butNameFrom that allows up to 300 upper-case letters,
        /// digits, spaces and commas.
        /// </summary>
        private void chkUDS_Checked(object sender, RoutedEventArgs e)
        {
            if (chkUDS.IsChecked == true)
            {
                this.chkRange.IsChecked = false;
                this.butNameFrom.IsEnabled = this.butNameTo.IsEnabled = false;
                this.ctxtUdsSel.IsEnabled = true;
                this.butNameFrom.Text = this.butNameTo.Text = this.txtFrom.Text = this.txtTo.Text = string.Empty;

                this.butNameFrom.IsTextEditable = true;
                this.butNameFrom.IsReadOnly = false;
                this.butNameFrom.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                this.butNameFrom.Mask = @"[A-Z 0-9,]{0,300}";
            }

        }
        private void chkUDS_Unchecked(object sender, RoutedEventArgs e)
        {
                chkRange.IsChecked = true;
        }

        /// <summary>
        /// Switches from code range to name selection. The code fields are disabled and every range
        /// field is emptied, and the name fields stay disabled until range mode enables them.
        /// </summary>
        private void chkAlphabeticalSelects_Checked(object sender, RoutedEventArgs e)
        {
            this.txtFrom.IsEnabled = this.txtTo.IsEnabled = false;
            this.butNameFrom.Text = this.txtTo.Text = this.txtFrom.Text = this.butNameTo.Text = string.Empty;
            this.butNameFrom.IsEnabled = this.butNameTo.IsEnabled = false;
            this.chkRange.IsEnabled = this.chkUDS.IsEnabled = true;
        }

        /// <summary>
        /// If Entire Accounts is checked, it is set checked again and alphabetical stays unchecked.
        /// Otherwise code range entry takes over: the code fields are enabled, the mode choices
        /// disabled, and the code and UDS text cleared.
        /// </summary>
        private void chkAlphabeticalSelects_Unchecked(object sender, RoutedEventArgs e)
        {
            if (this.chkEntireAccounts.IsChecked == true)
                this.chkEntireAccounts.IsChecked = true;
            else
            {
                this.txtFrom.IsEnabled = this.txtTo.IsEnabled = true;
                this.chkRange.IsEnabled = this.chkUDS.IsEnabled = false;
                if (!string.IsNullOrEmpty(this.txtFrom.Text) || !string.IsNullOrEmpty(this.txtTo.Text) || !string.IsNullOrEmpty(this.ctxtUdsSel.Text))
                {
                    this.ctxtUdsSel.Text = this.txtFrom.Text = this.txtTo.Text = string.Empty;
                }
                this.ctxtUdsSel.IsEnabled = false;
            }
        }

        private void chkUDS_LostFocus(object sender, RoutedEventArgs e)
        {
            // The focused radio button gets a purple border, which is made transparent again when
            // it loses focus. ctrl and ctrl1 keep the last buttons affected.
            ctrl = (RadioButton)sender;
            ctrl.BorderBrush = (System.Windows.Media.Brush)new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Transparent);
        }

        private void chkUDS_GotFocus(object sender, RoutedEventArgs e)
        {
            ctrl1 = (RadioButton)sender;
            ctrl1.BorderBrush = (System.Windows.Media.Brush)new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Purple);
        }

        void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            var senderControl = (Control)sender;
            // Space is the only key handled, and only for combo or lookup editors. Other keys pass
            // through untouched.
            if (e.Key == Key.Space)
            {
                if (senderControl is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    var ctl = (DevExpress.Xpf.Editors.ComboBoxEdit)senderControl;
                    if (ctl.IsPopupOpen) ctl.ClosePopup();
                    else ctl.ShowPopup();
                }
                if (senderControl is DevExpress.Xpf.Editors.LookUpEditBase)
                {
                    var ctl = (DevExpress.Xpf.Editors.LookUpEditBase)senderControl;
                    if (ctl.IsPopupOpen) ctl.ShowPopup();
                    else ctl.ClosePopup();
                }
            }
        }

        private void chkEntireAccounts_Loaded(object sender, RoutedEventArgs e)
        {
            // The inner assignment yields true, so when Entire Accounts loads, alphabetical
            // selection is both made read-only and checked.
            this.chkAlphabeticalSelects.IsChecked = (this.chkAlphabeticalSelects.IsReadOnly = true);
        }

        private void chkEntireAccounts_Unchecked(object sender, RoutedEventArgs e)
        {
            // Leaving Entire Accounts starts in range mode, with alphabetical selection and both
            // name fields editable.
            this.chkRange.IsChecked = true;
            this.chkUDS.IsChecked = false;
            this.chkAlphabeticalSelects.IsReadOnly = false;
            this.chkRange.IsEnabled = this.chkUDS.IsEnabled = this.chkAlphabeticalSelects.IsEnabled = true;
            this.butNameFrom.IsEnabled = this.butNameTo.IsEnabled = true;
            this.butNameFrom.IsReadOnly = this.butNameTo.IsReadOnly = false;
        }
        #endregion

        #region search
        /// <summary>
        /// Applies a finished search. In range mode the picked row fills the name range; in UDS
        /// mode the checked rows are merged into the UDS text. Either way the window is hidden and
        /// the radio handler is attached again.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {


                if (completedWork)
                {
                    if (chkRange.IsChecked == true)
                    {
                        // The first pick fills the from name and the branch code. A later pick
                        // fills the to name only if it does not sort before the from name under
                        // string.Compare. For example, from "B" followed by a pick of "A" compares
                        // greater than zero, so the message shows and the from field is cleared.
                        getClientlisttable selectedRow = frmSearch.GridControl.SelectedItem as getClientlisttable;
                        if (butNameFrom.Text == string.Empty)
                        {
                            butNameFrom.Text = selectedRow.FIBSACCT;

                            lcBranchCode = selectedRow.BRCODE;
                        }
                        else if (butNameFrom.Text != null)
                        {

                            if (string.Compare(butNameFrom.Text, selectedRow.FIBSACCT) > 0)
                            {
                                MessageHelper.Show("End Account Name Should be greater than Start Account Name", "Message", butNameFrom);
                                butNameFrom.Text = string.Empty;
                            }
                            else
                            {

                                butNameTo.Text = selectedRow.FIBSACCT;
                                lcBranchCode = selectedRow.BRCODE;
                            }

                        }
                    }
                    else if (chkUDS.IsChecked == true)
                    {

                        // molSelectedItems maps to lists of rows, which are flattened here. Every
                        // row with NSelect true then appends "code,branch;" to SelectedText.
                        loSelectedList = new System.Collections.Generic.List<getClientlisttable>();
                        for (Int16 i = 0; i < this.frmSearch.molSelectedItems.Count; i++)
                        {
                            var selectedUsers = this.frmSearch.molSelectedItems.ElementAt(i);
                            foreach (var entry in selectedUsers.Value as IList<object>)
                                loSelectedList.Add(entry as getClientlisttable);
                        }

                        foreach (var entry in loSelectedList)
                        {
                            if (entry.NSelect == true)
                                SelectedText += entry.OOWNCODE + "," + entry.BRCODE + ";";
                        }
                        if (SelectedText != "")
                        {
                            // Spaces are stripped from both strings before merging, and the merge
                            // starts from butNameFrom's text.
                            this.ctxtUdsSel.Text = FormatUDSFiled((this.butNameFrom.Text).Replace(" ", ""), SelectedText.Replace(" ", ""));
                        }
                    }
                    // The window is hidden rather than closed, so the same instance is shown again
                    // by the next search.
                    frmSearch.Hide();
                    frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Splits the new text on commas and appends each non-empty piece the old text lacks. For
        /// example, old "" and new "C1,BR1;C2,BR2;" split into "C1", "BR1;C2" and "BR2;". That
        /// gives ",C1,BR1;C2,BR2;", and the leading comma is then removed.
        /// </summary>
        string FormatUDSFiled(string _OldString, string _NewString)
        {
            string lcResult = _OldString;
            string[] lcNewStrings = _NewString.Split(',');
            foreach (string lcString in lcNewStrings)
            {
                // Containment is checked by substring, so a piece found anywhere in the old text,
                // even inside a longer code, is skipped.
                if (lcString.Trim() != string.Empty)
                    if (!_OldString.Contains(lcString))
                        lcResult += string.Format(",{0}", lcString);
            }
            // Removes the single leading comma that appears when the old text was empty.
            if (lcResult.Length > 0)
                if ((lcResult.Substring(0, 1)).Contains(","))
                    lcResult = lcResult.Substring(1, lcResult.Length - 1);
            return lcResult;
        }
        /// <summary>
        /// Fetches the client list using the clicked caption as the filter, with "All" sent as
        /// "Refresh". The search grid shows its loading panel until the callback.
        /// </summary>
        void SearchClick(string FilterString, object sender)
        {
            Filter = FilterString;

            frmSearch.GridControl.ShowLoadingPanel = true;
            frmSearch.GridControl.FilterString = string.Empty;
            IsLoading = true;

            lcFilter = ((RadioButton)sender).Content.ToString();

            if (lcFilter == "All")
            {
                lcFilter = "Refresh";
            }
            loWebSrv = ServiceFactory.CreateQuanevoDataClient();

            loWebSrv.getClientlisttableCompleted += new EventHandler<FenraTo.QueryDataProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlisttableCompleted);
            loWebSrv.getClientlisttableAsync(23, lcFilter, null);

        }


        /// <summary>
        /// Detaches from the current client and clears the search window's items. On success it
        /// clears frmSearch.Columns, and only a non-empty list rebuilds the columns and binds the
        /// rows, so an empty result leaves no columns.
        /// </summary>
        void loWebSrv_getClientlisttableCompleted(object sender, FenraTo.QueryDataProxy.getClientlisttableCompletedEventArgs e)
        {
            loWebSrv.getClientlisttableCompleted -= new EventHandler<FenraTo.QueryDataProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlisttableCompleted);
            IsLoading = false;
            try
            {

                frmSearch.GridControl.ShowLoadingPanel = false;
                frmSearch.ItemsSource = "";
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, e.Error, out lo))
                {
                    frmSearch.Columns.Clear();
                    if (lo.Count > 0)
                    {
                        GridColumnGenerator();
                        frmSearch.ItemsSource = lo;
                    }
                }

                // Only the first list load moves focus back to the output combo.
                if (flag)
                {
                    Dispatcher.BeginInvoke(() => { ccboOutput.Focus(); });
                }
                flag = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// With Entire Accounts unchecked, the code fields are enabled only when alphabetical
        /// selection is off, and every mode control is enabled. With it checked, all range and mode
        /// controls except the alphabetical box are disabled.
        /// </summary>
        private void EnabledControls()
        {
            if (chkEntireAccounts.IsChecked == false)
            {
                if (chkAlphabeticalSelects.IsChecked.Value == false)
                {
                    this.txtFrom.IsEnabled = this.txtTo.IsEnabled = true;
                }
                else
                {
                    this.txtFrom.IsEnabled = this.txtTo.IsEnabled = false;
                }
                chkAlphabeticalSelects.IsEnabled = chkRange.IsEnabled = chkUDS.IsEnabled = butNameFrom.IsEnabled = butNameTo.IsEnabled = true;
            }
            else
            {
                chkRange.IsEnabled = chkUDS.IsEnabled = butNameFrom.IsEnabled = butNameTo.IsEnabled = this.txtFrom.IsEnabled = this.txtTo.IsEnabled = false;
            }
        }
        private void DisabledAllControls()
        {
            if (chkAlphabeticalSelects != null)
                chkAlphabeticalSelects.IsEnabled = chkRange.IsEnabled = chkUDS.IsEnabled = butNameFrom.IsEnabled = butNameTo.IsEnabled = this.txtFrom.IsEnabled = this.txtTo.IsEnabled = false;
        }

        /// <summary>
        /// Range mode lists clients for picking one at a time. UDS mode adds a leading Select
        /// column bound to NSelect. If neither mode is checked, the shared layout strings keep
        /// whatever was last assigned, which may be the result grid's layout from
        /// GridColumnCreator.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                frmSearch.GridControl.Columns.Clear();
                frmSearch.GridControl.ItemsSource = null;

                grdColumnGenerate = new SearchBox();

                if (this.chkRange.IsChecked == true)
                {
                    frmSearch.Title = "Range Window";
                    lcFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    lcFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                    lnColumnWidth = "100|250|100|120|100|100|100|100";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "Y|N|N|N|N|N|N|N";
                    lcDataType = "C|C|C|C|C|C|C|C";
                }
                else if (chkUDS.IsChecked == true)
                {
                    frmSearch.Title = "UDS Window";
                    lcFieldHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                    lnColumnWidth = "70|100|250|100|120|100|100|100|100";
                    lcDataType = "K|C|C|C|C|C|C|C|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "Y|N|N|N|N|N|N|N|N";
                }
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, frmSearch.GridControl, "");

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        private void ButtonInfo_Click_1(object sender, RoutedEventArgs e)
        {
            // Opens the search window with IsRangeFromSelected false.
            ShowSearch(false);
        }

        private void ccboOutput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Only File (index 1) lets the user type a file name.
                if (ccboOutput.SelectedIndex == 1)
                    ctxtFileName.IsReadOnly = false;
                else
                    ctxtFileName.IsReadOnly = true;

                // Print and File enable the copies controls, and Dos Preview, Window Preview and
                // PDF disable them. Indexes 5 to 7 leave the copies controls as they were.
                if (ccboOutput.SelectedIndex == 0 || ccboOutput.SelectedIndex == 1 || ccboOutput.SelectedIndex == 2 || ccboOutput.SelectedIndex == 3 || ccboOutput.SelectedIndex == 4)
                {
                    if (ccboOutput.SelectedIndex == 0 || ccboOutput.SelectedIndex == 1)
                    {
                        lblNoOfCopies.IsEnabled = true;
                        spnNosCopy.IsEnabled = true;
                    }
                    else
                    {
                        lblNoOfCopies.IsEnabled = false;
                        spnNosCopy.IsEnabled = false;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        private void chkEntireCli_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Checking this enables the holding and dtBen date editors and checks chkBenTopool;
            // unchecking disables and unchecks them. chkBenTopool_EditValueChanged keeps the dtBen
            // editors in step with chkBenTopool.
            if (chkEntireCli.IsChecked.HasValue && chkEntireCli.IsChecked.Value == true)
            {
                dtHoldingDate.IsEnabled = dtBenFromDate.IsEnabled = dtBenEndDate.IsEnabled = chkBenTopool.IsEnabled = true;
                chkBenTopool.IsEnabled = true;
                chkBenTopool.IsChecked = true;
            }
            else
            {
                dtHoldingDate.IsEnabled = dtBenFromDate.IsEnabled = dtBenEndDate.IsEnabled = chkBenTopool.IsEnabled = false;   
                chkBenTopool.IsEnabled = false;
                chkBenTopool.IsChecked = false;
            }
        }

        private void chkEntireAccounts_Checked(object sender, RoutedEventArgs e)
        {
            // Entire Accounts forces alphabetical selection on and makes it read-only. It clears
            // every range and UDS field and disables the range, UDS and name controls.
            if (chkAlphabeticalSelects != null)
                chkAlphabeticalSelects.IsChecked = true;

            txtFrom.Text = txtTo.Text = string.Empty;
            butNameFrom.Text = txtFrom.Text = txtTo.Text = string.Empty;
            butNameTo.Text = string.Empty;
            
            chkAlphabeticalSelects.IsEnabled = true;

            this.ctxtUdsSel.Text = string.Empty;
            this.chkRange.IsEnabled = this.chkUDS.IsEnabled = false;
            this.chkAlphabeticalSelects.IsReadOnly = true;
            this.ctxtUdsSel.IsEnabled = false;
            this.butNameFrom.IsEnabled = this.butNameTo.IsEnabled = false;
            this.butNameFrom.IsReadOnly = this.butNameTo.IsReadOnly = true;
        }

        private void chkBenTopool_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (chkBenTopool.IsChecked.HasValue && chkBenTopool.IsChecked.Value == true)
            {
                dtBenFromDate.IsEnabled = true;
                dtBenEndDate.IsEnabled = true;
            }
            else
            {
                dtBenFromDate.IsEnabled = false;
                dtBenEndDate.IsEnabled = false;  
            }
        }

        /// <summary>
        /// The two check boxes exclude each other and set tnIgnoreeconfirm: 1 here and 2 in
        /// chkEconfirm_Checked.
        /// </summary>
        private void chkIgEconfirm_Checked(object sender, RoutedEventArgs e)
        {
            chkEconfirm.IsChecked = false;
            tnIgnoreeconfirm = 1;
        }

        private void chkEconfirm_Checked(object sender, RoutedEventArgs e)
        {
            chkIgEconfirm.IsChecked = false;
            tnIgnoreeconfirm = 2;
        }

        public string GetTitle()
        {
            return "Client Pledge Report";
        }

        public Control DefaultFocusableControl
        {
            get { return ccboOutput; }
        }

        /// <summary>
        /// Detaches the asynchronous and control event handlers, aborts the reports client,
        /// disposes the uploader, and nulls controls and fields. The form must not be used after
        /// this runs.
        /// </summary>
        public void Dispose()
        {
            if (loutil != null)
            {
                loutil.getClientPledgeReportCompleted -= new EventHandler<getClientPledgeReportCompletedEventArgs>(loutil_getClientPledgeReportCompleted);
                loutil.getClientPledgeDosFileCompleted -= new EventHandler<getClientPledgeDosFileCompletedEventArgs>(loutil_getClientPledgeDosFileCompleted);
                loutil = null;
            }
            if (loReport != null)
            {
                loReport.getClientPledgePDFCompleted -= new EventHandler<getClientPledgePDFCompletedEventArgs>(loReport_getClientPledgePDFCompleted);
                loReport = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.getClientlisttableCompleted -= new EventHandler<FenraTo.QueryDataProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlisttableCompleted);
                loWebSrv.getFormAssignSettingCompleted -= new EventHandler<getFormAssignSettingCompletedEventArgs>(loWebSrv_getFormAssignSettingCompleted);
                loWebSrv = null;
            }
            if (_MISReportProxy != null)
            {
                _MISReportProxy.SaveLayoutGridCompleted -= new EventHandler<SaveLayoutGridCompletedEventArgs>(loSvc1_SaveLayoutGridCompleted);
                _MISReportProxy.Abort();
                _MISReportProxy = null;
            }
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
                objUploader = null;
            }
            mOption = null;

            layoutMain = null;
            tabControl = null;
            TabSelection = null;
            lytRepSlctn = null;
            ccboOutput = null;
            dtStartCreationDate = dtEndCreationDate = null;
            chkInclMar = null;
            lblNoOfCopies = null;
            spnNosCopy = null;
            ctxtFileName = null;
            chkClearbal = chkBenMar = null;
            layoutItem9 = layoutItem10 = layoutItem11 = null;
            txtFrom = txtTo = null;
            layUnderlyingSelection = null;
            layoutItem12 = layoutItem13 = layoutItem14 = layoutItem18 = null;
            ctxtUdsSel = null;
            UdsSearchBtn = null;
            layoutItem15 = layoutItem16 = null;
            butNameFrom = butNameTo = null;
            navCrud = null;
            tabExport = null;
            DuplexExpStatus = null;

            cboExch.ItemsSource = null;
            cboExch = null;
            cFileName = null;
            FileName = Filter = null;

            chkBenTopool.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkBenTopool_EditValueChanged);
            chkBenTopool = null;
            chkEntireCli.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEntireCli_EditValueChanged);
            chkEntireCli = null;
            chkEconfirm.Checked -= new RoutedEventHandler(chkEconfirm_Checked);
            chkEconfirm = null;
            chkIgEconfirm.Checked -= new RoutedEventHandler(chkIgEconfirm_Checked);
            chkIgEconfirm = null;
            chkEntireAccounts.Checked -= new RoutedEventHandler(chkEntireAccounts_Checked);
            chkEntireAccounts.Unchecked -= new RoutedEventHandler(chkEntireAccounts_Unchecked);
            chkEntireAccounts.Loaded -= new RoutedEventHandler(chkEntireAccounts_Loaded);
            chkEntireAccounts = null;
            chkRange.Checked -= new RoutedEventHandler(chkRange_Checked);
            chkRange.Unchecked -= new RoutedEventHandler(chkRange_Unchecked);
            chkRange = null;
            chkUDS.Checked -= new RoutedEventHandler(chkUDS_Checked);
            chkUDS.Unchecked -= new RoutedEventHandler(chkUDS_Unchecked);
            chkUDS.GotFocus -= new RoutedEventHandler(chkUDS_GotFocus);
            chkUDS.LostFocus -= new RoutedEventHandler(chkUDS_LostFocus);
            chkUDS = null;
            chkAlphabeticalSelects.Checked -= new RoutedEventHandler(chkAlphabeticalSelects_Checked);
            chkAlphabeticalSelects.Unchecked -= new RoutedEventHandler(chkAlphabeticalSelects_Unchecked);
            chkAlphabeticalSelects = null;
            chkExFuTran = chkExcludeSEBIexcep = chkDay2Pled = chkSegAct = null;
            dtBenEndDate = dtBenFromDate = dtFutureDate = dtHoldingDate = dtSpanDate = null;

            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch = null;
            generateCol = grdColumnGenerate = null;

            grdDetails.ItemsSource = null;
            grVwDetails = null;
            grdDetails = null;

            lcBranchCode = lcClientFilter = lcColumnSummary = lcColumnVisible = lcDataType = null;
            lcEndClientCode = lcEndClientName = lcFieldHeader = lcFieldName = lcFilter = null;
            lcStartClientCode = lcStartClientName = lnColumnWidth = SelectedText = null;
            tcExxportfile = tcReportName = tcSubString = null;

            lo = null;
            lstClientPledge = null;
            lstShortcutInfo = null;
            lytExch = null;
            tabDetails = null;
            loSelectedList = null;
            ctrl = ctrl1 = null;
        }

        /// <summary>
        /// Sent with every report and layout request as 0, 1 or 2. The check handlers set it, and
        /// the resets before each request return it to 0 when both boxes are unchecked.
        /// </summary>
        Int32 tnIgnoreeconfirm = 0;
    }
}
