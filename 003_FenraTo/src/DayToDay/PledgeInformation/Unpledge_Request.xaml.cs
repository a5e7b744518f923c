using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using System.Globalization;
using System.IO;
using Microsoft.Win32;
using TalteTra;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Grid;
using FenraTo.QueryDataProxy;
using FenraTo.DayToDayProxy;
using Model;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;

namespace FenraTo.DayToDay.PledgeInformation
{
    public partial class UnpledgeRequest : BaseControl, IBaseControl
    {
        #region Constructor
        #region Private Variable
        /// <summary>
        /// Report heading for the Excel export, built from the control's Title and the company's
        /// financial year.
        /// </summary>
        string sRepHdr;
        /// <summary>
        /// Receives the text returned by ExportToExcel.ExportDataGrid, which is shown to the user
        /// only when it is not blank.
        /// </summary>
        string lcStr;
        /// <summary>
        /// lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType and
        /// lcColumnSummary are parallel pipe-separated lists: entry i of each describes grid column
        /// i, so all six must keep the same count and order.
        /// </summary>
        string lcFieldHeader;
        string lnColumnWidth;
        string lcDataType;
        string lcFieldName;
        string lcColumnVisible;
        /// <summary>
        /// Uploader for the compressed save payload; its completed and error handlers detach
        /// themselves when they fire.
        /// </summary>
        Uploader objUploader;
        /// <summary>
        /// Indexvalue of the row most recently checked in viwPledgeeDetails_CellValueChanged, used
        /// to index listPledgeReqDetails.
        /// </summary>
        int rowhandleg;
        AppControls.ErrorWindow.Result msg;
        /// <summary>
        /// Service proxies are created fresh for each request; proxyday is overwritten by every
        /// DayToDay call, so each completion handler unsubscribes from whichever instance is
        /// current.
        /// </summary>
        QuanevoDataServiceClient loData = null;
        DayToDayServiceClient proxyday = null;
        MainReportsServiceClient _ProxyMain = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Filled from leBenDpdetails.SelectedItem in myValidation and then copied into param.
        /// </summary>
        GetBenMaster selectdBenitem = new GetBenMaster();
        List<GetBenMaster> _mainlist = new List<GetBenMaster>();
        /// <summary>
        /// Holds the rows and param that Saveclick serializes; a new instance is made for every
        /// confirmed save.
        /// </summary>
        ListContainerObj mListContainerobj = new ListContainerObj();
        /// <summary>
        /// Shared out-target for DeCompressor.Execute in several completion handlers; what each
        /// index holds depends on which service call filled it.
        /// </summary>
        List<ListContainer> mContainer = new List<ListContainer>();
        List<PledgeDetails> listPledgeDetails = new List<PledgeDetails>();
        List<GetBranchMaster> _Branchcode = new List<GetBranchMaster>();
        List<GetZonalMaster> _listZone = new List<GetZonalMaster>();
        List<GetRegionMaster> _listRegion = new List<GetRegionMaster>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Import lines that could not be fully applied, each carrying the unapplied quantity in
        /// NCARRYFRWDQTY; CommandExport writes these back out to a file.
        /// </summary>
        List<PledgeReqDetails> ExportRec = new List<PledgeReqDetails>();
        string FormType = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Culture passed as MaskCulture to the docket-number column editor.
        /// </summary>
        CultureInfo lcCulInfo = new CultureInfo("en-GB");
        PledgeDetails selectdPledgeeitem = new PledgeDetails();
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// These three instances let IsActive and Dispose run before the Loaded handlers swap in
        /// the check boxes that actually raised Loaded.
        /// </summary>
        CheckEdit chkentirebranch = new CheckEdit();
        CheckEdit chkentireZone = new CheckEdit();
        CheckEdit chkentireRegion = new CheckEdit();
        #endregion

        /// <summary>
        /// The mode string decides which layout groups are shown, which grid columns exist and
        /// which cell handlers are attached.
        /// </summary>
        public UnpledgeRequest(string _FormType)
        {
            InitializeComponent();
            IsActive(true);

            FormType = _FormType;
            // Creation mode hides the un-pledge grid and shows the creation-only group, which
            // holds the agreement number and the branch/zone/region filters.
            if (FormType == "PledgeCreat")
            {
                grdUnPledgeeDetails.Visibility = Visibility.Collapsed;
                lytgrpPledgeCreat.Visibility = lytcreat.Visibility = Visibility.Visible;
                lytSerial.Label = "Pledge Serial No.";
                lytBendpcd.Width = 350;
                // Builds the 24-column creation layout and attaches CellValueChanged itself.
                GridColumnGenerator(FormType);
                viwPledgeeDetails.ReportCode = "600";
            }
            else if (FormType == "ResMarkup" || FormType == "ReqDeletion")
            {
                grdUnPledgeeDetails.Visibility = Visibility.Collapsed;
                lytSerial.Label = "Pledge Serial No.";
                lytgrpPledgeCreat.Visibility = lytcreat.Visibility = Visibility.Collapsed;
                lytExecdt.Visibility = Visibility.Collapsed;
                GridColumnGenerator(FormType);
            }
            else
            {
                // GridColumnGenerator is not called in this branch, so the grid keeps the columns
                // it already has; import/export and the ISIN and market-rate columns are turned on
                // only for "UnPledgeReq".
                if (FormType == "UnPledgeReq")
                {
                    btnbasic.ShowExport = btnbasic.ShowImport = colISINCode.Visible = colNMarketRate.Visible = true;
                }
                lytgrpPledgeCreat.Visibility = lytcreat.Visibility = Visibility.Collapsed;
                // For this branch the cell-change handler is attached here; in creation and markup
                // mode GridColumnGenerator attaches it.
                viwPledgeeDetails.CellValueChanged += new CellValueChangedEventHandler(viwPledgeeDetails_CellValueChanged);
            }
            // Setting param writes LayoutRoot.DataContext, so every bound header field starts from
            // today's dates and FormType comes from the constructor argument.
            param = new modPledgeRequestparam { tdExecDate = DateTime.Today, tdTransferDate = DateTime.Today, tdHoldingupto = DateTime.Today, FormType = FormType };
            // Starting with empty lists keeps the Count checks in Saveclick and
            // BtnBasic_ExcelClick from reading a null list before the first refresh.
            listPledgeReqDetails = new List<PledgeReqDetails>();
            listUnPledgeReqDetails = new List<UnPledgeReqDetails>();
            _CurrActionControl = btnbasic;
            // The order matters: the toolbar delegates and shortcut list are set up first, then
            // FillDetails starts the asynchronous beneficiary → pledgee → branch load chain.
            CrudNavigation();
            ShortCutBind();
            FillDetails();
        }
        #endregion

        #region Properties
        /// <summary>
        /// Backed by LayoutRoot.DataContext rather than a field, so assigning a new object rebinds
        /// every header control; the getter returns null if the DataContext holds another type.
        /// </summary>
        modPledgeRequestparam param
        {
            get { return LayoutRoot.DataContext as modPledgeRequestparam; }
            set { LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// Backed by the grid's ItemsSource, so assigning a list rebinds the grid at once; the
        /// getter returns null whenever ItemsSource is not a List&lt;PledgeReqDetails&gt;.
        /// </summary>
        List<PledgeReqDetails> listPledgeReqDetails
        {
            get { return grdPledgeeDetails.ItemsSource as List<PledgeReqDetails>; }
            set { grdPledgeeDetails.ItemsSource = value; }
        }

        /// <summary>
        /// Same pattern for the second grid, which stays collapsed in creation, markup and deletion
        /// modes.
        /// </summary>
        List<UnPledgeReqDetails> listUnPledgeReqDetails
        {
            get { return grdUnPledgeeDetails.ItemsSource as List<UnPledgeReqDetails>; }
            set { grdUnPledgeeDetails.ItemsSource = value; }
        }
        #endregion

        #region Grid Frame cs Method
        #region Button Refresh & Clear & Excel & display Frame cs Event

        /// <summary>
        /// myValidation must pass first; besides checking the header it copies the selected
        /// beneficiary and pledgee IDs into param, which the request then sends.
        /// </summary>
        private void Refreshclick()
        {
            if (myValidation())
            {
                if (FormType == "PledgeCreat")
                {
                    // The agreement number is required only for creation; the other modes never
                    // show that field.
                    if (param.tnAgreemnetno == null) { AppControls.MessageHelper.Show("Agreement No cannot be left Empty", "Agreement No Problem", txtagreemnt); return; }
                    IsLoading = true;
                    proxyday = ServiceFactory.CreateDayToDayClient();
                    // The handler is subscribed before the async call so the completion event
                    // cannot be missed; the handler removes it again.
                    proxyday.getpledgeSummaryDetailsCompleted += new EventHandler<getpledgeSummaryDetailsCompletedEventArgs>(proxyday_getpledgeSummaryDetailsCompleted);
                    proxyday.getpledgeSummaryDetailsAsync(param);
                }
                else
                {
                    // Markup, deletion and un-pledge all load through getUnpledgeReqDetails, which
                    // returns both grids' lists in one container.
                    IsLoading = true;
                    proxyday = ServiceFactory.CreateDayToDayClient();
                    proxyday.getUnpledgeReqDetailsCompleted += new EventHandler<getUnpledgeReqDetailsCompletedEventArgs>(proxyday_getUnpledgeReqDetailsCompleted);
                    proxyday.getUnpledgeReqDetailsAsync(param);
                }
            }
        }

        private void BtnBasic_ExcelClick()
        {
            // Checks ItemsSource before reading listPledgeReqDetails.Count, because the property
            // getter returns null when ItemsSource is null.
            if (grdPledgeeDetails.ItemsSource != null && listPledgeReqDetails.Count > 0)
            {
                // title and step start at the creation values and the switch replaces them per
                // mode; they are sent only to the option-history log, not to the exported file.
                string title = "Day To Day-Pledge Information-Creation- Excel";
                int step = 1562;
                switch (FormType)
                {
                    case "ResMarkup":
                        title = "Day To Day-Pledge Information-Response Markup- Excel";
                        step = 1607;
                        break;

                    case "ReqDeletion":
                        title = "Day To Day-Pledge Information-Request Deletion- Excel";
                        step = 1609;
                        break;

                    case "UnPledgeReq": title = "Day To Day-Pledge Information-Un Pledge- Excel"; step = 1572;
                        break;
                }

                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Logs the export with no completion handler, so the export below does not wait
                // for it.
                mOptionHistory.OptionHistoryAsync("DayToDay", title, step);
                sRepHdr = lcStr = string.Empty;
                Cursor = Cursors.Wait;
                // Uses the control's Title property, not the local title, for the heading and
                // sheet name.
                sRepHdr = string.Format("{0} Details for the Financial Year : ", Title) + CurrentCompany.FinancialYear;
                // ExportDataGrid exports grdPledgeeDetails only; the second grid is never exported
                // here.
                lcStr = ExportToExcel.ExportDataGrid(grdPledgeeDetails, Title, Title, sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                if (!String.IsNullOrWhiteSpace(lcStr)) AppControls.MessageHelper.Show(lcStr, "Excel");
                Cursor = Cursors.Arrow;
            }
            else
            {
                AppControls.MessageHelper.Show("No Record to Export", "No Record Found");
            }
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #region Pediff Form
        #region Local Proxy Event Methods
        #region proxyday_SavepledgeSummaryDetailsCompleted
        /// <summary>
        /// Runs after a creation save; a result starting with "99" clears the grid and unlocks the
        /// header for a new request.
        /// </summary>
        private void proxyday_SavepledgeSummaryDetailsCompleted(object sender, FenraTo.DayToDayProxy.SavepledgeSummaryDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            proxyday.SavepledgeSummaryDetailsCompleted -= new EventHandler<SavepledgeSummaryDetailsCompletedEventArgs>(proxyday_SavepledgeSummaryDetailsCompleted);
            try
            {
                // Any other result code shows nothing; a result shorter than two characters makes
                // Substring throw, which the catch logs.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        listPledgeReqDetails.Clear();
                        grdPledgeeDetails.RefreshData();
                        AppControls.MessageHelper.Show("Transfer Details updated to Sql Server", "Successful");
                        // Unlocking here undoes the IsActive(false) from the refresh, so new
                        // filters can be entered.
                        IsActive(true);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region proxyday_getpledgeSummaryDetailsCompleted
        /// <summary>
        /// Creation-mode refresh result: element 0 of the container holds zipped chunks that
        /// DeSerializeLarge turns back into the row list.
        /// </summary>
        void proxyday_getpledgeSummaryDetailsCompleted(object sender, getpledgeSummaryDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            proxyday.getpledgeSummaryDetailsCompleted -= new EventHandler<getpledgeSummaryDetailsCompletedEventArgs>(proxyday_getpledgeSummaryDetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    var mzip = DeCompressor.Execute<List<clsZipFile>>(mContainer[0].ListItem);
                    listPledgeReqDetails = DeCompressor.DeSerializeLarge<PledgeReqDetails>(mzip, true, "");
                    // Locks the header so param cannot change between the loaded rows and the save
                    // that sends both.
                    IsActive(false);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region _ProxyMain_getBranchCodeCompleted
        /// <summary>
        /// Last link of the creation load chain: container indexes 0, 2 and 3 hold the branch, zone
        /// and region masters; index 1 is not read.
        /// </summary>
        void _ProxyMain_getBranchCodeCompleted(object sender, getBranchCodeCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _ProxyMain.getBranchCodeCompleted -= new EventHandler<getBranchCodeCompletedEventArgs>(_ProxyMain_getBranchCodeCompleted);
                // Focus moves to the execution date before the result is examined, so it happens
                // even when the call failed.
                dtexec.Focus();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[0].ListItem);
                    _listZone = DeCompressor.Execute<List<GetZonalMaster>>(mContainer[2].ListItem);
                    _listRegion = DeCompressor.Execute<List<GetRegionMaster>>(mContainer[3].ListItem);
                    // Each empty master stops the method, so an empty branch list also leaves the
                    // zone and region lookups unbound.
                    if (_Branchcode.Count == 0)
                    {
                        AppControls.MessageHelper.Show("No Branch Exist in Branch Master", "No Branch Code");
                        return;
                    }
                    leBranch.ItemsSource = _Branchcode.ToList();
                    // Branch and region show the first code as text and then select every item, so
                    // by default the filter covers all of them.
                    leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                    leBranch.SelectAllItems();
                    if (_listZone.Count == 0)
                    {
                        AppControls.MessageHelper.Show("No Zone Exist in Zone Master", "No Zone Code");
                        return;
                    }
                    leZone.ItemsSource = _listZone.ToList();
                    // The zone lookup uses CZONAME as its value and CZOCODE as its display text,
                    // and starts on the first item instead of selecting all.
                    leZone.ValueMember = "CZONAME";
                    leZone.DisplayMember = "CZOCODE";
                    leZone.SelectedIndex = 0;
                    if (_listRegion.Count == 0)
                    {
                        AppControls.MessageHelper.Show("No Region Exist in Region Master", "No Region Code");
                        return;
                    }
                    leRegion.ItemsSource = _listRegion.ToList();
                    leRegion.Text = _listRegion.FirstOrDefault().CROCODE;
                    leRegion.SelectAllItems();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region loData_GetBenidCompleted
        /// <summary>
        /// First link of the load chain started by FillDetails: a non-empty beneficiary list fills
        /// leBenDpdetails and then requests the pledgee details.
        /// </summary>
        void loData_GetBenidCompleted(object sender, GetBenidCompletedEventArgs e)
        {
            IsLoading = false;
            loData.GetBenidCompleted -= new EventHandler<GetBenidCompletedEventArgs>(loData_GetBenidCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _mainlist))
                {
                    // An empty list shows a message and ends the chain, so the pledgee lookup and
                    // the branch masters are never loaded.
                    if (_mainlist.Count > 0)
                    {
                        leBenDpdetails.ItemsSource = _mainlist;
                        IsLoading = true;
                        proxyday = ServiceFactory.CreateDayToDayClient();
                        proxyday.GetPledgeDetailsCompleted += new EventHandler<FenraTo.DayToDayProxy.GetPledgeDetailsCompletedEventArgs>(proxyday_GetPledgeDetailsCompleted);
                        // The empty-string argument is passed unchanged to GetPledgeDetails.
                        proxyday.GetPledgeDetailsAsync("");
                    }
                    else AppControls.MessageHelper.Show("No Beneficiary Account Data Found", "No Record Found");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region proxyday_GetPledgeDetailsCompleted
        /// <summary>
        /// Second link of the load chain; it fills the pledgee lookup and, in creation mode only,
        /// goes on to load the branch, zone and region masters.
        /// </summary>
        void proxyday_GetPledgeDetailsCompleted(object sender, FenraTo.DayToDayProxy.GetPledgeDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            proxyday.GetPledgeDetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetPledgeDetailsCompletedEventArgs>(proxyday_GetPledgeDetailsCompleted);
            dtexec.Focus();
            // In markup and deletion the execution date is hidden, so focus moves on to the serial
            // number.
            if (FormType == "ResMarkup" || FormType == "ReqDeletion") txtSerialNo.Focus();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    listPledgeDetails = DeCompressor.Execute<List<PledgeDetails>>(mContainer[0].ListItem);
                    if (listPledgeDetails != null && listPledgeDetails.Count > 0) lePledDpdetails.ItemsSource = listPledgeDetails;
                    else AppControls.MessageHelper.Show("No Pledgee Account Data Found", "No Record Found");
                    // The branch load runs even when the pledgee list was empty, because this
                    // check sits outside the if/else above.
                    if (FormType == "PledgeCreat")
                    {
                        IsLoading = true;
                        _ProxyMain = ServiceFactory.CreateMainReportsClient();
                        _ProxyMain.getBranchCodeCompleted += new EventHandler<getBranchCodeCompletedEventArgs>(_ProxyMain_getBranchCodeCompleted);
                        _ProxyMain.getBranchCodeAsync("SMSLOG");
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #endregion

        #region Methods
        /// <summary>
        /// Checks the rows and the header, asks for confirmation, then builds the payload and
        /// uploads it; the server call that stores it is made later in
        /// objUploader_FileUploadCompleted.
        /// </summary>
        private void Saveclick()
        {

            if (grdPledgeeDetails.ItemsSource == null || listPledgeReqDetails.Count == 0)
            {
                AppControls.MessageHelper.Show("No Record to Save");
            }
            else
            {
                // Header values are checked again here because they could have been cleared after
                // the refresh.
                if (String.IsNullOrWhiteSpace(param.PledgeeIDCode))
                {
                    AppControls.MessageHelper.Show("Pledgee ID/Code has not been Selected", "Pledgee Id/Code Selection Problem", lePledDpdetails);
                    return;
                }
                if (param.tnPledgeSerialno == null) { AppControls.MessageHelper.Show("Serial No cannot be left Empty", "Serial  No Problem", txtSerialNo); return; }
                if (FormType == "PledgeCreat" && param.tnAgreemnetno == null) { AppControls.MessageHelper.Show("Agreement No cannot be left Empty", "Agreement No Problem", txtagreemnt); return; }
                if (FormType == "ResMarkup")
                {
                    foreach (PledgeReqDetails req in listPledgeReqDetails)
                    {
                        // The condition reduces to docket ≤ 0 with a positive passed quantity:
                        // docket 0 and quantity 10 is rejected, docket 0 and quantity 0 is
                        // allowed, docket 5 and quantity 10 is allowed.
                        if ((!(req.NDOCKETNUMBER != 0) || req.NDOCKETNUMBER < 0) && req.NQUANTITYPASSED > 0)
                        {
                            // Focusing by Indexvalue assumes it equals the row handle in the grid.
                            grdPledgeeDetails.View.FocusedRowHandle = req.Indexvalue;
                            AppControls.MessageHelper.Show("Docket Number cannot be less than or Equal to Zero", "Docket Number Problem", grdPledgeeDetails, grdPledgeeDetails.Columns["NDOCKETNUMBER"]);
                            return;
                        }
                    }
                }
                // Deletion needs at least one row marked "U" with the Space key in
                // viwPledgeeDetails_KeyDown; with none, focus goes to the first row.
                if (FormType == "ReqDeletion" && listPledgeReqDetails.Where(x => x.ROWSTATE == "U").ToList().Count == 0)
                {
                    grdPledgeeDetails.View.FocusedRowHandle = 0;
                    AppControls.MessageHelper.Show("No Record has been Selected", "Record Selection Problem", grdPledgeeDetails, grdPledgeeDetails.Columns[0]);
                    return;
                }
                // Only creation offers Cancel; below, No clears the creation grid and unlocks the
                // header, while Cancel (or No in other modes) leaves everything as it is.
                if (FormType == "PledgeCreat") msg = AppControls.MessageHelper.Show(string.Format("Would you like to Save {0} Details?", Title), "Save", MsgBoxBtnType.YesNoCancel);
                else msg = AppControls.MessageHelper.Show(string.Format("Would you like to Save {0} Details?", Title), "Save", MsgBoxBtnType.YesNo);
                if (msg == AppControls.ErrorWindow.Result.Yes)
                {
                    IsLoading = true;
                    mListContainerobj = new ListContainerObj();
                    // This test reads param.FormType, which the constructor set to the same value
                    // as the FormType field.
                    if (param.FormType == "ResMarkup") param.tcUserAction = "U";
                    if (FormType == "ReqDeletion")
                    {
                        param.tcUserAction = "D";
                        // Deletion sends only the rows marked "U" with action "D"; every other
                        // mode sends the full list.
                        mListContainerobj.AddCollection(listPledgeReqDetails.Where(x => x.ROWSTATE == "U").ToList(), param);
                    }
                    else mListContainerobj.AddCollection(listPledgeReqDetails, param);
                    byte[] mserlist = ServerSerialization.Client.Serialize(mListContainerobj);
                    // The serialized container is compressed before upload, and the service later
                    // gets only the file name.
                    byte[] m1data = DeCompressor.GetCompressedByteArray(mserlist);
                    Random rnd = new Random();
                    // The file name is a random number from 1 to 999999 followed by the UTC time
                    // of day with ':' and '.' removed: 4821 at 10:15:30.1234567 gives
                    // "48211015301234567.txt".
                    string filename = String.Format("{0}{1}", rnd.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                    objUploader = new Uploader(filename, m1data);
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    // IsLoading stays true until the upload-completed or upload-error handler
                    // runs.
                    objUploader.StartUpload();
                }
                else if (msg == AppControls.ErrorWindow.Result.No)
                {
                    if (FormType == "PledgeCreat")
                    {
                        grdPledgeeDetails.ItemsSource = null;
                        IsActive(true);
                    }
                }
            }
        }

        private void Clearclick()
        {
        }
        #endregion

        #endregion


        #endregion
        #endregion

        #region Loaded

        /// <summary>
        /// Swaps the field for the check box that raised Loaded, subscribes its change handler, and
        /// unsubscribes Loaded so a later reload does not subscribe twice.
        /// </summary>
        void chkEntireZone_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireZone = (CheckEdit)sender;
            chkentireZone.EditValueChanged += new EditValueChangedEventHandler(chkentireZone_EditValueChanged);
            chkentireZone.Loaded -= new RoutedEventHandler(chkEntireZone_Loaded);
        }

        /// <summary>
        /// Checked means the whole zone set: nEntirezone becomes 1 and the zone lookup is disabled;
        /// unchecked sets 0, enables the lookup and focuses it.
        /// </summary>
        void chkentireZone_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                this.leZone.IsEnabled = true;
                this.leZone.Focus();
                param.nEntirezone = 0;
            }
            else
            {
                param.nEntirezone = 1;
                this.leZone.IsEnabled = false;
            }
        }

        /// <summary>
        /// Same pattern as the zone check box, for regions.
        /// </summary>
        void chkEntireRegion_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireRegion = (CheckEdit)sender;
            chkentireRegion.EditValueChanged += new EditValueChangedEventHandler(chkentireRegion_EditValueChanged);
            chkentireRegion.Loaded -= new RoutedEventHandler(chkEntireRegion_Loaded);
        }

        /// <summary>
        /// Checked sets nEntireregion to 1 and disables the region lookup; unchecked sets 0 and
        /// returns focus to it.
        /// </summary>
        void chkentireRegion_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                this.leRegion.IsEnabled = true;
                this.leRegion.Focus();
                param.nEntireregion = 0;
            }
            else
            {
                this.leRegion.IsEnabled = false;
                param.nEntireregion = 1;
            }
        }

        /// <summary>
        /// Space toggles the region popup, so the list can be opened and closed from the keyboard.
        /// </summary>
        void leRegion_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                MyLookUp edit = sender as MyLookUp;
                if (edit == null) return;
                if (edit.IsPopupOpen) edit.ClosePopup();
                else edit.ShowPopup();
            }
        }

        /// <summary>
        /// After the popup closes, the text becomes the comma-joined codes of the selected rows,
        /// for example "N1,S2"; with nothing selected it becomes empty.
        /// </summary>
        void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (leRegion.ItemsSource == null) return;
            List<GetRegionMaster> RegionList = leRegion.ItemsSource as List<GetRegionMaster>;
            string Region = string.Join(",", RegionList.Where<GetRegionMaster>(x => x.NSelect == true).Select(y => y.CROCODE));
            leRegion.Text = Region;
        }

        /// <summary>
        /// Same pattern as the zone check box, for branches.
        /// </summary>
        void chkEntireBrch_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirebranch = (CheckEdit)sender;
            chkentirebranch.EditValueChanged += new EditValueChangedEventHandler(chkentirebranch_EditValueChanged);
            chkentirebranch.Loaded -= new RoutedEventHandler(chkEntireBrch_Loaded);
        }

        /// <summary>
        /// Checked sets nEntireBranch to 1 and disables the branch lookup; unchecked sets 0 and
        /// focuses it.
        /// </summary>
        void chkentirebranch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                this.leBranch.IsEnabled = true;
                this.leBranch.Focus();
                param.nEntireBranch = 0;
            }
            else
            {
                param.nEntireBranch = 1;
                this.leBranch.IsEnabled = false;
            }
        }

        /// <summary>
        /// Same as leRegion_PopupClosed: the branch text becomes the comma-joined BRANCHCODE values
        /// whose NSelect is true.
        /// </summary>
        void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (leBranch.ItemsSource == null) return;
            List<GetBranchMaster> brchlist = leBranch.ItemsSource as List<GetBranchMaster>;
            string brh = string.Join(",", brchlist.Where<GetBranchMaster>(x => x.NSelect == true).Select(y => y.BRANCHCODE));
            leBranch.Text = brh;
        }
        #endregion

        #region Pediff Method & Api's

        #region Private Methods
        /// <summary>
        /// Deletion mode only: Space toggles the current row between "U" (marked for deletion) and
        /// "A"; any other state becomes "U". Saveclick sends only the "U" rows.
        /// </summary>
        void viwPledgeeDetails_KeyDown(object sender, KeyEventArgs e)
        {
            if (FormType.Equals("ReqDeletion"))
                if (grdPledgeeDetails.ItemsSource != null)
                    if (e.Key == Key.Space)
                    {
                        PledgeReqDetails tmppledge = grdPledgeeDetails.CurrentItem as PledgeReqDetails;
                        if (tmppledge == null) return;
                        if (tmppledge.ROWSTATE == "U") tmppledge.ROWSTATE = "A";
                        else tmppledge.ROWSTATE = "U";
                        // RefreshData makes the grid redraw its rows after the state change.
                        grdPledgeeDetails.RefreshData();
                    }
        }

        /// <summary>
        /// Markup mode: a row with no passed quantity gets no docket editor, and its docket is
        /// forced to 0 both in the list and on the row object.
        /// </summary>
        void viwPledgeeDetails_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (FormType == "ResMarkup")
            {
                if (e.Row != null)
                {
                    GridColumn column = e.Column;
                    PledgeReqDetails selectedrow = e.Row as PledgeReqDetails;
                    if (column.FieldName == "NDOCKETNUMBER" && selectedrow.NQUANTITYPASSED == 0)
                    {
                        // Writing through listPledgeReqDetails[Indexvalue] relies on Indexvalue
                        // being the row's position in that list.
                        listPledgeReqDetails[selectedrow.Indexvalue].NDOCKETNUMBER = 0;
                        selectedrow.NDOCKETNUMBER = 0;
                        e.Handled = e.Cancel = true;
                    }
                }
            }
        }

        /// <summary>
        /// The handler detaches itself on entry and reattaches on exit, so the corrections it
        /// writes back to the list do not call it again.
        /// </summary>
        void viwPledgeeDetails_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            viwPledgeeDetails.CellValueChanged -= new CellValueChangedEventHandler(viwPledgeeDetails_CellValueChanged);
            if (FormType == "PledgeCreat")
            {
                // Creation: the permissible quantity is capped at the balance; balance 500 with
                // 650 typed shows the message and resets it to 500.
                if (e.Column.FieldName == "NPERMISSIBLEQTY" && e.Source.FocusedRowData.Row != null)
                {
                    PledgeReqDetails selectedrow = e.Row as PledgeReqDetails;
                    rowhandleg = selectedrow.Indexvalue;
                    if (listPledgeReqDetails[rowhandleg].NPERMISSIBLEQTY > listPledgeReqDetails[rowhandleg].NBALANCEQTY)
                    {
                        viwPledgeeDetails.FocusedRowHandle = rowhandleg;
                        AppControls.MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity", "Transfer Quantity Problem", grdPledgeeDetails, grdPledgeeDetails.Columns["NPERMISSIBLEQTY"]);
                        listPledgeReqDetails[rowhandleg].NPERMISSIBLEQTY = listPledgeReqDetails[rowhandleg].NBALANCEQTY;
                    }
                }
            }
            else if (FormType == "ResMarkup")
            {
                // Markup: the passed quantity is capped at NTOTALQUANTITY instead of the balance.
                if (e.Column.FieldName == "NQUANTITYPASSED" && e.Source.FocusedRowData.Row != null)
                {
                    PledgeReqDetails selectedrow = e.Row as PledgeReqDetails;
                    rowhandleg = selectedrow.Indexvalue;
                    if (listPledgeReqDetails[rowhandleg].NQUANTITYPASSED > listPledgeReqDetails[rowhandleg].NTOTALQUANTITY)
                    {
                        viwPledgeeDetails.FocusedRowHandle = rowhandleg;
                        AppControls.MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity", "Transfer Quantity Problem", grdPledgeeDetails, grdPledgeeDetails.Columns["NQUANTITYPASSED"]);
                        listPledgeReqDetails[rowhandleg].NQUANTITYPASSED = listPledgeReqDetails[rowhandleg].NTOTALQUANTITY;
                    }
                }
                else if (e.Column.FieldName == "NDOCKETNUMBER" && e.Source.FocusedRowData.Row != null)
                {
                    PledgeReqDetails selectedrow = e.Row as PledgeReqDetails;
                    rowhandleg = selectedrow.Indexvalue;
                    if (listPledgeReqDetails[rowhandleg].NDOCKETNUMBER <= 0)
                    {
                        viwPledgeeDetails.FocusedRowHandle = rowhandleg;
                        AppControls.MessageHelper.Show("Docket Number cannot be less than or Equal to Zero", "Docket Number Problem", grdPledgeeDetails, grdPledgeeDetails.Columns["NDOCKETNUMBER"]);
                        listPledgeReqDetails[rowhandleg].NDOCKETNUMBER = 1;
                    }
                }
            }
            else if (FormType == "UnPledgeReq")
            {
                // Un-pledge: the passed quantity is capped at the balance, the same bound that
                // CommandImport uses.
                if (e.Column.FieldName == "NQUANTITYPASSED" && e.Source.FocusedRowData.Row != null)
                {
                    PledgeReqDetails selectedrow = e.Row as PledgeReqDetails;
                    rowhandleg = selectedrow.Indexvalue;
                    if (listPledgeReqDetails[rowhandleg].NQUANTITYPASSED > listPledgeReqDetails[rowhandleg].NBALANCEQTY)
                    {
                        viwPledgeeDetails.FocusedRowHandle = rowhandleg;
                        AppControls.MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity", "Transfer Quantity Problem", grdPledgeeDetails, grdPledgeeDetails.Columns["NQUANTITYPASSED"]);
                        listPledgeReqDetails[rowhandleg].NQUANTITYPASSED = listPledgeReqDetails[rowhandleg].NBALANCEQTY;
                    }
                }
            }
            viwPledgeeDetails.CellValueChanged += new CellValueChangedEventHandler(viwPledgeeDetails_CellValueChanged);
        }


        /// <summary>
        /// Reads lines of "scrip|client|quantity" with optional extra fields, matches them to grid
        /// rows by trimmed scrip and client code, and sets the passed quantity.
        /// </summary>
        bool CommandImport()
        {
            OpenFileDialog dlg = new OpenFileDialog();
            dlg.Multiselect = false;
            dlg.Filter = "All files (*.*)|*.*";
            if (dlg.ShowDialog() == true)
            {
                // ExportRec is reset only when a file is chosen, so cancelling the dialog keeps
                // the previous carry-forward list and still returns true.
                ExportRec = new List<PledgeReqDetails>();
                Stream stream = dlg.OpenFile();
                StreamReader reader = new StreamReader(stream);
                string line = reader.ReadLine();
                // An empty file returns false and leaves the grid unchanged.
                if (line == null) return false;
                do
                {
                    string[] lcStr = line.Split('|');
                    // A short line stops the import there, but rows already applied and ExportRec
                    // entries already added are kept.
                    if (lcStr.Length < 3)
                    {
                        AppControls.MessageHelper.Show("File is not in correct format");
                        return false;
                    }
                    var selected = listPledgeReqDetails.Where(x => x.CSCRIPCODE.Trim() == lcStr[0].Trim() && x.CCLIENTCODE.Trim() == lcStr[1].Trim()).FirstOrDefault();
                    if (selected != null)
                    {
                        // If the balance covers the quantity it is applied as it is; otherwise the
                        // balance is applied and the rest is carried forward: balance 100 and file
                        // quantity 150 gives 100 passed and 50 in ExportRec.
                        if (selected.NBALANCEQTY >= Convert.ToDouble(lcStr[2])) selected.NQUANTITYPASSED = Convert.ToDouble(lcStr[2]);
                        else
                        {
                            selected.NQUANTITYPASSED = selected.NBALANCEQTY;
                            ExportRec.Add(new PledgeReqDetails { CSCRIPCODE = lcStr[0].Trim(), CCLIENTCODE = lcStr[1].Trim(), NCARRYFRWDQTY = Convert.ToDouble(lcStr[2]) - selected.NBALANCEQTY });
                        }
                    }
                    else
                    {
                        // A line with no matching row puts its whole quantity into ExportRec.
                        ExportRec.Add(new PledgeReqDetails { CSCRIPCODE = lcStr[0].Trim(), CCLIENTCODE = lcStr[1].Trim(), NCARRYFRWDQTY = Convert.ToDouble(lcStr[2]) });
                    }
                    line = reader.ReadLine();
                } while (line != null && !string.IsNullOrWhiteSpace(line));
                // The grid redraws once after all lines have been applied.
                grdPledgeeDetails.RefreshData();
            }
            return true;
        }

        /// <summary>
        /// Writes ExportRec (the quantities the last import could not apply) to a file, but only
        /// after the user confirms the prompt.
        /// </summary>
        bool CommandExport()
        {
            var res = AppControls.MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkCancel);
            try
            {
                if (res == AppControls.ErrorWindow.Result.Ok)
                {
                    SaveFileDialog dlg = new SaveFileDialog();
                    dlg.DefaultExt = "*.*";
                    dlg.Filter = "All files (*.*)|*.*";
                    // The default name is "UnPledge", then bllBase.getFileName(), then ".blk".
                    dlg.FileName = "UnPledge" + bllBase.getFileName() + ".blk";
                    dlg.FilterIndex = 1;
                    if (dlg.ShowDialog() == true)
                    {
                        StreamWriter writer = new StreamWriter(dlg.OpenFile());
                        foreach (PledgeReqDetails PN in ExportRec)
                        {
                            // Each line is "scrip|client|quantity|"; having at least three pipe
                            // fields means CommandImport can read the file back.
                            string line = string.Format("{0}|{1}|{2}|",
                                            PN.CSCRIPCODE,
                                            PN.CCLIENTCODE,
                                            PN.NCARRYFRWDQTY);
                            writer.Write(line + Environment.NewLine);
                        }
                        // With an empty ExportRec this still writes and saves an empty file.
                        writer.Close();
                        var result = AppControls.MessageHelper.Show("Files Saved successfully", "Saved Completed", MsgBoxBtnType.OkOpen);
                        // Open hands the saved path to DeCompressor.UnZipFileOpen.
                        if (result == AppControls.ErrorWindow.Result.Open)
                            DeCompressor.UnZipFileOpen(dlg.FileName);
                    }
                }
            }
            catch (Exception exp)
            {
                AppControls.MessageHelper.Show(exp.Message, "Error");
            }
            return true;
        }        


        /// <summary>
        /// Turns all header filters on or off together: they are off after a refresh so param
        /// matches the loaded rows, and on again after a successful save or a declined creation
        /// save.
        /// </summary>
        private void IsActive(bool Value)
        {
            dtexec.IsEnabled = txtSerialNo.IsEnabled = leBenDpdetails.IsEnabled = lePledDpdetails.IsEnabled = dtTrans.IsEnabled = dtHldgupto.IsEnabled = txtagreemnt.IsEnabled = leBranch.IsEnabled =
            leRegion.IsEnabled = leZone.IsEnabled = chkentirebranch.IsEnabled = chkentireRegion.IsEnabled = chkentireZone.IsEnabled = Value;
        }

        //  Method for new column generating
        private void GridColumnGenerator(string Formtype)
        {
            // Rebuilds grdPledgeeDetails for the mode: creation gets 24 columns, and markup and
            // deletion get the same six fields with different visibility and behaviour.
            try
            {
                grdPledgeeDetails.Columns.Clear();
                if (Formtype == "PledgeCreat")
                {
                    lcFieldHeader = lcFieldName = lcColumnVisible = lnColumnWidth = lcDataType = lcColumnSummary = string.Empty;
                    // Position 24 in every list is one column: header "Permissible", field
                    // NPERMISSIBLEQTY, width 90, type N2, visible and summed; the 15 address and
                    // hierarchy columns from Ben DpID to Zone Name are hidden.
                    lcFieldHeader = "Scrip Code|Scrip Name|Client Code|Client Name|Ben DpID|Ben DpCode|Branch Code|ISIN Code|Family|Sub Family|Dealer|Team Leader|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name|Curr. Holding|Pledged Qty|Qty to Pledged|Balance Qty|Permissible";
                    lnColumnWidth = "90|150|90|200|90|90|80|90|80|80|80|90|100|110|150|80|150|70|150|90|90|90|90|90";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";
                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|CBENDPID|CBENDPCODE|CBRANCHCODE|CISINCODE|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NTOTALQUANTITY|NQUANTITYPASSED|NQUANTITYUNPLEDGE|NBALANCEQTY|NPERMISSIBLEQTY";
                    lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    // The using block disposes the SearchBox once Generate has built the columns.
                    using (grdColumnGenerate = new SearchBox())
                        grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdPledgeeDetails); 
                    // NPERMISSIBLEQTY is made editable here, which is the field
                    // viwPledgeeDetails_CellValueChanged caps in creation mode.
                    grdPledgeeDetails.Columns["NPERMISSIBLEQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    viwPledgeeDetails.CellValueChanged += new CellValueChangedEventHandler(viwPledgeeDetails_CellValueChanged);

                }
                else if (FormType == "ResMarkup")
                {
                    lcFieldHeader = lcFieldName = lcColumnVisible = lnColumnWidth = lcDataType = lcColumnSummary = string.Empty;
                    // NQUANTITYUNPLEDGE is hidden in markup; the passed quantity and docket number
                    // are made editable below.
                    lcFieldHeader = "Scrip Code|Scrip Name|Curr. Holding|Pledged Qty|Qty to Pledged|Docket Number";
                    lnColumnWidth = "90|150|90|90|90|100";
                    lcDataType = "C|C|N2|N2|N2|N2";
                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|NTOTALQUANTITY|NQUANTITYPASSED|NQUANTITYUNPLEDGE|NDOCKETNUMBER";
                    lcColumnVisible = "Y|Y|Y|Y|N|Y";
                    lcColumnSummary = "N|N|Y|Y|Y|Y";
                    using (grdColumnGenerate = new SearchBox())
                        grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdPledgeeDetails);
                    // Columns[5] is NDOCKETNUMBER by its place in lcFieldName; the
                    // regular-expression mask accepts 1 to 14 digits, with no sign or decimal
                    // point.
                    grdPledgeeDetails.Columns["NQUANTITYPASSED"].AllowEditing = grdPledgeeDetails.Columns["NDOCKETNUMBER"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    ((TextEditSettings)grdPledgeeDetails.Columns[5].EditSettings).MaskCulture = lcCulInfo;
                    ((TextEditSettings)grdPledgeeDetails.Columns[5].EditSettings).Mask = "[0-9]{1,14}";
                    ((TextEditSettings)grdPledgeeDetails.Columns[5].EditSettings).MaskType = MaskType.RegEx;
                    ((TextEditSettings)grdPledgeeDetails.Columns[5].EditSettings).MaskUseAsDisplayFormat = true;
                    viwPledgeeDetails.CellValueChanged += new CellValueChangedEventHandler(viwPledgeeDetails_CellValueChanged);
                    // ShowingEditor is attached only in markup mode, which is where the docket
                    // editor is blocked for rows with no passed quantity.
                    viwPledgeeDetails.ShowingEditor += new ShowingEditorEventHandler(viwPledgeeDetails_ShowingEditor);
                }
                else
                {
                    lcFieldHeader = lcFieldName = lcColumnVisible = lnColumnWidth = lcDataType = lcColumnSummary = string.Empty;
                    // The deletion layout shows only scrip code, name and current holding; rows
                    // are chosen with Space, not edited.
                    lcFieldHeader = "Scrip Code|Scrip Name|Curr. Holding|Pledged Qty|Qty to Pledged|Docket Number";
                    lnColumnWidth = "90|150|90|90|90|100";
                    lcDataType = "C|C|N2|N2|N2|N2";
                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|NTOTALQUANTITY|NQUANTITYPASSED|NQUANTITYUNPLEDGE|NDOCKETNUMBER";
                    lcColumnVisible = "Y|Y|Y|N|N|N";
                    lcColumnSummary = "N|N|Y|Y|Y|Y";
                    using (grdColumnGenerate = new SearchBox())
                        grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdPledgeeDetails);
                    ((TextEditSettings)grdPledgeeDetails.Columns[5].EditSettings).MaskCulture = lcCulInfo;
                    ((TextEditSettings)grdPledgeeDetails.Columns[5].EditSettings).Mask = "[0-9]{1,14}";
                    ((TextEditSettings)grdPledgeeDetails.Columns[5].EditSettings).MaskType = MaskType.RegEx;
                    ((TextEditSettings)grdPledgeeDetails.Columns[5].EditSettings).MaskUseAsDisplayFormat = true;
                    viwPledgeeDetails.KeyDown += new KeyEventHandler(viwPledgeeDetails_KeyDown);
                    // Deletion rows use the greenBackgroundTemplateRow resource as their row
                    // template.
                    viwPledgeeDetails.DataRowTemplate = this.Resources["greenBackgroundTemplateRow"] as DataTemplate;
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        //  Method for bind short cut info
        private void ShortCutBind()
        {
            // Seven shortcut entries are listed; STr4 is set only for Refresh and, in markup and
            // deletion mode, for Save, and is empty or unset for the rest.
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Refresh",
                STr2 = "Alt + R",
                STr3 = "Refresh Data",
                STr4 = "PLEDGETRANSFER"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Excel",
                STr2 = "Alt + X",
                STr3 = "Export to Excel"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data",
                STr4 = FormType == "ResMarkup" ? "PLEDGERESPONSE" : FormType == "ReqDeletion" ? "PLEDGERESPONSEDELETE" : ""
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Clear",
                STr2 = "Alt + D",
                STr3 = "Clear Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Copy ",
                STr2 = "Alt + C",
                STr3 = "Copy Multiple Rows"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Capture Text ",
                STr2 = "Shift + C",
                STr3 = "Capture Text on Grid"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Paste ",
                STr2 = "Alt + V",
                STr3 = "Paste on Clipboard"
            });
            // Hands the finished list to the shortcut info grid, which InfoClick shows.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        //  CRUD Operation Button Declaration Method
        private void CrudNavigation()
        {
            // The click delegates always return true; Import and Export return the bool from
            // CommandImport and CommandExport.
            btnbasic.RefreshFunc = () => { Refreshclick(); return true; };
            btnbasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.SaveFunc = () => { Saveclick(); return true; };
            btnbasic.ClearDataFunc = () => { Clearclick(); return true; };
            btnbasic.ImportFunc = () => CommandImport();
            btnbasic.ExportFunc = () => CommandExport();
        }

        public void FillDetails()
        {
            // Starts the load chain; IsLoading is cleared by loData_GetBenidCompleted and set
            // again for each later link.
            IsLoading = true;
            loData = ServiceFactory.CreateQuanevoDataClient();
            loData.GetBenidCompleted += new EventHandler<GetBenidCompletedEventArgs>(loData_GetBenidCompleted);
            loData.GetBenidAsync("");
        }

        bool myValidation()
        {
            // Checks run in order and stop at the first failure, focusing the control at fault.
            if (String.IsNullOrWhiteSpace(param.BenIDCode))
            {
                AppControls.MessageHelper.Show("Beneficiary ID/Code has not been Selected", "Beneficiary Id/Code Selection Problem", leBenDpdetails);
                return false;
            }
            if (String.IsNullOrWhiteSpace(param.PledgeeIDCode))
            {
                AppControls.MessageHelper.Show("Pledgee ID/Code has not been Selected", "Pledgee Id/Code Selection Problem", lePledDpdetails);
                return false;
            }
            if (param.tnPledgeSerialno == null) { AppControls.MessageHelper.Show("Serial No cannot be left Empty", "Serial  No Problem", txtSerialNo); return false; }
            // A zero serial is rejected here, and Saveclick checks only for null.
            if (param.tnPledgeSerialno == 0) { AppControls.MessageHelper.Show("Serial No cannot Less than or Equal to Zero", "Serial  No Problem", txtSerialNo); return false; }
            // The selected beneficiary and pledgee IDs and codes are copied into param only after
            // every check has passed.
            selectdBenitem = leBenDpdetails.SelectedItem as GetBenMaster;
            if (selectdBenitem != null)
            {
                param.BenID = selectdBenitem.CBENDPID;
                param.BenCode = selectdBenitem.CBENDPCODE;
            }
            selectdPledgeeitem = lePledDpdetails.SelectedItem as PledgeDetails;
            if (selectdPledgeeitem != null)
            {
                param.PledgeeID = selectdPledgeeitem.CDPID;
                param.PledgeeCode = selectdPledgeeitem.CDPCODE;
            }
            return true;
        }
        #endregion


        #region Pediff

        #region Local Proxy Event Methods

        #region proxyday_UpdateUnpledgerequestCompleted
        /// <summary>
        /// Un-pledge save result: on "99" both grids are cleared, because getUnpledgeReqDetails
        /// filled both.
        /// </summary>
        void proxyday_UpdateUnpledgerequestCompleted(object sender, UpdateUnpledgerequestCompletedEventArgs e)
        {
            IsLoading = false;
            proxyday.UpdateUnpledgerequestCompleted -= new EventHandler<UpdateUnpledgerequestCompletedEventArgs>(proxyday_UpdateUnpledgerequestCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        listPledgeReqDetails.Clear();
                        listUnPledgeReqDetails.Clear();
                        grdPledgeeDetails.RefreshData();
                        grdUnPledgeeDetails.RefreshData();
                        AppControls.MessageHelper.Show("Transfer Details updated to Sql Server", "Successful");
                        IsActive(true);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region objUploader_FileUploadCompleted
        /// <summary>
        /// After the payload upload, the file name picks a service call by mode: creation →
        /// SavepledgeSummaryDetails, un-pledge → UpdateUnpledgerequest, markup and deletion →
        /// SavePledgeResponce.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                // The upload state is compared as a string; any state other than "Uploaded" just
                // clears IsLoading with no message.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    if (FormType == "PledgeCreat")
                    {
                        IsLoading = true;
                        proxyday = ServiceFactory.CreateDayToDayClient();
                        proxyday.SavepledgeSummaryDetailsCompleted += new EventHandler<SavepledgeSummaryDetailsCompletedEventArgs>(proxyday_SavepledgeSummaryDetailsCompleted);
                        proxyday.SavepledgeSummaryDetailsAsync(e.ItemInfo.Name.ToString());
                    }
                    else if (FormType == "UnPledgeReq")
                    {
                        IsLoading = true;
                        proxyday = ServiceFactory.CreateDayToDayClient();
                        proxyday.UpdateUnpledgerequestCompleted += new EventHandler<UpdateUnpledgerequestCompletedEventArgs>(proxyday_UpdateUnpledgerequestCompleted);
                        proxyday.UpdateUnpledgerequestAsync(e.ItemInfo.Name.ToString());
                    }
                    else
                    {
                        IsLoading = true;
                        proxyday = ServiceFactory.CreateDayToDayClient();
                        proxyday.SavePledgeResponceCompleted += new EventHandler<SavePledgeResponceCompletedEventArgs>(proxyday_SavePledgeResponceCompleted);
                        proxyday.SavePledgeResponceAsync(e.ItemInfo.Name.ToString());
                    }
                }
                else IsLoading = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Clears the loading state and shows the uploader's message; no service call is made, so
        /// the grid keeps its rows for another try.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            try
            {
                IsLoading = false;
                AppControls.MessageHelper.Show(e.Message);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region proxyday_SavePledgeResponceCompleted
        /// <summary>
        /// Markup and deletion save result; on "99" the rows are cleared and the header unlocked,
        /// as in the creation handler.
        /// </summary>
        void proxyday_SavePledgeResponceCompleted(object sender, SavePledgeResponceCompletedEventArgs e)
        {
            IsLoading = false;
            proxyday.SavePledgeResponceCompleted -= new EventHandler<SavePledgeResponceCompletedEventArgs>(proxyday_SavePledgeResponceCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        listPledgeReqDetails.Clear();
                        grdPledgeeDetails.RefreshData();
                        AppControls.MessageHelper.Show("Transfer Details updated to Sql Server", "Successful");
                        IsActive(true);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #endregion

        #region Methods
        /// <summary>
        /// Container index 0 holds the rows for the main grid and index 1 the un-pledge rows; both
        /// are assigned even in modes where the second grid is collapsed.
        /// </summary>
        void proxyday_getUnpledgeReqDetailsCompleted(object sender, getUnpledgeReqDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            proxyday.getUnpledgeReqDetailsCompleted -= new EventHandler<getUnpledgeReqDetailsCompletedEventArgs>(proxyday_getUnpledgeReqDetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    listPledgeReqDetails = DeCompressor.Execute<List<PledgeReqDetails>>(mContainer[0].ListItem);
                    listUnPledgeReqDetails = DeCompressor.Execute<List<UnPledgeReqDetails>>(mContainer[1].ListItem);
                    // Locks the header so the saved param matches the loaded rows.
                    IsActive(false);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #endregion

        //  for IbaseControl Implementation
        public string GetTitle()
        {
            // Any mode string other than the three known ones gives "Un-Pledge Request".
            if (FormType == "PledgeCreat") return "Pledge Creation";
            else if (FormType == "ResMarkup") return "Pledge Response";
            else if (FormType == "ReqDeletion") return "Pledge Deletion";
            return "Un-Pledge Request";
        }
        /// <summary>
        /// The execution date gets first focus, although markup and deletion hide it.
        /// </summary>
        public Control DefaultFocusableControl { get { return dtexec; } }

        /// <summary>
        /// Detaches every proxy handler this control may have subscribed, aborts each proxy, then
        /// clears lists and nulls control references.
        /// </summary>
        public void Dispose()
        {
            if (loData != null)
            {
                loData.GetBenidCompleted -= loData_GetBenidCompleted;
                loData.Abort();
            }
            loData = null;
            if (proxyday != null)
            {
                proxyday.getpledgeSummaryDetailsCompleted -= new EventHandler<getpledgeSummaryDetailsCompletedEventArgs>(proxyday_getpledgeSummaryDetailsCompleted);
                proxyday.getUnpledgeReqDetailsCompleted -= new EventHandler<getUnpledgeReqDetailsCompletedEventArgs>(proxyday_getUnpledgeReqDetailsCompleted);
                proxyday.SavepledgeSummaryDetailsCompleted -= new EventHandler<SavepledgeSummaryDetailsCompletedEventArgs>(proxyday_SavepledgeSummaryDetailsCompleted);
                proxyday.UpdateUnpledgerequestCompleted -= new EventHandler<UpdateUnpledgerequestCompletedEventArgs>(proxyday_UpdateUnpledgerequestCompleted);
                proxyday.SavePledgeResponceCompleted -= new EventHandler<SavePledgeResponceCompletedEventArgs>(proxyday_SavePledgeResponceCompleted);
                proxyday.GetPledgeDetailsCompleted -= proxyday_GetPledgeDetailsCompleted;
                proxyday.Abort();
            }
            proxyday = null;
            if (_ProxyMain != null)
            {
                _ProxyMain.getBranchCodeCompleted -= new EventHandler<getBranchCodeCompletedEventArgs>(_ProxyMain_getBranchCodeCompleted);
                _ProxyMain.Abort();
            }
            if (mOptionHistory != null)
                mOptionHistory.Abort();
            mOptionHistory = null;
            _ProxyMain = null;

            // These lines dereference the lists before nulling them, so Dispose must run at most
            // once and expects the lists to be non-null.
            _Branchcode.Clear();
            _Branchcode = null;
            _listRegion.Clear();
            _listRegion = null;
            _listZone.Clear();
            _listZone = null;
            _mainlist.Clear();
            _mainlist = null;
            // The check-box fields hold the real check boxes once their Loaded handlers have run;
            // otherwise they hold the instances made at field initialization.
            this.chkentirebranch.DataContext = this.chkentireRegion.DataContext = this.chkentireZone.DataContext = null;
            this.chkentirebranch = this.chkentireRegion = this.chkentireZone = null;
            FormType = null;
            if (grdColumnGenerate != null)
                grdColumnGenerate.DataContext = null;
            grdColumnGenerate = null;
            if (grdPledgeeDetails != null)
            {
                grdPledgeeDetails.DataContext = null;
                grdPledgeeDetails.Columns.Clear();
                grdPledgeeDetails.ItemsSource = null;
            }
            grdPledgeeDetails = null;
            if (grdUnPledgeeDetails != null)
            {
                grdUnPledgeeDetails.DataContext = null;
                grdUnPledgeeDetails.Columns.Clear();
                grdUnPledgeeDetails.ItemsSource = null;
            }
            grdUnPledgeeDetails = null;

            this.grdPledgeeDetails = this.grdUnPledgeeDetails = null;
            lcStr = lcColumnSummary = lcColumnVisible = lcDataType = lcFieldHeader = lcFieldName = lnColumnWidth = sRepHdr = null;

            this.leBenDpdetails.DataContext = null;
            this.leBenDpdetails.DisplayMember = this.leBenDpdetails.ValueMember = null;
            leBenDpdetails = null;

            this.leBranch.DataContext = null;
            this.leBranch.DisplayMember = this.leBranch.ValueMember = null;
            this.leBranch = null;

            this.lePledDpdetails.DataContext = null;
            this.lePledDpdetails.DisplayMember = this.lePledDpdetails.ValueMember = null;
            lePledDpdetails = null;

            this.leRegion.DataContext = null;
            this.leRegion.DisplayMember = this.leRegion.ValueMember = null;
            this.leRegion = null;

            this.leZone.DataContext = null;
            this.leZone.DisplayMember = this.leZone.ValueMember = null;
            this.leZone = null;

            this.lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            this.listPledgeDetails.Clear();
            this.listPledgeDetails = null;
            this.lytBendpcd.DataContext = null;
            lytBendpcd = null;
            this.lytcreat.DataContext = null;
            lytcreat = null;
            this.lytExecdt.DataContext = null;
            lytExecdt = null;
            this.lytgrpPledgeCreat.DataContext = null;
            lytgrpPledgeCreat = null;
            lytSerial.DataContext = null;
            this.lytSerial = null;
            mContainer.Clear();
            mContainer = null;
            mListContainerobj.Clear();
            this.mListContainerobj = null;
            // objUploader is null if no save was ever confirmed, hence the check.
            if (objUploader != null)
                objUploader.DataContext = null;
            objUploader = null;
            rowhandleg = 0;
            this.selectdBenitem = null;
            this.selectdPledgeeitem = null;
            this.txtagreemnt.DataContext = null;
            txtagreemnt = null;
            this.txtSerialNo.DataContext = null;
            txtSerialNo = null;
            if (viwPledgeeDetails != null)
            {
                // The columns are cleared through the view's Grid, the same grid whose columns
                // GridColumnGenerator built.
                viwPledgeeDetails.Grid.Columns.Clear();
                viwPledgeeDetails.DataContext = null;
            }
            viwPledgeeDetails = null;
            this.LayoutRoot.DataContext = null;
            // Both assignments go through the param setter, so each one writes
            // LayoutRoot.DataContext before LayoutRoot itself is released.
            param = new modPledgeRequestparam();
            param = null;
            this.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
        }
    }
}
