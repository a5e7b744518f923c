/*
 * Loads demat pledge request rows from the day-to-day service into a grid, lets the user mark
 * rows, and applies a new execution date or a new status to the marked rows. The option-type
 * string passed to the constructor picks the mode: "brDematStock2896" hides the exchange and
 * new-date fields, shows a status field and adds export columns, while other modes check both
 * dates against the company's start and end dates. Refresh calls GetChangeExecdateDetAsync, and
 * its completion fills the grid and enables Save. Save compresses the chosen rows into an uploaded
 * file, then calls SaveChangeExecDateAsync with that file's name, and its completion clears the
 * grid. Rows are picked through a cDataSelect flag of "U" or "A", which the Space key and "Mark
 * All" toggle. Each async call subscribes its handler just before the call, and the handler
 * unsubscribes itself when it runs.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Collections.Generic;
using AppControls;
using Model;
using System.Windows.Threading;
using System.Windows.Controls.Primitives;
using System.Globalization;
using System.Linq;
using TalteTra;
using FenraTo;
using FenraTo.DayToDay.DematShInOutward;
using FenraTo.UtilityServiceProxy;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors.Settings;

namespace FenraTo.DayToDay.DematShInOutward
{
    public partial class ChangeExecutionDate : BaseControl, IBaseControl
    {
        #region "Variable"
        /// <summary>
        /// Mode selector set once by the constructor and compared with "brDematStock2896" and
        /// "brshdemat817" in almost every method, so the layout, option list, grid columns, service
        /// arguments, title and messages all depend on it.
        /// </summary>
        string lcOptionType = string.Empty;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        UtilityServiceClient loutility = null;
        DayToDayServiceClient loDaytoDay = null;
        /// <summary>
        /// Filled only when the exchange list loads, which never happens in "brDematStock2896"
        /// mode, so it stays null there; the Cancel branch of SaveClick rebinds the exchange combo
        /// from it.
        /// </summary>
        private List<ExchSpanMarginSC> _ExchSpanMar = null;
        List<ComboBoxData> lstOpnType = new List<ComboBoxData>();
        /// <summary>
        /// These six pipe-delimited strings are parallel column specs built by GridColumnGenerator,
        /// and entry N of each one describes the same grid column.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcOldVal = string.Empty;
        /// <summary>
        /// Used only to build the grid's columns from the spec strings.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        Uploader objUploader = null;
        #endregion

        #region "CreateObjects & Calls"
        /// <summary>
        /// ActionCall runs first so the navigator buttons are wired before any data is loaded.
        /// </summary>
        public ChangeExecutionDate(string tcOptionType = "")
        {
            InitializeComponent();
            _CurrActionControl = navcrud;
            lcOptionType = tcOptionType;
            ActionCall();
            ShortCutBind();
            // Outside this mode the exchange and new-date fields stay visible and the status field
            // is not shown.
            if (lcOptionType == "brDematStock2896")
            {
                this.lyGrp1.Width = 180;
                this.lyGrp2.Width = 170;
                this.grpSele.Width = 390;
                this.lyExchDep.Label = "Depository";
                this.lyExchange.Visibility = this.lyNewDate.Visibility = Visibility.Collapsed;
                this.lyStatus.Visibility = Visibility.Visible;
                this.cboStatus.SelectedIndex = 0;
            }
            if (lcOptionType != "brDematStock2896")
                FillExchange();
            FillDepository();
            // Both date pickers start at today's date; RefreshClick checks them against the
            // company dates only outside "brDematStock2896" mode.
            dtOldDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtNewDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Save stays disabled until a refresh loads rows.
            navcrud.EnableButton(ButtonType.Save, false);
            // The list order sets the indices PopupClosed uses: in "brDematStock2896" mode it is
            // [Normal Pledge, Exchange Repledge] at 0 and 1, otherwise Only Ben To Client, Normal
            // Pledge and Exchange Repledge at 0, 1 and 2, and "brshdemat817" adds Mark All at 3.
            if (lcOptionType != "brDematStock2896")
                lstOpnType.Add(new ComboBoxData()
                {
                    DisplayMember = "Only Ben To Client",
                    CValueMember = "1"
                });
            lstOpnType.Add(new ComboBoxData()
            {
                DisplayMember = "Normal Pledge",
                CValueMember = "2"
            });
            lstOpnType.Add(new ComboBoxData()
            {
                DisplayMember = "Exchange Repledge",
                CValueMember = "3"
            });
            if (lcOptionType == "brshdemat817")
                lstOpnType.Add(new ComboBoxData()
                {
                    DisplayMember = "Mark All",
                    CValueMember = "4"
                });
            // The combo allows several picks; other methods read its Text with Contains to find
            // which options are ticked.
            cboSelec.ItemsSource = lstOpnType;
            cboSelec.DisplayMember = "DisplayMember";
            cboSelec.ValueMember = "CValueMember";
            cboSelec.PopupClosed += cboSelec_PopupClosed;
            GridColumnGenerator();
        }
        #endregion

        #region "PopUp"
        /// <summary>
        /// Runs each time the option popup closes. It keeps Normal Pledge and Exchange Repledge
        /// from both staying ticked, then applies a change in the "Mark All" tick to the grid rows.
        /// </summary>
        private void cboSelec_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // When both are ticked, both are removed, and the indices used depend on the mode
            // because the mode changes the list order.
            if (cboSelec.Text.Contains("Normal Pledge") && cboSelec.Text.Contains("Exchange Repledge"))
            {
                if (lcOptionType == "brDematStock2896")
                {
                    cboSelec.SelectedItems.Remove(lstOpnType[0]);
                    cboSelec.SelectedItems.Remove(lstOpnType[1]);
                    MessageHelper.Show("You cannot select both Normal Pledge & Exchange Pledge");
                }
                else
                {
                    cboSelec.SelectedItems.Remove(lstOpnType[1]);
                    cboSelec.SelectedItems.Remove(lstOpnType[2]);
                    MessageHelper.Show("You cannot select both Normal Pledge & Exchange Pledge");
                }
            }
            // This runs only when "Mark All" was ticked or unticked since the last close. Unticking it therefore flips
            // every visible row back as well. lcOldVal is only updated inside this branch, which
            // is what lets the untick be detected.
            if (cboSelec.Text.Contains("Mark All") != lcOldVal.Contains("Mark All"))
            {
                lcOldVal = cboSelec.Text;
                // Only visible rows are touched, so rows hidden by a grid filter keep their flag,
                // and each flag is toggled rather than set: "U" becomes "A", and "A" or any other
                // value becomes "U", so rows already flipped with Space flip back.
                for (int i = 0; i < grdChgExeDate.VisibleRowCount; i++)
                {
                    modChgExecDate lcModel = grdChgExeDate.GetRow(i) as modChgExecDate;
                    if (lcModel != null)
                    {
                        if (lcModel.cDataSelect == "U")
                        {
                            lcModel.cDataSelect = "A";
                        }
                        else
                        {
                            lcModel.cDataSelect = "U";
                        }
                        lcModel = null;
                    }
                }
            }
        }
        #endregion

        #region "BasicFunction"
        /// <summary>
        /// The navigator calls these delegates for Refresh, Save and Info; Info always reports
        /// true.
        /// </summary>
        void ActionCall()
        {
            navcrud.RefreshFunc = new Func<bool>(RefreshClick);
            navcrud.SaveFunc = new Func<bool>(SaveClick);
            navcrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }
        /// <summary>
        /// Sends the filter values to the service and returns false without a call when a date
        /// check fails. The rows arrive later in loDaytoDay_GetChangeExecdateDetCompleted.
        /// </summary>
        private bool RefreshClick()
        {
            // Company dates must be in dd/MM/yyyy form, because ParseExact throws a
            // FormatException for any other text.
            DateTime lcCompanyStartdate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
            DateTime lcCompanyEnddate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
            if (lcOptionType == "brDematStock2896")
            {
                // The report type is 2 when Exchange Repledge is ticked, else 1 when Normal Pledge
                // is ticked, else 0; if both were ticked, 2 would win. In this mode the second
                // argument is the mode string instead of an exchange code, and lcChkBind is always
                // 0.
                int lcChkBind = 0, pnReportType = this.cboSelec.Text.Contains("Exchange Repledge") ? 2 : (this.cboSelec.Text.Contains("Normal Pledge") ? 1 : 0);
                IsLoading = true;
                loDaytoDay = ServiceFactory.CreateDayToDayClient();
                loDaytoDay.GetChangeExecdateDetCompleted += new EventHandler<FenraTo.DayToDayProxy.GetChangeExecdateDetCompletedEventArgs>(loDaytoDay_GetChangeExecdateDetCompleted);
                // The depository goes uppercased, for example "Both" becomes "BOTH". The
                // serial-number check goes as 1 or 0, and empty serial boxes go as 0, but
                // non-numeric text in them makes Convert.ToInt64 throw.
                loDaytoDay.GetChangeExecdateDetAsync(this.cboDepository.DisplayText.ToUpper(), lcOptionType, Convert.ToInt32(chkSrNo.IsChecked), string.IsNullOrEmpty(txtFromSrno.Text) ? 0 : Convert.ToInt64(txtFromSrno.Text), string.IsNullOrEmpty(txtToSrno.Text) ? 0 : Convert.ToInt64(txtToSrno.Text), Convert.ToDateTime(dtOldDate.EditValue), lcChkBind, pnReportType);
                return true;
            }
            else
            {
                // Four checks run in order: old date before start, old date after end, new date
                // before start, then new date after end. Only the first that fails is reported,
                // with focus on the date picker at fault.
                if (DateTime.Compare(lcCompanyStartdate, dtOldDate.DateTime) > 0)
                {
                    MessageHelper.Show("Old Execution date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtOldDate);
                    return false;
                }
                else if (DateTime.Compare(dtOldDate.DateTime, lcCompanyEnddate) > 0)
                {
                    MessageHelper.Show("Old Execution date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtOldDate);
                    return false;
                }
                else if (DateTime.Compare(lcCompanyStartdate, dtNewDate.DateTime) > 0)
                {
                    MessageHelper.Show("New Execution date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtNewDate);
                    return false;
                }
                else if (DateTime.Compare(dtNewDate.DateTime, lcCompanyEnddate) > 0)
                {
                    MessageHelper.Show("New Execution date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtNewDate);
                    return false;
                }
                else
                {
                    // lcChkBind is 1 only when "Only Ben To Client" is ticked; the report type
                    // follows the same rule as in the other mode.
                    int lcChkBind = this.cboSelec.Text.Contains("Only Ben To Client") ? 1 : 0, pnReportType = this.cboSelec.Text.Contains("Exchange Repledge") ? 2 : (this.cboSelec.Text.Contains("Normal Pledge") ? 1 : 0);
                    IsLoading = true;
                    // A new client replaces the field on every refresh; the handler is attached
                    // before the async call so the completion cannot be missed.
                    loDaytoDay = ServiceFactory.CreateDayToDayClient();
                    loDaytoDay.GetChangeExecdateDetCompleted += new EventHandler<FenraTo.DayToDayProxy.GetChangeExecdateDetCompletedEventArgs>(loDaytoDay_GetChangeExecdateDetCompleted);
                    loDaytoDay.GetChangeExecdateDetAsync(this.cboDepository.DisplayText.ToUpper(), this.cboExchange.DisplayText, Convert.ToInt32(chkSrNo.IsChecked), string.IsNullOrEmpty(txtFromSrno.Text) ? 0 : Convert.ToInt64(txtFromSrno.Text), string.IsNullOrEmpty(txtToSrno.Text) ? 0 : Convert.ToInt64(txtToSrno.Text), Convert.ToDateTime(dtOldDate.EditValue), lcChkBind, pnReportType);
                    return true;
                }
            }
        }
        /// <summary>
        /// The three export columns for "brDematStock2896" mode end with a trailing pipe so the
        /// shared columns can be appended. That gives 37 entries in that mode and 34 otherwise, and
        /// adding a column means adding one entry to all six strings at the same position.
        /// </summary>
        private void GridColumnGenerator()
        {
            if (lcOptionType == "brDematStock2896")
            {
                lcFieldHeader = "Exported User Name|Exported Date|Batch No|";
                lnColumnWidth = "100|90|80|";
                lcDataType = "C|D|C|";
                lcFieldName = "CEXPORTEDUSERNAME|DEXPORTEDDATE|NBATCHNUMBER|";
                lcColumnVisible = "N|N|Y|";
                lcColumnSummary = "N|N|N|";
            }
            lcFieldHeader += "Client Code|Client Name|Terminal Code|Family Code|Sub Code|Branch|Sub Family|Dealer Code|TeamLeader|Introducer|RelationShip|Exchange|Booktype Code|Booktype|Settlement|Scrip Code|Scrip Name|Tran.No.|Sub.Tran.No.|Request Date|NRecord Type|Record Type|Pledgor DpId|Pledgor DpCode|Pledge DpId|Pledge DpCode|Tran. Date|Entry Date|PRF Number|Request Qty.|Status|NEAT Entry|Machine IP|User Name";
            lnColumnWidth += "80|180|80|80|80|60|80|80|80|80|80|80|80|80|80|80|150|80|100|90|80|80|90|90|90|90|90|90|80|80|80|80|100|80";
            lcDataType += "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|D|C|C|C|C|C|C|D|D|N|N2" + "|C|C|C|C";
            lcFieldName += "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY" + "|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME" + "|NTRANSACTIONNO|NSUBTRANSACTIONNO|DREQUESTDATE|NRECORDTYPE|CRECORDTYPE|CPLEDGORDPID|CPLEDGORDPCODE|CPLEDGEEDPID|CPLEDGEEDPCODE" + "|DDTOFTRAN|DENTRYDONEDATE|CPRFNUMBER|NREQUESTEDQTY|CSTATUS|CENTRYDONEAT|CMACHINEIP|CUSERNAME";
            lcColumnVisible += "Y|Y|N|N|N|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|Y" + "|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            // The only "Y" is the 30th shared entry, so the grid's only total summary is on
            // NREQUESTEDQTY.
            lcColumnSummary += "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N" + "|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdChgExeDate);
        }
        /// <summary>
        /// On Yes it sends the flagged rows for saving; on Cancel it resets the filters and grid;
        /// on No it does nothing. It returns true in every case, so the navigator never sees a
        /// failure from here.
        /// </summary>
        private bool SaveClick()
        {
            ErrorWindow.Result lcSelResult = MessageHelper.Show("Do You Want to Save Data ? ", "Save Data", MsgBoxBtnType.YesNoCancel);
            if (ErrorWindow.Result.Yes == lcSelResult)
            {
                List<modChgExecDate> lcSelectedList = (grdChgExeDate.ItemsSource as List<modChgExecDate>);
                // A count that differs from the visible row count means a grid filter is active.
                // Every visible row is then set to "U" and every hidden row to "A", overriding
                // manual marks. For example, with 10 loaded rows and 4 shown, those 4 become "U"
                // and the other 6 become "A".
                if (lcSelectedList.Count != grdChgExeDate.VisibleRowCount)
                {
                    var checkclientledgerTemp = new List<modChgExecDate>();
                    for (int i = 0; i < grdChgExeDate.VisibleRowCount; i++)
                    {
                        var lcModel = grdChgExeDate.GetRow(i) as modChgExecDate;
                        // The rows come from GetRow, so the Contains check below matches them
                        // against the bound list.
                        checkclientledgerTemp.Add(lcModel);
                    }
                    lcSelectedList.Select(x => x).ToList().ForEach(y => y.cDataSelect = checkclientledgerTemp.Contains(y) ? "U" : "A");
                    grdChgExeDate.ItemsSource = null;
                    grdChgExeDate.ItemsSource = lcSelectedList;
                }
                // Only rows flagged "U" are sent; when none are flagged, the whole bound list is
                // sent instead.
                lcSelectedList = (grdChgExeDate.ItemsSource as List<modChgExecDate>).Where(x => x.cDataSelect == "U").ToList();
                if (lcSelectedList == null || lcSelectedList.Count <= 0) { lcSelectedList = grdChgExeDate.ItemsSource as List<modChgExecDate>; }

                IsLoading = true;
                byte[] main_data = DeCompressor.ExecuteCompressInByte(lcSelectedList);
                // A new GUID in the file name gives each upload its own name, and that name is
                // passed to the save call later.
                string lcFileName = "PledgeStat_" + Guid.NewGuid().ToString() + ".txt";
                objUploader = new Uploader(lcFileName, main_data);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                LoadingText = "Data Uploading Started";
                // The upload runs asynchronously, and saving continues in
                // objUploader_FileUploadCompleted or stops in objUploader_UploadError.
                objUploader.StartUpload();
            }
            else if (ErrorWindow.Result.Cancel == lcSelResult)
            {
                // Cancel clears the serial range and the grid and reselects the first exchange; in
                // "brDematStock2896" mode _ExchSpanMar is null, so the exchange combo ends up with
                // no items.
                chkSrNo.IsChecked = true;
                txtFromSrno.Text = string.Empty;
                txtToSrno.Text = string.Empty;
                grdChgExeDate.ItemsSource = null;
                cboExchange.ItemsSource = null;
                cboExchange.ItemsSource = _ExchSpanMar;
                cboExchange.DisplayMember = "EXCHCODE";
                cboExchange.ValueMember = "EXCHCODE";
                cboExchange.SelectedIndex = 0;
                navcrud.EnableButton(ButtonType.Save, false);
            }
            return true;
        }
        /// <summary>
        /// The handler detaches itself first, then asks the service to apply the change only when
        /// the upload state reads "Uploaded"; in any other state nothing more happens here.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    int pnReportType = this.cboSelec.Text.Contains("Exchange Repledge") ? 2 : (this.cboSelec.Text.Contains("Normal Pledge") ? 1 : 0);
                    loDaytoDay = ServiceFactory.CreateDayToDayClient();
                    IsLoading = true;
                    loDaytoDay.SaveChangeExecDateCompleted += new EventHandler<FenraTo.DayToDayProxy.SaveChangeExecDateCompletedEventArgs>(loDaytoDay_SaveChangeExecDateCompleted);
                    // The new date, uploaded file name, report type, mode and status text are sent
                    // in every mode, even when the new-date or status field is hidden.
                    loDaytoDay.SaveChangeExecDateAsync(Convert.ToDateTime(dtNewDate.EditValue), e.ItemInfo.Name, pnReportType, lcOptionType, cboStatus.Text);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "WCF"
        /// <summary>
        /// Clears the loading state and shows the uploader's message, so nothing is sent to the
        /// service.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Success needs both no error from DeCompressor.ErrorHandle and a Result of true. The grid
        /// is then cleared and Save disabled, so another save needs a new refresh; on a false
        /// result nothing is shown here.
        /// </summary>
        void loDaytoDay_SaveChangeExecDateCompleted(object sender, FenraTo.DayToDayProxy.SaveChangeExecDateCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                loDaytoDay.SaveChangeExecDateCompleted -= new EventHandler<FenraTo.DayToDayProxy.SaveChangeExecDateCompletedEventArgs>(loDaytoDay_SaveChangeExecDateCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && e.Result.Equals(true))
                {
                    navcrud.EnableButton(ButtonType.Save, false);
                    grdChgExeDate.ItemsSource = null;
                    if (lcOptionType == "brDematStock2896")
                        MessageHelper.Show("Change Pledge Process Status has been Changed Successfully");
                    else
                        MessageHelper.Show("Execution Date has been Changed Successfully");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The grid is cleared before decoding, so rows from an earlier refresh never remain after
        /// a failed load. Save is enabled only when the result decodes into the row list.
        /// </summary>
        void loDaytoDay_GetChangeExecdateDetCompleted(object sender, FenraTo.DayToDayProxy.GetChangeExecdateDetCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                loDaytoDay.GetChangeExecdateDetCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetChangeExecdateDetCompletedEventArgs>(loDaytoDay_GetChangeExecdateDetCompleted);
                grdChgExeDate.ItemsSource = null;
                List<modChgExecDate> list = new List<modChgExecDate>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out list))
                {
                    grdChgExeDate.ItemsSource = list;
                    navcrud.EnableButton(ButtonType.Save, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "Private_Function"
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Fills the shortcut-help grid shown by InfoClick.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "DEMATUPDATE" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        /// <summary>
        /// The exchange list arrives in loutility_FOGetExchListCompleted, which binds it to the
        /// exchange combo.
        /// </summary>
        void FillExchange()
        {
            IsLoading = true;
            loutility = ServiceFactory.CreateUtilityServiceClient();
            loutility.FOGetExchListCompleted += new EventHandler<FenraTo.UtilityServiceProxy.FOGetExchListCompletedEventArgs>(loutility_FOGetExchListCompleted);
            loutility.FOGetExchListAsync(null);
            return;
        }
        /// <summary>
        /// Index 2 preselects "Both"; RefreshClick sends the chosen text uppercased.
        /// </summary>
        public void FillDepository()
        {
            List<string> tlst = new List<string>();
            string[] lstDepository = { "Nsdl", "Cdsl", "Both" };
            tlst.AddRange(lstDepository);
            cboDepository.ItemsSource = tlst;
            cboDepository.SelectedIndex = 2;
        }
        /// <summary>
        /// Each exchange-master row is copied into an ExchSpanMarginSC with its CODE and OPERATION,
        /// and the first exchange is selected. The focus call is queued on the Dispatcher so it
        /// runs after this handler returns.
        /// </summary>
        void loutility_FOGetExchListCompleted(object sender, FenraTo.UtilityServiceProxy.FOGetExchListCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                loutility.FOGetExchListCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.FOGetExchListCompletedEventArgs>(loutility_FOGetExchListCompleted);
                var objEven = new List<getExchangemaster>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out objEven))
                {
                    var results = from r in objEven.AsEnumerable()
                                  select r;
                    _ExchSpanMar = new List<ExchSpanMarginSC>();
                    foreach (var row in results)
                    {
                        _ExchSpanMar.Add(new ExchSpanMarginSC() { EXCHCODE = row.CODE, OPERATION = row.OPERATION });
                    }
                    cboExchange.ItemsSource = _ExchSpanMar;
                    cboExchange.DisplayMember = "EXCHCODE";
                    cboExchange.ValueMember = "EXCHCODE";
                    cboExchange.SelectedIndex = 0;
                    Dispatcher.BeginInvoke(() =>
                    {
                        cboExchange.Focus();
                    });
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Space toggles the focused row between "U" and "A" with the same rule as "Mark All"; when
        /// no data is loaded, the key does nothing.
        /// </summary>
        private void grVwChgExeDate_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (grdChgExeDate.ItemsSource != null)
                {
                    if (e.Key.ToString() == "Space")
                    {
                        modChgExecDate lcModel = new modChgExecDate();
                        lcModel = grVwChgExeDate.FocusedRowData.Row as modChgExecDate;
                        if (lcModel != null)
                        {
                            if (lcModel.cDataSelect == "U")
                            {
                                lcModel.cDataSelect = "A";
                            }
                            else
                            {
                                lcModel.cDataSelect = "U";
                            }
                            lcModel = null;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// When checked, the serial range is cleared and locked, so RefreshClick sends 0 for both
        /// ends together with a flag of 1. Unchecking unlocks both boxes and moves focus to the
        /// From box.
        /// </summary>
        private void chkSrNo_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (chkSrNo.IsChecked == true)
            {
                txtFromSrno.Text = string.Empty;
                txtToSrno.Text = string.Empty;
                txtFromSrno.IsReadOnly = true;
                txtToSrno.IsReadOnly = true;
                txtFromSrno.IsEnabled = false;
                txtToSrno.IsEnabled = false;
            }
            else
            {
                txtFromSrno.IsEnabled = true;
                txtToSrno.IsEnabled = true;
                txtFromSrno.IsReadOnly = false;
                txtToSrno.IsReadOnly = false;
                Dispatcher.BeginInvoke(() =>
                {
                    txtFromSrno.Focus();
                });
            }
        }
        /// <summary>
        /// Wired to txtToSrno.Validate and acts only when validation is triggered by losing focus.
        /// It warns when From is greater than To, for example 50 and 20, and moves focus back to
        /// From, but it does not block the value.
        /// </summary>
        private void txtToSrno_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (!string.IsNullOrEmpty(txtFromSrno.Text) && !string.IsNullOrEmpty(txtToSrno.Text) && Convert.ToInt64(txtFromSrno.Text) > Convert.ToInt64(txtToSrno.Text))
                {
                    MessageHelper.Show("From Serial No. Should be less than To Serial No.");
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtFromSrno.Focus();
                    });
                }
            }
        }
        #endregion

        #region "Property & Dispose"
        /// <summary>
        /// Returns the exchange combo in every mode.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            { return cboExchange; }
        }
        public string GetTitle()
        {
            if (lcOptionType == "brDematStock2896")
                return "Change Pledge Process Status";
            else
                return "Change Execution Date";
        }
        /// <summary>
        /// Detaches the service and control event handlers, aborts any service client, and nulls
        /// the controls and the shortcut list. After this runs, no other method of the control can
        /// be used, because they read these fields.
        /// </summary>
        public void Dispose()
        {
            if (loutility != null)
            {
                loutility.FOGetExchListCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.FOGetExchListCompletedEventArgs>(loutility_FOGetExchListCompleted);
                loutility.Abort();
                loutility = null;
            }
            if (loDaytoDay != null)
            {
                loDaytoDay.GetChangeExecdateDetCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetChangeExecdateDetCompletedEventArgs>(loDaytoDay_GetChangeExecdateDetCompleted);
                loDaytoDay.SaveChangeExecDateCompleted -= new EventHandler<FenraTo.DayToDayProxy.SaveChangeExecDateCompletedEventArgs>(loDaytoDay_SaveChangeExecDateCompleted);
                loDaytoDay.Abort();
                loDaytoDay = null;
            }
            if (objUploader != null)
            {
                objUploader = null;
            }
            grVwChgExeDate.KeyDown -= new KeyEventHandler(grVwChgExeDate_KeyDown);
            chkSrNo.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkSrNo_EditValueChanged);
            txtToSrno.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtToSrno_LostFocus);
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            if (cboExchange != null)
            {
                cboExchange.DataContext = null;
                cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;
                cboExchange = null;
            }
            if (cboDepository != null)
            {
                cboDepository.DataContext = null;
                cboDepository.ItemsSource = null;
                cboDepository.DisplayMember = null;
                cboDepository.ValueMember = null;
                cboDepository = null;
            }
            chkSrNo = null;
            txtFromSrno.Text = null;
            txtFromSrno = null;
            navcrud = null;
            txtToSrno.Text = null;
            txtToSrno = null;
            dtOldDate = null;
            dtNewDate = null;
            if (grdChgExeDate != null)
            {
                grdChgExeDate.DataContext = null;
                grdChgExeDate.TotalSummary.Clear();
                grdChgExeDate.ItemsSource = null;
                grdChgExeDate.Columns.Clear();
                grdChgExeDate = null;
                grVwChgExeDate = null;
            }
            this.Resources["GridRunTimeStatusConverter"] = null;
            this.Resources["greenBackgroundTemplateRow"] = null;
            mainlayout.DataContext = null;
            mainlayout = null;
        }
        #endregion
    }
}
