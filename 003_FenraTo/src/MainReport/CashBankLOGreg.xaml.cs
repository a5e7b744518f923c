/*
 * Drives a screen that lists cash and bank voucher log entries for a chosen financial year. The
 * user can tick rows and send them to an update service, and can also get Excel, printed,
 * previewed and SMS output. On construction it requests master lists (branches, exchanges,
 * products, narrations, zones, regions, series and setup years) from the main reports service, and
 * the completion handler binds them to the filter controls. Refresh validates the filters with
 * ErrorPopupFunction, then asks the service for rows, which are kept in _loCashBankData and bound
 * to the grid. Import, Export and Excel work on that list, so a Refresh has to complete first.
 * Every asynchronous call attaches its completion handler just before the call, and each handler
 * detaches itself when it runs.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows;
using FenraTo.MainReportProxy;
using AppControls;
using Model;
using System.ComponentModel;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Media.Imaging;
using System.Windows.Media;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Editors;
using FenraTo.AddonProxy;
using System.Windows.Input;


namespace FenraTo.MainReport
{
    public partial class CashBankLOGreg : BaseControl, IBaseControl
    {
        #region "Control Decalaration"
        /// <summary>
        /// The 'entire' check boxes are captured by their Loaded handlers, not taken from XAML
        /// names. Each field stays null until its box has loaded, yet Refresh, Excel, Export, the
        /// preview handler and Dispose read these fields directly.
        /// </summary>
        CheckEdit chkentirebranch = null;
        CheckEdit chkentireexchange = null;
        CheckEdit chkentireProduct = null;
        CheckEdit chkentireNarration = null;
        /// <summary>
        /// Bounds of the financial year, parsed from the company's dd/MM/yyyy settings with the
        /// en-GB culture. ErrorPopupFunction rejects a start date before ldStartsysdate and an end
        /// date after ldEndsysdate. cboFinyear_SelectedIndexChanged replaces both bounds when
        /// another year is picked.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        /// <summary>
        /// Replaced by a fresh window on every SMS click, so no recipients carry over from an
        /// earlier send.
        /// </summary>
        LDSendSMS gcSMS = new LDSendSMS();
        /// <summary>
        /// One field serves every main-reports call. Refresh, Export and print each create a new
        /// client and store it here, and each completion handler detaches from whatever client the
        /// field holds when it runs.
        /// </summary>
        FenraTo.MainReportProxy.MainReportsServiceClient mClient = null;
        AppControls.NarrationMaster _NarrationMaster = new AppControls.NarrationMaster();
        CheckEdit chkentirezone = null;
        CheckEdit chkentireRegion = null;
        /// <summary>
        /// Scope flags passed to the service. Each is 1 while the matching 'entire' box is checked
        /// and 0 otherwise, kept in step by the Checked and Unchecked handlers. ErrorPopupFunction
        /// demands a zone, region, branch or exchange selection only when that flag is 0.
        /// nchkEntNarr can also be set to 3 by an import, and it is reset from the narration box
        /// after an update completes.
        /// </summary>
        private int nchkEntBranch = 1,
                    nchkEntExch = 1,
                    nchkEntProd = 0,
                    nchkEntNarr = 0,
                    nchkEntZon = 1,
                    nchkEntRegion = 1;
        /// <summary>
        /// Exchange text chosen in ccboExchange. Validation and the Excel title replace ';' with
        /// ',' in this field itself, and the preview report splits it on ';'.
        /// </summary>
        private string SelExch = string.Empty;
        private List<GetRegionMaster> _Regioncode = null;
        private List<GetZonalMaster> _ZoneMaster = null;
        private List<GetBranchMaster> _Branchcode = null;
        /// <summary>
        /// Rows from the last Refresh. Import ticks rows in this list, Export sends its ticked
        /// rows, and Excel picks the export route by its count.
        /// </summary>
        private List<GetCashBankDetail> _loCashBankData = null;
        private List<getNarrationmaster> _loNarration = null;
        private List<getExchangemaster> _Exchange = null;
        private List<GetProductMaster> _productcode = null;
        private FenraTo.ReportDataProxy.MyServiceClient mWindow = null;
        /// <summary>
        /// Setup rows per financial year, matched on CFaYear to seed the year combo and to change
        /// the date bounds.
        /// </summary>
        private List<GetSetupParameters> listFinyear = null;
        /// <summary>
        /// Narration lines copied from the narration master row the user double-clicked. Export
        /// uses them only while the narration box is checked.
        /// </summary>
        private string lcNarration1 = string.Empty;
        private string lcNarration2 = string.Empty;
        private string lcNarration3 = string.Empty;
        private string lcNarration4 = string.Empty;
        /// <summary>
        /// Year text sent with Refresh, print and voucher-view requests. It is taken from
        /// cboFinyear on Refresh and whenever the year changes.
        /// </summary>
        private string PreFinancialYear = string.Empty;
        BaseDXWindow dxBillPrint = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Narration values actually passed to the update service by Export. They are cleared after
        /// every update completes.
        /// </summary>
        private string loNarration1 = string.Empty;
        private string loNarration2 = string.Empty;
        private string loNarration3 = string.Empty;
        private string loNarration4 = string.Empty;
        /// <summary>
        /// System date sent by the server in the initial load, in ddMMMyyyy form. Only
        /// nspnTillDt_LostFocus reads it.
        /// </summary>
        string lcSysDate = string.Empty;
        #endregion

        #region "Constructor"
        /// <summary>
        /// Order matters here. The toolbar callbacks and the shortcut list are wired before
        /// FillViewData starts the master load. The zone SelectedIndexChanged handler is removed so
        /// that binding and select-all on the zone combo during that load do not cascade into
        /// region and branch; the load completion attaches it again as its last step. Save,
        /// Reverse, SMS and Info stay disabled until a Refresh returns rows.
        /// </summary>
        public CashBankLOGreg()
        {
            InitializeComponent();
            _CurrActionControl = BtnBasic;
            dtxtStartdate.EditValue = ldStartsysdate;
            dtxtEnddate.EditValue = ldEndsysdate;
            CrudNavigation();
            ShortCutBind();
            FillViewData();
            ccboZone.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(ccboZone_SelectedIndexChanged);
            _NarrationMaster.GridDoubleClickHandler += new AppControls.NarrationMaster.GridRowSelected(_NarrationMaster_GridDoubleClickHandler);
            cboSlctOtput.SelectedIndexChangedHandler += new ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);
            tableView1.getDefaultStream();
            tableView1.ShowingEditor += new ShowingEditorEventHandler(tableView1_ShowingEditor);
            VisibalBtn(false);
        }
        /// <summary>
        /// Switches the four buttons that need loaded rows. Refresh passes false before it sends
        /// its request, and the refresh completion passes true when at least one row arrives.
        /// </summary>
        private void VisibalBtn(bool tf)
        {
            BtnBasic.EnableButton(ButtonType.Save, tf);
            BtnBasic.EnableButton(ButtonType.Reverse, tf);
            BtnBasic.EnableButton(ButtonType.SMS, tf);
            BtnBasic.EnableButton(ButtonType.Info, tf);
        }
        /// <summary>
        /// Hooks the till-days spinner and starts the one request for all master data. IsLoading
        /// stays true until mClient_getCashBankLOGRegiDeatilsCompleted clears it.
        /// </summary>
        private void FillViewData()
        {
            nspnTillDt.LostFocus += new RoutedEventHandler(nspnTillDt_LostFocus);
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getCashBankLOGRegiDeatilsCompleted += new EventHandler<getCashBankLOGRegiDeatilsCompletedEventArgs>(mClient_getCashBankLOGRegiDeatilsCompleted);
            mClient.getCashBankLOGRegiDeatilsAsync();
            IsLoading = true;
        }     
        #endregion
        /// <summary>
        /// A positive till-days count replaces the date range. Start becomes the company's global
        /// start date, and end becomes the server system date minus that many days, so a value of 5
        /// gives an end date five days before the system date. Zero leaves both dates alone, and
        /// ErrorPopupFunction then checks them against the year bounds.
        /// </summary>
        private void nspnTillDt_LostFocus(object sender, RoutedEventArgs e)
        {
            if (nspnTillDt.Value > 0)
            {
                dtxtStartdate.EditValue = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // The spinner value is negated before AddDays, so the count always moves the end
                // date backwards from lcSysDate.
                dtxtEnddate.EditValue = DateTime.ParseExact(lcSysDate, "ddMMMyyyy", new System.Globalization.CultureInfo("en-GB")).AddDays(-Convert.ToDouble(nspnTillDt.Value));

            }
        }

        #region "Crud Operation"
        /// <summary>
        /// Binds the toolbar callbacks. Each lambda returns true after its handler runs, whatever
        /// the handler did. The Ok button of the print window is bound here too, to
        /// BasicButtons_OkClick.
        /// </summary>
        private void CrudNavigation()
        {
            BtnBasic.RefreshFunc = () => { BtnBasic_RefreshClick(); return true; };
            BtnBasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            BtnBasic.ExportFunc = () => { BtnBasic_ExportClick(); return true; };
            BtnBasic.PrintFunc = () => { BtnBasic_PrintClick(); return true; };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
            BtnBasicPrint.OkFunc = () => { BasicButtons_OkClick(); return true; };
            BtnBasic.SMSFunc = () => { Btn_SMSClick(); return true; };
            BtnBasic.ImportFunc = () => { ImortClick(); return true; };
            
        }
        /// <summary>
        /// Reads a pipe-separated text file chosen by the user and ticks matching rows. For each
        /// line, field 0 is trimmed and compared with the trimmed CBNUMBER, and only rows with
        /// BANKRECO equal to 0 are touched, which are the same rows tableView1_ShowingEditor lets
        /// the user edit. When the narration box is unchecked and field 1 is not blank, fields 1 to
        /// 4 replace the row's four narration lines. For example, the line 'PY123|a|b|c|d' ticks
        /// row PY123 and sets its narrations to a, b, c and d.
        /// </summary>
        private void ImortClick()
        {
                
            if (MessageHelper.Show("Do you want to Import record ?", "Import Record ", MsgBoxBtnType.YesNo) == ErrorWindow.Result.Yes)
            {
                Microsoft.Win32.OpenFileDialog lofiledlg = new Microsoft.Win32.OpenFileDialog
                {
                    Filter = "All files (*.*)|*.*",
                    Multiselect = false
                };
                if (lofiledlg.ShowDialog() == true)
                {
                    IsLoading = true;
                    StreamReader loStrmData = new StreamReader(lofiledlg.OpenFile());
                    // Counts passes of the read loop. The counter is included in the error message
                    // when a line fails.
                    int lnLineNumber = 0;
                    string lcseperator = string.Empty;
                    try
                    {
                        while (!loStrmData.EndOfStream)
                        {
                            if (lnLineNumber > 0)
                            {
                                var result = loStrmData.ReadLine(); string errormessage=string.Empty;
                                if (result == null) errormessage += "This is not a valid file";
                                if (result.IndexOf("|") < 0) errormessage += "File Format incorrect";
                                // A line without a '|' aborts the whole import. Rows already
                                // ticked by earlier lines stay ticked, but the grid is not
                                // rebound.
                                if (!string.IsNullOrWhiteSpace(errormessage))
                                {
                                    MessageHelper.Show(errormessage, "File Error", dtxtStartdate);
                                    IsLoading = false;
                                    return;
                                }
                                var values = result.Split('|');
                                // A voucher number that appears in several rows ticks every
                                // unreconciled match. A number with no match leaves the list
                                // unchanged.
                                foreach (var loEach in _loCashBankData.Where(row => row.CBNUMBER.Trim() == values[0].Trim() && row.BANKRECO == 0))
                                {
                                    loEach.ChkGrdSelect = true;
                                    // The import supplies narrations per row only while the
                                    // master-narration box is off. Setting nchkEntNarr to 3 tells
                                    // the update service that row narrations are present, and that
                                    // lasts until the next update completes.
                                    if (chkentireNarration.IsChecked == false)
                                    {
                                        if (!string.IsNullOrWhiteSpace(values[1]))
                                        {
                                            nchkEntNarr = 3;
                                            loEach.cNarration1 = Convert.ToString(values[1]);
                                            loEach.cNarration2 = Convert.ToString(values[2]);
                                            loEach.cNarration3 = Convert.ToString(values[3]);
                                            loEach.cNarration4 = Convert.ToString(values[4]);
                                        }
                                    }
                                }
                            } lnLineNumber++;
                        }
                        // Setting ItemsSource to null before rebinding forces the grid to redraw
                        // rows whose flags were changed in place.
                        grdCashBank.ItemsSource = null; grdCashBank.ItemsSource = _loCashBankData; IsLoading = false;
                    }
                    catch (Exception ex)
                    {
                        IsLoading = false;
                        MessageHelper.Show(ex.Message + "\nFile not in proper format.\nError on line number:" + lnLineNumber, "Error in File", dtxtStartdate);
                        return;
                    }
                }
            }
            
        }
        /// <summary>
        /// Records the click with the add-on service, then fills a new SMS window. Only rows with a
        /// mobile number, CSENDSMS equal to 'Y' and a non-empty message are included, sorted by
        /// client name and all preselected. With nothing bound to the grid, it only tells the user
        /// to Refresh.
        /// </summary>
        void Btn_SMSClick()
        {
            if (grdCashBank.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("MainReport", "Main Report - Cash : Bank Reg. - Log Regi. - SMS Click, Start Date : " + dtxtStartdate.DateTime.ToString("dd/MM/yyyy") + " End Date : " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy"), 1162, null);
                gcSMS = new LDSendSMS();
                gcSMS.grdSMSDetails.Width = 1060;
                gcSMS.grdSMSDetails.Height = 450;
                gcSMS.nReportCode = 1; gcSMS.IsSizable = true;
                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true; gcSMS.btnSrchCnfm.IsChecked = false;
                gcSMS.GridControl.ShowLoadingPanel = true;
                // Each row is copied into a new SMSSEND object, so edits made in the SMS window do
                // not reach the grid rows.
                var lo = (grdCashBank.ItemsSource as List<GetCashBankDetail>).Where(a => a.CMOBILE != "" && a.CSENDSMS == "Y" && a.CSMSMESSAGE != "").Select(a => new SMSSEND() { CCLIENTCODE = a.CBOOWNCODE, CCLIENTNAME = a.CBNAME, CMOBILE = a.CMOBILE, CMESSAGE = a.CSMSMESSAGE, CSTATUS = "", NSelect = true }).OrderBy(a=>a.CCLIENTNAME).ToList();
                gcSMS.GridControl.ItemsSource = lo;
                gcSMS.GridControl.ShowLoadingPanel = false;
                gcSMS.ShowDialog();
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
            }
        }
        /// <summary>
        /// Raises the base control's flag that shows the shortcut grid filled by ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the shortcut help rows shown by InfoClick: name, key and description, plus an
        /// extra tag on the SMS entry.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lotbllds = new List<tbllds>();
            lotbllds.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lotbllds.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            lotbllds.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            lotbllds.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lotbllds.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
            lotbllds.Add(new tbllds() { STr1 = "SMS", STr2 = "Alt + S", STr3 = "Send SMS",STr4="SENDSMS" });
            ShortcutKeyInfo.FillGrid(lotbllds, true);
        }
        #endregion

        #region Button Click Events
        /// <summary>
        /// Checks the filters in a fixed order and stops at the first failure, showing a message
        /// and focusing the offending control. Refresh and the print Ok button go ahead only when
        /// it returns true. The three date checks apply only when the till-days spinner is 0,
        /// because a positive value sets the dates itself. A zone, region, branch or exchange is
        /// required only when its 'entire' flag is 0. As a side effect, SelExch 'A;B' becomes
        /// 'A,B'.
        /// </summary>
        private bool ErrorPopupFunction()
        {
            if (SelExch != null)
            {
                if (SelExch.Contains(";"))
                {
                    SelExch = SelExch.Replace(";", ",");
                }
            }
            if (nspnTillDt.Value == 0 && dtxtEnddate.DateTime < dtxtStartdate.DateTime)
            {
                MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtxtEnddate);
                return false;
            }
            else if (nspnTillDt.Value == 0 && (dtxtStartdate.DateTime > dtxtEnddate.DateTime || dtxtStartdate.DateTime < ldStartsysdate))
            {
                MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtStartdate);
                return false;
            }
            else if (nspnTillDt.Value == 0 && dtxtEnddate.DateTime > ldEndsysdate)
            {
                MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtEnddate);
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ccboZone.Text) && nchkEntZon == 0)
            {
                MessageHelper.Show("Please Select Zone", "Zone Selection", ccboZone);
                return false;
            }
            else if (string.IsNullOrWhiteSpace(lcRegion.Text) && nchkEntRegion == 0)
            {
                MessageHelper.Show("Please Select Region", "Region Selection", lcRegion);
                return false;
            }
            else if (string.IsNullOrWhiteSpace(leBranch.Text) && nchkEntBranch == 0)
            {
                MessageHelper.Show("Please Select Branch", "Branch Selection", leBranch);
                return false;
            }
            else if (string.IsNullOrEmpty(SelExch) && nchkEntExch == 0)
            {
                MessageHelper.Show("Please Select Exchange", "Exchange Selection", ccboExchange);
                return false;
            }
            else
            {
                return true;
            }
        }
        /// <summary>
        /// Detaches itself so that repeated clicks do not stack handlers. The logging result is not
        /// inspected.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        /// <summary>
        /// Exports the loaded rows. Below 50000 rows the grid itself is written through
        /// ExportDataGrid with a title naming each filter. At 50000 rows or more, a CSV file is
        /// downloaded through DownloadEngine into a location chosen in a save dialog. The type test
        /// on ItemsSource shows the 'no records' message both before any Refresh and after an empty
        /// one, since an empty result binds a string.
        /// </summary>
        private void BtnBasic_ExcelClick()
        {
            if (grdCashBank.ItemsSource is List<GetCashBankDetail>)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // Records the action and date range with the add-on service before the export
                // starts. The call is not awaited, so a logging failure does not block the export.
                mOptionHistory.OptionHistoryAsync("MainReport", "Main Report - Cash : Bank Reg. - Log Regi. - Excel Click, Start Date : " + dtxtStartdate.DateTime.ToString("dd/MM/yyyy") + " End Date : " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy"), 1162, null);
                if (_loCashBankData.Count < 50000)
                {
                    this.Cursor = Cursors.Wait;
                    GridControl loExcel = grdCashBank;
                    if (SelExch != null)
                    {
                        if (SelExch.Contains(";"))
                        {
                            SelExch = SelExch.Replace(";", ",");
                        }
                    }
                    // Title parts are separated by '|'. Each filter reads 'All …' when its entire
                    // box is checked and the chosen item otherwise. The product box works the
                    // other way: 'All Product' appears when it is unchecked, just as Refresh sends
                    // -1 in that case.
                    string lcExpTitle = "Cash Bank Log Register for the Financial Year : "
                                        + PreFinancialYear + "|" +
                                        "ZONE: " + (chkentirezone.IsChecked == true
                                                ? "All Zone" : (ccboZone.SelectedItem as GetZonalMaster).CZONAME) + ",  " +
                                        "REGION: " + (chkentireRegion.IsChecked == true
                                                ? "All Region" : (lcRegion.SelectedItem as GetRegionMaster).CRONAME) + ",  " +
                                        "BRANCH: " + (chkentirebranch.IsChecked == true
                                                ? "All Branch" : leBranch.Text) + ", " +
                                        "EXCHANGE: " + (chkentireexchange.IsChecked == true
                                                ? "All Exchange" : SelExch) + ", " +
                                        "PRODUCT: " + (chkentireProduct.IsChecked == false
                                                ? "All Product" : (ccboProductcategory.SelectedItem as GetProductMaster).CPRODUCTDESCRIPTION) +
                                        "|Start Date : " + dtxtStartdate.DateTime.ToString("dd/MM/yyyy") + "   End Date : " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy") + "|";
                    // Six column field names and six colours, listed in the same order and each
                    // list ending with '|'.
                    string lcFieldName = @"CBNUMBER|BANKNAME|CHEQUE|CBNAME|CREDIT|VDEBIT|";
                    string lcBackColor = "Pink|Yellow|Peach|Cyan|Pink|Peach|";
                    string lcExportError = TalteTra.ExportToExcel.ExportDataGrid(loExcel, "CashBankLog.xml", "Cash Bank", lcExpTitle, CurrentCompany.Telnofen, lcFieldName, lcBackColor, AppResources.XLVersion, 0, grdCashBank);
                    if (!string.IsNullOrWhiteSpace(lcExportError))
                    {
                        MessageHelper.Show(lcExportError, "Excel");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    // Large sets go through DownloadEngine, which writes into the stream opened
                    // from the save dialog. DownloadEngine_DownloadFileCompleted clears IsLoading
                    // and reports success. If the dialog is cancelled, nothing further happens.
                    var downloadEngine = new DownloadEngine();
                    downloadEngine.DownloadFileCompleted += DownloadEngine_DownloadFileCompleted;
                    string fileName = "CashBankLog.csv";
                    var saveFileDialog = new SaveFileDialog();
                    saveFileDialog.DefaultFileName = fileName;
                    var result = saveFileDialog.ShowDialog();
                    if (result == true)
                    {
                        downloadEngine.fileStream = saveFileDialog.OpenFile();
                        downloadEngine.fileDialog = saveFileDialog;
                        downloadEngine.DownloadFile(fileName, saveFileDialog.FileName);
                        StartLoadingPanel("Downloading Files..");
                    }
                }
            }
            else
            {
                IsLoading = false;
                MessageHelper.Show("No records found for Export to Excel", "Export to Excel", dtxtStartdate);
            }
        }
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            MessageHelper.Show("File Downloaded Successfully", "File", grdCashBank);
        }
        /// <summary>
        /// Requests the signature image of the current row's voucher, but only when the row is
        /// flagged IsImage and has a voucher number. The handler is attached on each click and
        /// removed again in the completion.
        /// </summary>
        private void Image_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            GetCashBankDetail lo = grdCashBank.CurrentItem as GetCashBankDetail;
            if (lo != null && lo.IsImage && !string.IsNullOrWhiteSpace(lo.CBNUMBER))
            {
                IsLoading = true;
                mClient.GetVoucherSignatureCompleted += new EventHandler<GetVoucherSignatureCompletedEventArgs>(mClient_GetVoucherSignatureCompleted);
                mClient.GetVoucherSignatureAsync(lo.CBNUMBER);
            }
        }
        /// <summary>
        /// Detaches before showing anything, so the next click attaches exactly one handler again.
        /// Errors go to the shared error dialog.
        /// </summary>
        private void mClient_GetVoucherSignatureCompleted(object sender, GetVoucherSignatureCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetVoucherSignatureCompleted -= new EventHandler<GetVoucherSignatureCompletedEventArgs>(mClient_GetVoucherSignatureCompleted);
            if (e.Error == null)
                ShowSignature(e.Result);
            else
                MyMessageHelper.ShowError(e.Error);
        }
        /// <summary>
        /// Decodes the returned bytes into a BitmapImage and shows it in a modal 300 by 300 window.
        /// Null or empty data shows nothing.
        /// </summary>
        private void ShowSignature(byte[] vImageSource)
        {
            if (vImageSource != null && vImageSource.Length > 0)
            {
                MyExtendedImage lo = new MyExtendedImage();
                DXWindow lo1 = new DXWindow();
                lo.VerticalAlignment = VerticalAlignment.Stretch;
                lo.HorizontalAlignment = HorizontalAlignment.Stretch;
                lo1.Width = 300;
                lo1.Height = 300;
                lo1.HorizontalAlignment = HorizontalAlignment.Center;
                lo1.VerticalContentAlignment = VerticalAlignment.Top;
                BitmapImage bi = new BitmapImage();
                MemoryStream lofs = new MemoryStream(vImageSource);
                bi.BeginInit();
                bi.StreamSource = lofs;
                bi.EndInit();
                lo.ImageSource = bi;
                lo1.Content = lo;
                lo1.ShowDialog();
            }
        }
        /// <summary>
        /// Sends the filters to the refresh service once validation passes. An 'entire' choice
        /// becomes an empty string for exchange and branch, and the product code is -1 while the
        /// product box is unchecked. With no till-days value lnbyte is 7. With a positive value it
        /// is 9 when the type combo text contains 'Payment', 10 when it contains 'Receipts', and
        /// stays 0 otherwise. The grid is cleared and the data buttons are disabled until the
        /// completion arrives.
        /// </summary>
        private void BtnBasic_RefreshClick()
        {
            if (ErrorPopupFunction() == true)
            {
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.getCashCankLOGregRefreshCompleted += new EventHandler<getCashCankLOGregRefreshCompletedEventArgs>(mClient_getCashCankLOGregRefreshCompleted);
                int lbchkEntExch = nchkEntExch;
                // Exchange and branch use the controls' current text, not SelExch, so the service
                // gets what the combo and lookup show.
                string SelExchParam = (chkentireexchange.IsChecked == true ? string.Empty : ccboExchange.Text);
                string brcode = (chkentirebranch.IsChecked == true ? string.Empty : leBranch.Text);
                // With the product box checked, a category must be selected, because its
                // NPRODUCTCODE is read directly.
                int productcode = Convert.ToInt32(chkentireProduct.IsChecked == false ? -1
                               : (ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE);
                string lcNarrationCode = string.Empty;
                // Convert.ToDateTime parses the display text with the current culture, so the
                // editors' display format must be one that culture can read.
                DateTime tdStartdate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                DateTime tdEnddate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                int nchkBranch = nchkEntBranch;
                int nchlZon = nchkEntZon;
                string lcZon = ccboZone.Text;
                int nchkRegio = nchkEntRegion;
                string lcRegio = lcRegion.Text;
                string lcNarCode = string.Empty;
                int lnbyte = 0;
                if (nspnTillDt.Value > 0)
                {
                    if (cboclienttype.Text.Contains("Payment") && nspnTillDt.Value > 0)
                    { lnbyte = 9; }
                    else if (cboclienttype.Text.Contains("Receipts") && nspnTillDt.Value > 0)
                    { lnbyte = 10; }
                }
                else
                {
                    lnbyte = 7;
                }
                // The year combo text is captured here and reused later by print and by voucher
                // views opened from the grid.
                PreFinancialYear = cboFinyear.Text;
                mClient.getCashCankLOGregRefreshAsync(lcNarrationCode, tdStartdate, tdEnddate, lbchkEntExch, SelExchParam, nchkBranch, brcode, productcode, nchlZon, lcZon, nchkRegio, lcRegio, lnbyte, PreFinancialYear);
                grdCashBank.ItemsSource = null;
                VisibalBtn(false);
                IsLoading = true;
                this.Cursor = Cursors.Wait;
            }
        }
        /// <summary>
        /// Sends the ticked rows to the update service, together with the selected product code and
        /// an optional series. Export is refused unless the year combo shows the company's current
        /// financial year. The Yes or No answer sets the mode argument, 0 for Yes and 1 for No; any
        /// other way of closing the dialog does nothing. With the narration box checked, the master
        /// narrations chosen by double-click are sent, and nchkEntNarr tells the service which
        /// narration source applies.
        /// </summary>
        private void BtnBasic_ExportClick()
        {
            if (grdCashBank.ItemsSource is List<GetCashBankDetail>)
            {
                if (cboFinyear.Text != CurrentCompany.FinancialYear)
                {
                    MessageHelper.Show("You cannot change Previous year entries", "Validation");
                    return;
                }

                List<getSeriesmaster> loSeries = null;
                // A series is passed only when one is picked; otherwise the service receives null.
                if (leSeries.SelectedIndex >= 0)
                {
                    loSeries = new List<getSeriesmaster>();
                    loSeries.Add(leSeries.SelectedItem as getSeriesmaster);
                }
                (tableView1.DataControl as GridControl).SelectedItem = -1;
                List<GetCashBankDetail> lo_Data = _loCashBankData.Where(row => row.ChkGrdSelect).ToList();
                var lnShowMessage = MessageHelper.Show("Shall I Auto-Mark Bank Reconciliation for Entries Reversed ?", "Bank Reconciliation", MsgBoxBtnType.YesNo);
                if (lnShowMessage == ErrorWindow.Result.Yes || lnShowMessage == ErrorWindow.Result.No)
                {
                    // With the narration box off, the loNarration fields keep their current
                    // values, which are empty after any completed update.
                    loNarration1 = chkentireNarration.IsChecked == true ? lcNarration1 : loNarration1;
                    loNarration2 = chkentireNarration.IsChecked == true ? lcNarration2 : loNarration2;
                    loNarration3 = chkentireNarration.IsChecked == true ? lcNarration3 : loNarration3;
                    loNarration4 = chkentireNarration.IsChecked == true ? lcNarration4 : loNarration4;
                    if (lnShowMessage == ErrorWindow.Result.Yes)
                    {
                        if (lo_Data.Count != 0)
                        {
                            mClient = ServiceFactory.CreateMainReportsClient();
                            mClient.UpdateProcessCashbankLogCompleted += new EventHandler<UpdateProcessCashbankLogCompletedEventArgs>(mClient_UpdateProcessCashbankLogCompleted);
                            // Yes sends mode 0, and the completion reports the result. No rows
                            // ticked shows a message and sends nothing.
                            mClient.UpdateProcessCashbankLogAsync(lo_Data, 0, nchkEntNarr,
                            loNarration1, loNarration2, loNarration3, loNarration4, (ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE.ToString(), loSeries);
                            IsLoading = true;
                            this.Cursor = Cursors.Wait;
                        }
                        else
                        {
                            MessageHelper.Show("No Data Exist", "No Data", dtxtStartdate);
                            return;
                        }
                    }
                    if (lnShowMessage == ErrorWindow.Result.No)
                    {
                        if (lo_Data.Count != 0)
                        {
                            mClient = ServiceFactory.CreateMainReportsClient();
                            mClient.UpdateProcessCashbankLogCompleted += new EventHandler<UpdateProcessCashbankLogCompletedEventArgs>(mClient_UpdateProcessCashbankLogCompleted);
                            // The same call, made with mode 1 when the user answers No.
                            mClient.UpdateProcessCashbankLogAsync(lo_Data, 1, nchkEntNarr,
                            loNarration1, loNarration2, loNarration3, loNarration4, (ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE.ToString(), loSeries);
                            IsLoading = true;
                            this.Cursor = Cursors.Wait;
                        }
                        else
                        {
                            MessageHelper.Show("No Data", "No Data", dtxtStartdate);
                        }
                    }
                }
            }
            else
            {
                MessageHelper.Show("No Data Exist", "No Data", dtxtStartdate);
            }
        }
        #endregion
        #region "EventValidation"

        /// <summary>
        /// Blocks cell editing on rows already reconciled, where BANKRECO is not 0, using the
        /// grid's selected item. Negative row handles are skipped before any row is looked at.
        /// </summary>
        private void tableView1_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (_loCashBankData != null && _loCashBankData.Count != 0)
            {
                GetCashBankDetail lo_SelectedCharge = tableView1.DataControl.SelectedItem as GetCashBankDetail;
                if (lo_SelectedCharge != null)
                {
                    if (lo_SelectedCharge.BANKRECO != 0)
                    {
                        e.Cancel = true;
                    }
                }
            }
        }

        #endregion

        #region ComboBox Events
        /// <summary>
        /// Runs when a row in the narration master is double-clicked. It copies that row's CODE and
        /// four narration cells into lcNarration1 to lcNarration4 and shows the code in the
        /// narration combo. Export sends these lines only while the narration box is checked.
        /// </summary>
        private void _NarrationMaster_GridDoubleClickHandler(int SelectedRecordNo)
        {
            var lcCode = ((_NarrationMaster.GridControl as DevExpress.Xpf.Grid.GridControl).GetCellValue(SelectedRecordNo, "CODE")).ToString();
            lcNarration1 = ((_NarrationMaster.GridControl as DevExpress.Xpf.Grid.GridControl).GetCellValue(SelectedRecordNo, "NARRATION1")).ToString();
            lcNarration2 = ((_NarrationMaster.GridControl as DevExpress.Xpf.Grid.GridControl).GetCellValue(SelectedRecordNo, "NARRATION2")).ToString();
            lcNarration3 = ((_NarrationMaster.GridControl as DevExpress.Xpf.Grid.GridControl).GetCellValue(SelectedRecordNo, "NARRATION3")).ToString();
            lcNarration4 = ((_NarrationMaster.GridControl as DevExpress.Xpf.Grid.GridControl).GetCellValue(SelectedRecordNo, "NARRATION4")).ToString();

            if (SelectedRecordNo > -1)
            {
                int count = Convert.ToInt32(_NarrationMaster.GridControl.GetListIndexByRowHandle(_NarrationMaster.GridView.FocusedRowHandle));
                ccboNarrationcode.Text = lcCode;
                ccboNarrationcode.Focus();
            }
        }

        /// <summary>
        /// Keeps the chosen exchange text for validation, the Excel title and the preview report
        /// caption.
        /// </summary>
        private void ccboExchange_SelectedIndexChangedHandler(object SelectedRecordNo)
        {
            SelExch = SelectedRecordNo.ToString();
            int lnindexNumber = ccboExchange.SelectedIndex;
        }

        /// <summary>
        /// Copies a region's NSelect onto the item with the same CROCODE in _Regioncode. CROCODE
        /// must be unique in that list, because SingleOrDefault throws on more than one match.
        /// </summary>
        private void _Regioncode_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            _Regioncode.SingleOrDefault(item => item.CROCODE == ((GetRegionMaster)sender).CROCODE).
                NSelect = ((GetRegionMaster)sender).NSelect;
        }
        /// <summary>
        /// Sets the branch scope flag passed to Refresh and print. 1 means all branches, so
        /// validation does not demand a branch selection.
        /// </summary>
        private void chkentireBranch_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntBranch = 1;
        }
        private void chkentireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntBranch = 0;
        }

        /// <summary>
        /// Captures the check box into chkentirebranch, hooks its value change and then unhooks
        /// itself, so a later Loaded event does not hook the handler twice. Every 'entire' box
        /// below follows the same pattern.
        /// </summary>
        private void chkentireBranch_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirebranch = sender as CheckEdit;
            chkentirebranch.EditValueChanged += new EditValueChangedEventHandler(chkentirebranch_EditValueChanged);
            chkentirebranch.Loaded -= new RoutedEventHandler(chkentireBranch_Loaded);
        }

        /// <summary>
        /// The branch lookup can be used only while 'entire branch' is off.
        /// </summary>
        private void chkentirebranch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                leBranch.IsEnabled = true;
            }
            else
            {
                leBranch.IsEnabled = false;
            }
        }

        /// <summary>
        /// Choosing all exchanges resets the combo to its first item. Clearing the box stores the
        /// current item's CODE in SelExch, so an item has to be selected at that moment.
        /// </summary>
        private void chkentireExchange_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntExch = 1; ccboExchange.SelectedIndex = 0;
        }
        private void chkentireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntExch = 0;
            SelExch = (ccboExchange.SelectedItem as getExchangemaster).CODE.ToString();
        }

        private void chkentireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireexchange = sender as CheckEdit;
            chkentireexchange.EditValueChanged += new EditValueChangedEventHandler(chkentireexchange_EditValueChanged);
            chkentireexchange.Loaded -= new RoutedEventHandler(chkentireExchange_Loaded);
        }

        /// <summary>
        /// The exchange combo can be used only while 'entire exchange' is off.
        /// </summary>
        private void chkentireexchange_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                ccboExchange.IsEnabled = true;
            }
            else
            {
                ccboExchange.IsEnabled = false;
            }
        }

        /// <summary>
        /// Captures the product check box for Refresh, Excel, Export and the preview report, which
        /// read it directly.
        /// </summary>
        private void chkentireProd_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireProduct = sender as CheckEdit;
            chkentireProduct.EditValueChanged += new EditValueChangedEventHandler(chkentireProduct_EditValueChanged);
        
            chkentireProduct.Loaded -= new RoutedEventHandler(chkentireProd_Loaded);

        }

        /// <summary>
        /// Unlike the other boxes, checked enables the category combo and means one product, while
        /// unchecked means all products.
        /// </summary>
        private void chkentireProduct_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                ccboProductcategory.IsEnabled = true;
            }
            else
            {
                ccboProductcategory.IsEnabled = false;

            }
        }

        private void chkentireProd_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntProd = 1;
        }
        private void chkentireProd_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntProd = 0;
        }


        /// <summary>
        /// The zone combo can be used only while 'entire zone' is off.
        /// </summary>
        private void chkentirezone_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                ccboZone.IsEnabled = true;
            }
            else
            {
                ccboZone.IsEnabled = false;

            }
        }

        /// <summary>
        /// Selecting all zones also ticks every item in the zone combo, so the zone text sent to
        /// the service lists all of them.
        /// </summary>
        private void chkentireZone_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 1;
            ccboZone.SelectAllItems();

        }
        private void chkentireZone_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 0;
        }


        private void chkentireZone_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirezone = sender as CheckEdit;
            chkentirezone.EditValueChanged += new EditValueChangedEventHandler(chkentirezone_EditValueChanged);

            chkentirezone.Loaded -= new RoutedEventHandler(chkentireZone_Loaded);
        }

        /// <summary>
        /// On 'entire region', every listed region is unticked and the branch lookup is rebuilt
        /// from the branches of all regions. The lookup's source and text are reassigned on each
        /// pass, so after the loop the text is the first branch of the combined list, or the first
        /// region code when no branch matched. Failures are written to the error log rather than
        /// shown.
        /// </summary>
        private void chkentireRegion_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                nchkEntRegion = 1;

                var ls = lcRegion.ItemsSource;
                if (!string.IsNullOrWhiteSpace(ls.ToString()))
                {
                    List<GetBranchMaster> lotempObj = new List<GetBranchMaster>();
                    foreach (GetRegionMaster obj in ls as IEnumerable<GetRegionMaster>)
                    {
                        obj.NSelect = false;
                        lotempObj.AddRange
                        (
                              _Branchcode.
                              Where(obj1 => obj1.CROCODE == obj.CROCODE).
                              ToList<GetBranchMaster>()
                        );
                        leBranch.ItemsSource = lotempObj;
                        leBranch.Text = lotempObj.Count > 0 ? lotempObj.First().BRANCHCODE : _Regioncode.FirstOrDefault().CROCODE;
                    }
                }
            }
            catch (Exception lofg)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lofg.Message, lofg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void chkentireRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntRegion = 0;
        }

        private void chkentireRegion_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireRegion = sender as CheckEdit;
            chkentireRegion.EditValueChanged += new EditValueChangedEventHandler(chkentireRegion_EditValueChanged);
            chkentireRegion.Loaded -= new RoutedEventHandler(chkentireRegion_Loaded);
        }

        /// <summary>
        /// The region lookup can be used only while 'entire region' is off.
        /// </summary>
        private void chkentireRegion_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                lcRegion.IsEnabled = true;
            }
            else
            {
                lcRegion.IsEnabled = false;
            }
        }
        /// <summary>
        /// Captures the narration check box that Import, Export and the update completion read.
        /// </summary>
        private void nchkSelectNarration_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireNarration = sender as CheckEdit;
            chkentireNarration.EditValueChanged += new EditValueChangedEventHandler(chkentireNarration_EditValueChanged);
            chkentireNarration.Loaded -= new RoutedEventHandler(nchkSelectNarration_Loaded);
        }
        /// <summary>
        /// The narration combo never accepts typed text; when enabled, its code comes only from the
        /// narration master picker.
        /// </summary>
        private void chkentireNarration_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                ccboNarrationcode.IsEnabled = true;
                ccboNarrationcode.IsTextEditable = false;
            }
            else
            {
                ccboNarrationcode.IsEnabled = false;
                ccboNarrationcode.IsTextEditable = false;
            }
        }
        /// <summary>
        /// Sets the narration flag to 1 so Export sends the master narrations. Unchecking sets it
        /// back to 0.
        /// </summary>
        private void nchkSelectNarration_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntNarr = 1; ccboNarrationcode.IsTextEditable = false;
        }
        private void nchkSelectNarration_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntNarr = 0; ccboNarrationcode.IsTextEditable = false;
        }

        private void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit lokp = new ComboBoxEdit();
                if (lokp.IsPopupOpen == true) { lokp.ClosePopup(); }
                else { lokp.ShowPopup(); }
            }
        }
        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit lokp = new DevExpress.Xpf.Grid.LookUp.LookUpEdit();
                if (lokp.IsPopupOpen == true) { lokp.ClosePopup(); }
                else { lokp.ShowPopup(); }
                MyLookUp lokp1 = new MyLookUp();
                if (lokp1.IsPopupOpen == true) { lokp1.ClosePopup(); }
                else { lokp1.ShowPopup(); }
            }
        }
        /// <summary>
        /// Space toggles the zone combo's popup.
        /// </summary>
        private void ccboZone_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboZone.IsPopupOpen == true) { ccboZone.ClosePopup(); }
                else { ccboZone.ShowPopup(); }
            }
        }
        /// <summary>
        /// Closing the region popup hands the branch and region lookups, with the full branch and
        /// region lists, to DataSelection.
        /// </summary>
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leRegionPopupClosed(leBranch, lcRegion, _Branchcode, _Regioncode);
        }
        /// <summary>
        /// Passes the zone, region and branch controls and all three master lists to DataSelection.
        /// This handler is attached only after the master data has loaded.
        /// </summary>
        private void ccboZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DataSelection.cbcZoneSelectedValue(ccboZone, lcRegion, _Regioncode, _Branchcode, leBranch, _ZoneMaster);
        }
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leBranchPopupClosed(leBranch, lcRegion, _Branchcode);
        }
        /// <summary>
        /// An empty zone text also clears the branch text and puts focus back on the zone combo.
        /// Otherwise DataSelection handles the closed popup.
        /// </summary>
        private void ccboZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (ccboZone.Text == string.Empty)
            {
                ccboZone.Text = "";
                leBranch.Text = "";
                ccboZone.Focus();
            }
            else
            {
                DataSelection.cbcZone_PopupClosed(sender, e, lcRegion, leBranch, ccboZone);
            }
        }
        /// <summary>
        /// Opens the narration master over the list fetched at load. The user's choice comes back
        /// through _NarrationMaster_GridDoubleClickHandler.
        /// </summary>
        void NarationClick(object sender, RoutedEventArgs e)
        {
            _NarrationMaster.GridControl.ShowLoadingPanel = true;
            _NarrationMaster.ItemsSource = _loNarration;
            _NarrationMaster.GridControl.ShowLoadingPanel = false;
            _NarrationMaster.Open();
        }
        #endregion

        #region Gridcontrol Events

        /// <summary>
        /// Opens the voucher behind the double-clicked row in a new tab, for the year held in
        /// PreFinancialYear. Rows whose BANKCODE is one of the listed SYS codes, and vouchers
        /// starting with 'OPN', are not opened. Otherwise a number starting 'PY' opens the payment
        /// entry screen and one starting 'RE' opens the receipt screen; any other prefix does
        /// nothing. Voucher numbers need at least three characters for the Substring calls.
        /// </summary>
        private void tableView1_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (grdCashBank.SelectedItem == null) return;
            if (grdCashBank.GetFocusedRow() != null)
            {
                GetCashBankDetail lo = (GetCashBankDetail)grdCashBank.SelectedItem;
                string lcVoucherno = lo.CBNUMBER;
                string lcgridBankcode = lo.BANKCODE;
                string lcgridexchcode = lo.EXCHANGE;
                string lcSeriesCode = lcVoucherno.Substring(0, 2);

                if (((lcgridBankcode != "SYS4") & (lcgridBankcode != "SYS46") & (lcgridBankcode != "SYS47") & (lcgridBankcode != "SYS12") & (lcgridBankcode != "SYS26") & (lcgridBankcode != "SYS24") &
                    (lcgridBankcode != "SYS25") & (lcgridBankcode != "SYS1") & (lcgridBankcode != "SYS3"))
                    &&
                    !(lcVoucherno.Substring(0, 3) == "OPN"))
                {
                    // Both entry screens take the voucher number and the year, so a voucher from
                    // an earlier year opens in that year's context.
                    if (lcVoucherno.StartsWith("PY"))
                    {
                        DayToDay.CBPayment.CBPayManualEntry loObjCp = new DayToDay.CBPayment.CBPayManualEntry(lcVoucherno, PreFinancialYear);
                        loObjCp.Width = 1300;
                        AddTabItem(loObjCp, string.Format("{0} - Cash/Bank Payment View", TitleHint));
                    }
                    else if (lcVoucherno.StartsWith("RE"))
                    {
                        DayToDay.CBReceipt.CBManualEntry loObjCp = new DayToDay.CBReceipt.CBManualEntry(lcVoucherno, PreFinancialYear);
                        loObjCp.Width = 1300;
                        AddTabItem(loObjCp, string.Format("{0} - Cash/Bank Receipt View", TitleHint));
                    }
                }

            }
        }

        /// <summary>
        /// Ticks each row reached by the row handles 0 up to VisibleRowCount. It then commits any
        /// open cell edit and refreshes the grid so the check boxes redraw. Export later reads
        /// these flags from _loCashBankData.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            List<GetCashBankDetail> lo = grdCashBank.ItemsSource as List<GetCashBankDetail>;
            if (lo != null)
            {
                for (int lnRecord = 0; lnRecord < grdCashBank.VisibleRowCount; lnRecord++)
                {
                    GetCashBankDetail lo1 = grdCashBank.GetRow(lnRecord) as GetCashBankDetail;
                    lo1.ChkGrdSelect = true;
                }
                grdCashBank.View.CommitEditing();
                grdCashBank.RefreshData();
            }
        }
        /// <summary>
        /// The same walk as chkSelectAll_Checked, clearing the flag on each row.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            List<GetCashBankDetail> lo = grdCashBank.ItemsSource as List<GetCashBankDetail>;
            if (lo != null)
            {
                for (int lnRecord = 0; lnRecord < grdCashBank.VisibleRowCount; lnRecord++)
                {
                    GetCashBankDetail lo1 = grdCashBank.GetRow(lnRecord) as GetCashBankDetail;
                    lo1.ChkGrdSelect = false;
                }
                grdCashBank.View.CommitEditing();
                grdCashBank.RefreshData();
            }
        }


        #endregion


        #region "Service Events"
        /// <summary>
        /// Unpacks the master data container, whose slots are fixed by position: 0 branches, 1
        /// exchanges, 2 products, 3 narrations, 4 zones, 5 regions, 6 the system date as UTF-8
        /// text, 7 voucher series and 8 setup parameters per year. Every filter control is then
        /// bound, with the first exchange, product and narration selected, all zones, regions and
        /// branches selected, and the company's current year shown. The zone handler is attached
        /// last so this binding does not trigger it. Any exception is logged, and the screen stays
        /// without master data.
        /// </summary>
        private void mClient_getCashBankLOGRegiDeatilsCompleted(object sender, getCashBankLOGRegiDeatilsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.getCashBankLOGRegiDeatilsCompleted -= new EventHandler<getCashBankLOGRegiDeatilsCompletedEventArgs>(mClient_getCashBankLOGRegiDeatilsCompleted);
                List<ListContainer> _FillDataCollection = null;


                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _FillDataCollection, true))
                    {
                        dtxtStartdate.Focus();
                        _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(_FillDataCollection[0].ListItem);
                        _Exchange = DeCompressor.Execute<List<getExchangemaster>>(_FillDataCollection[1].ListItem);
                        _productcode = DeCompressor.Execute<List<GetProductMaster>>(_FillDataCollection[2].ListItem);
                        _loNarration = DeCompressor.Execute<List<getNarrationmaster>>(_FillDataCollection[3].ListItem);
                        _ZoneMaster = DeCompressor.Execute<List<GetZonalMaster>>(_FillDataCollection[4].ListItem);
                        _Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(_FillDataCollection[5].ListItem);
                        lcSysDate = Encoding.UTF8.GetString(_FillDataCollection[6].ListItem);
                        listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(_FillDataCollection[8].ListItem);
                        // A series with a blank code heads the list, so the first entry in
                        // leSeries carries no real series code.
                        List<getSeriesmaster> series = new List<getSeriesmaster>();
                        series.Add(new getSeriesmaster() { SERIESCODE = " " });
                        series.AddRange(DeCompressor.Execute<List<getSeriesmaster>>(_FillDataCollection[7].ListItem));
                        leSeries.ItemsSource = series;
                        ccboExchange.ItemsSource = _Exchange;
                        ccboExchange.SelectedIndex = 0;
                        ccboProductcategory.ItemsSource = _productcode;
                        ccboProductcategory.SelectedIndex = 0;
                        ccboNarrationcode.Text = (_loNarration != null && _loNarration.Count > 0) ? _loNarration.FirstOrDefault().CODE : null;
                        lcRegion.ItemsSource = _Regioncode;
                       (_Regioncode.Last() as INotifyPropertyChanged).PropertyChanged += new PropertyChangedEventHandler(_Regioncode_PropertyChanged);
                        leBranch.ItemsSource = _Branchcode.ToList();
                        leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                        leBranch.SelectAllItems();
                        ccboZone.ItemsSource = _ZoneMaster;
                        ccboZone.ValueMember = "CZONAME";
                        ccboZone.DisplayMember = "CZOCODE";
                        ccboZone.SelectAllItems();
                        // lotest[0] needs a setup row for the company's current year. Without one,
                        // indexing throws and the catch logs it.
                        List<GetSetupParameters> lotest = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();
                        cboFinyear.ItemsSource = listFinyear;
                        cboFinyear.SelectedItem = lotest[0].CFaYear;
                        cboFinyear.EditValue = CurrentCompany.FinancialYear;
                        lcRegion.Text = _Regioncode.FirstOrDefault().CROCODE;
                        lcRegion.SelectAllItems();
                        ccboZone.SelectedIndexChanged += new RoutedEventHandler(ccboZone_SelectedIndexChanged);
                    }
                }
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Before anything else, clears the narration values and restores nchkEntNarr from the
        /// narration box, which undoes the 3 set by an import. A non-empty LcFileNamePath is
        /// reported as a voucher series missing from the master table; otherwise success is shown.
        /// The grid is not reloaded, so a Refresh is needed to see changed rows.
        /// </summary>
        private void mClient_UpdateProcessCashbankLogCompleted(object sender, UpdateProcessCashbankLogCompletedEventArgs e)
        {
            try
            {
                this.Cursor = Cursors.Arrow;
                IsLoading = false;
                loNarration1 = string.Empty;
                loNarration2 = string.Empty;
                loNarration3 = string.Empty;
                loNarration4 = string.Empty;
                nchkEntNarr = chkentireNarration.IsChecked == true ? 1 : 0;
                mClient.UpdateProcessCashbankLogCompleted -= new EventHandler<UpdateProcessCashbankLogCompletedEventArgs>(mClient_UpdateProcessCashbankLogCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.LcFileNamePath != string.Empty)
                    {
                        MessageHelper.Show("Voucher Series " + e.LcFileNamePath + " does not exist in Master Table", "Voucher Aborted", dtxtStartdate);
                        return;
                    }
                    else
                    { MessageHelper.Show("Payment / Receipt entries are imported successfully", " Payment Reverse Voucher", dtxtStartdate); }
                }
            }
            catch (Exception lofg)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lofg.Message, lofg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Unlocks the filter panel, and on success collapses it and binds the rows. The data
        /// buttons are enabled only when at least one row came back. A service or unpacking failure
        /// binds the same empty-string marker as an empty result.
        /// </summary>
        private void mClient_getCashCankLOGregRefreshCompleted(object sender, getCashCankLOGregRefreshCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.getCashCankLOGregRefreshCompleted -= new EventHandler<MainReportProxy.getCashCankLOGregRefreshCompletedEventArgs>(mClient_getCashCankLOGregRefreshCompleted);
                this.Cursor = Cursors.Arrow;
                SelectCriteriaTop.IsLocked = false;
                List<ListContainer> _FillDataCollection = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out _FillDataCollection))
                {
                    _loCashBankData = DeCompressor.Execute<List<GetCashBankDetail>>(_FillDataCollection[0].ListItem);
                    if (_FillDataCollection != null)
                    {
                        SelectCriteriaTop.IsCollapsed = true;
                        if (_loCashBankData != null && _loCashBankData.Count > 0)
                        {
                            VisibalBtn(true);
                            grdCashBank.ItemsSource = _loCashBankData;
                        }
                        else
                        {
                            // An empty string is bound so the grid shows no rows. Excel and
                            // Export check for a row list, so they treat this as "no data".
                            grdCashBank.ItemsSource = string.Empty;
                            MessageHelper.Show("No Data Exist", "No Data", dtxtStartdate);
                            return;
                        }
                    }
                }
                else
                {
                    grdCashBank.ItemsSource = string.Empty;
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                SelectCriteriaTop.IsLocked = false;
                grdCashBank.ItemsSource = string.Empty;
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region RefreshButton
        /// <summary>
        /// Records the click, then opens the print options window modally, hosting lytPrint with
        /// BtnBasicPrint as its buttons. The 'Screen' option is removed from the output list each
        /// time and the first remaining option selected. Focus moves to the output combo through
        /// the dispatcher, so it runs once the modal loop is processing messages.
        /// </summary>
        void BtnBasic_PrintClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("MainReport", "Main Report - Cash : Bank Reg. - Log Regi. - Print Click", 1162, null);
            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = "Cash Bank Log Print";
            dxBillPrint.Content = lytPrint;
            dxBillPrint._CurrActionControl = BtnBasicPrint;
            if ((cboSlctOtput.cboSelectOutput.ItemsSource as IList).Count > 0)
            {
                List<tblld> lov = new List<tblld>();
                lov = (cboSlctOtput.cboSelectOutput.ItemsSource as List<tblld>);
                lov = lov.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = lov;
                cboSlctOtput.cboSelectOutput.SelectedIndex = 0;
            }
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
            {
                cboSlctOtput.cboSelectOutput.Focus();
            }));
            dxBillPrint.ShowDialog();
        }
        /// <summary>
        /// Any change of output choice re-evaluates which file name and copy controls can be
        /// edited.
        /// </summary>
        void cboSlctOtput_SelectedIndexChangedHandler(object SelectedRecord)
        {
            IsReadOnlyControls(true, "MyControl");
        }
        /// <summary>
        /// Decides by the selected output's text. Printer locks the file name and allows copies.
        /// Dos Preview and Window Preview lock both and force one copy. File unlocks both. Any
        /// other output changes nothing.
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            if (Convert.ToString(cboSlctOtput.SelectedItem) == "Printer")
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "Dos Preview" || Convert.ToString(cboSlctOtput.SelectedItem) == "Window Preview")
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "File")
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }
        /// <summary>
        /// Re-validates the filters, then requests the report. Outputs 0 and 1 need a file name
        /// other than a lone '.', and take their copy count from the spinner; the others print one
        /// copy. Output 2 goes to the report-data service and is shown in a report viewer by
        /// mWindow_getCashBankLOGReportCompleted. Every other output goes to the main reports
        /// service and is handled by mDos_getCashBankLOGReportCompleted. The print window closes as
        /// soon as the request is sent.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            if (ErrorPopupFunction() == true)
            {
                if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty", "Empty File Name", cboSlctOtput.TextFileName);
                }
                else if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && cboSlctOtput.TextFileName == ".")
                {
                    MessageHelper.Show(". and extension should not be given", "File Name Problem", cboSlctOtput.TextFileName);
                }
                else
                {
                    int lnCopies = ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) ? Convert.ToInt16(spnNosCopy.SelectedValue)
                            : 1);
                    int lbchkEntExch = nchkEntExch;
                    string SelExchParam = (chkentireexchange.IsChecked == true ? string.Empty : ccboExchange.Text);
                    string brcode = (chkentirebranch.IsChecked == true ? string.Empty : leBranch.Text);
                    int productcode = Convert.ToInt32(chkentireProduct.IsChecked == false ? -1
                                   : (ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE);
                    string lcNarrationCode = string.Empty;
                    DateTime tdStartdate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                    DateTime tdEnddate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                    // The summary flag comes from the copgReportOutput1 option and is sent to both
                    // report services.
                    int nchkSummary = copgReportOutput1.IsChecked == true ? 1 : 0;
                    int nchkBranch = nchkEntBranch;
                    int nchlZon = nchkEntZon;
                    string lcZon = ccboZone.Text;
                    int nchkRegio = nchkEntRegion;
                    string lcRegio = lcRegion.Text;
                    int ncboSelectedIndexInt = cboSlctOtput.ComboSelectedIndex;
                    // The output index is also sent to the service, and the completion reads the
                    // combo again to choose the print mode.
                    if (cboSlctOtput.ComboSelectedIndex != 2)
                    {
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.getCashBankLOGReportCompleted += new EventHandler<MainReportProxy.getCashBankLOGReportCompletedEventArgs>(mDos_getCashBankLOGReportCompleted);
                        mClient.getCashBankLOGReportAsync(lcNarrationCode, tdStartdate, tdEnddate, lbchkEntExch, SelExchParam, nchkBranch,
                            brcode, productcode, nchlZon, lcZon, nchkRegio, lcRegio, nchkSummary, ncboSelectedIndexInt, lnCopies, CurrentCompany.Telnofen,cboSlctOtput.TextFileName, PreFinancialYear);
                        IsLoading = true;
                        dxBillPrint.Close();
                    }
                    else
                    {
                        mWindow = ServiceFactory.CreateMyReportsClient();
                        mWindow.getCashBankLOGReportCompleted += new EventHandler<FenraTo.ReportDataProxy.getCashBankLOGReportCompletedEventArgs>(mWindow_getCashBankLOGReportCompleted);
                        mWindow.getCashBankLOGReportAsync(lcNarrationCode, tdStartdate, tdEnddate, lbchkEntExch, SelExchParam, nchkBranch,
                            brcode, productcode, nchlZon, lcZon, nchkRegio, lcRegio, nchkSummary, ncboSelectedIndexInt, lnCopies, CurrentCompany.Telnofen,cboSlctOtput.TextFileName, PreFinancialYear);
                        IsLoading = true;
                        dxBillPrint.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Unzips the returned report data, then fills the viewer's hidden parameters: the zip name
        /// without '.zip', both dates, and a caption for each filter. Branch, zone and region
        /// captions read 'All' when their entire box is checked. Otherwise up to three names are
        /// shown as typed, and longer lists are cut to the first three plus '...', so a branch text
        /// of 'A,B,C,D' becomes 'A, B, C...'. Any service error shows only 'No Data Found'.
        /// </summary>
        private void mWindow_getCashBankLOGReportCompleted(object sender, FenraTo.ReportDataProxy.getCashBankLOGReportCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mWindow.getCashBankLOGReportCompleted -= new EventHandler<FenraTo.ReportDataProxy.getCashBankLOGReportCompletedEventArgs>(mWindow_getCashBankLOGReportCompleted);
                if (e.Error != null)
                    MessageHelper.Show("No Data Found");
                else
                {
                    DeCompressor.UnZipFile(e.Result);
                    Web.Reports.MainReport.CashBankLogWReport loCashBankLogWReport = new Web.Reports.MainReport.CashBankLogWReport();
                    // LOOG carries the name of the unzipped data, with '.zip' removed, for the
                    // report to read.
                    loCashBankLogWReport.Parameters["LOOG"].Value = e.Result.ZipName.Replace(".zip", "");
                    loCashBankLogWReport.Parameters["LOOG"].Visible = false;
                    loCashBankLogWReport.Parameters["Datestart"].Value = dtxtStartdate.DateTime.ToString("dd/MM/yyyy");
                    loCashBankLogWReport.Parameters["Datestart"].Visible = false;
                    loCashBankLogWReport.Parameters["DateEnd"].Value = dtxtEnddate.DateTime.ToString("dd/MM/yyyy");
                    loCashBankLogWReport.Parameters["DateEnd"].Visible = false;
                    string[] lcExchsplit = SelExch.Split(';');
                    loCashBankLogWReport.Parameters["EXCH"].Value = chkentireexchange.IsChecked == true ? "All"
                                    : (lcExchsplit.Count() <= 3 ? SelExch.Replace(";", ",")
                                    : lcExchsplit[0] + ", " + lcExchsplit[1] + ", " + lcExchsplit[2] + "...");
                    loCashBankLogWReport.Parameters["EXCH"].Visible = false;
                    string[] lcsplit = leBranch.Text.Split(',');
                    loCashBankLogWReport.Parameters["BRANCH"].Value = chkentirebranch.IsChecked == true ? "All"
                                        : lcsplit.Count() <= 3 ? leBranch.Text : lcsplit[0] + ", " + lcsplit[1] + ", " + lcsplit[2] + "...";
                    loCashBankLogWReport.Parameters["BRANCH"].Visible = false;
                    // As in Excel, a checked product box means one product, so its description is
                    // shown; unchecked means 'All'.
                    loCashBankLogWReport.Parameters["PRODUCT"].Value = chkentireProduct.IsChecked == true ? (ccboProductcategory.SelectedItem as GetProductMaster).CPRODUCTDESCRIPTION : "All";
                    loCashBankLogWReport.Parameters["PRODUCT"].Visible = false;
                    string[] lcSplitZon = ccboZone.Text.Split(',');
                    loCashBankLogWReport.Parameters["ZONE"].Value = chkentirezone.IsChecked == true ? "All"
                                                                  : lcSplitZon.Count() <= 3 ? ccboZone.Text : lcSplitZon[0] + ", " + lcSplitZon[1] + ", " + lcSplitZon[2] + "...";
                    loCashBankLogWReport.Parameters["ZONE"].Visible = false;
                    string[] lcSplitRegio = lcRegion.Text.Split(',');
                    loCashBankLogWReport.Parameters["REGION"].Value = chkentireRegion.IsChecked == true ? "All"
                                                                    : lcSplitRegio.Count() <= 3 ? lcRegion.Text : lcSplitRegio[0] + ", " + lcSplitRegio[1] + ", " + lcSplitRegio[2] + "...";
                    loCashBankLogWReport.Parameters["REGION"].Visible = false;
                    new ReportModel(loCashBankLogWReport, this);
                }
            }
            catch (Exception lofg)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lofg.Message, lofg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Hands the returned zip to PrintFactory with a mode chosen by the output index: index 0
        /// gives 1, index 1 gives 2 and index 3 gives 4. Any other index does nothing. A null
        /// result is reported as no data.
        /// </summary>
        private void mDos_getCashBankLOGReportCompleted(object sender, MainReportProxy.getCashBankLOGReportCompletedEventArgs e)
        {
            try
            {
                mClient.getCashBankLOGReportCompleted -= new EventHandler<MainReportProxy.getCashBankLOGReportCompletedEventArgs>(mDos_getCashBankLOGReportCompleted);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result != null)
                    {
                        #region PRINT
                        if (cboSlctOtput.ComboSelectedIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, dtxtStartdate);
                            return;
                        }
                        else if (cboSlctOtput.ComboSelectedIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, dtxtStartdate);
                            return;
                        }
                        else if (cboSlctOtput.ComboSelectedIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4,dtxtStartdate);
                            return;
                        }
                        #endregion PRINT
                    }
                    else
                    {
                        MessageHelper.Show("No Data Exist", "No Data", dtxtStartdate);
                        return;
                    }
                }
            }
            catch (Exception lofg)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lofg.Message, lofg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region IBaseControl Members
        /// <summary>
        /// The tab title always names the company's current financial year, even when another year
        /// is selected in the combo.
        /// </summary>
        public string GetTitle()
        {
            return "Cash / Bank Log Register for F.Y. " + CurrentCompany.FinancialYear;
        }
        /// <summary>
        /// Focus starts on the start date editor, which is also where most messages return focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtxtStartdate; }
        }
        #endregion
        #region IDisposable Members
        /// <summary>
        /// Detaches every service handler and aborts each client before dropping it, then unhooks
        /// control events and sets the controls and lists to null. The 'entire' box fields are
        /// dereferenced here, so every box must have loaded before Dispose runs, and no other
        /// member may be used afterwards.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.getCashBankLOGRegiDeatilsCompleted -= new EventHandler<getCashBankLOGRegiDeatilsCompletedEventArgs>(mClient_getCashBankLOGRegiDeatilsCompleted);
                mClient.getCashCankLOGregRefreshCompleted -= new EventHandler<getCashCankLOGregRefreshCompletedEventArgs>(mClient_getCashCankLOGregRefreshCompleted);
                mClient.UpdateProcessCashbankLogCompleted -= new EventHandler<UpdateProcessCashbankLogCompletedEventArgs>(mClient_UpdateProcessCashbankLogCompleted);
                mClient.getCashBankLOGReportCompleted -= new EventHandler<MainReportProxy.getCashBankLOGReportCompletedEventArgs>(mDos_getCashBankLOGReportCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (mWindow != null)
            {
                mWindow.getCashBankLOGReportCompleted -= new EventHandler<FenraTo.ReportDataProxy.getCashBankLOGReportCompletedEventArgs>(mWindow_getCashBankLOGReportCompleted);
                mWindow.Abort();
                mWindow = null;
            }
            cboSlctOtput.SelectedIndexChangedHandler -= new ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);
            cboSlctOtput = null;
            ccboZone.ItemsSource = null;
            ccboZone.KeyDown -= new KeyEventHandler(ccboZone_KeyDown);
            ccboZone.PopupClosed -= new ClosePopupEventHandler(ccboZone_PopupClosed);
            ccboZone.SelectedIndexChanged -= new RoutedEventHandler(ccboZone_SelectedIndexChanged);
            nspnTillDt.EditValueChanged -= new EditValueChangedEventHandler(nspnTillDt_LostFocus);
            ccboZone = null;
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            leBranch = null;
            _NarrationMaster.GridDoubleClickHandler -= new AppControls.NarrationMaster.GridRowSelected(_NarrationMaster_GridDoubleClickHandler);
            _NarrationMaster = null;
            tableView1.ShowingEditor -= new ShowingEditorEventHandler(tableView1_ShowingEditor);
            tableView1 = null;
            chkentirebranch.EditValueChanged -= new EditValueChangedEventHandler(chkentirebranch_EditValueChanged);
            chkentireexchange.EditValueChanged -= new EditValueChangedEventHandler(chkentireexchange_EditValueChanged);
            chkentireNarration.EditValueChanged -= new EditValueChangedEventHandler(chkentireNarration_EditValueChanged);
            chkentireProduct.EditValueChanged -= new EditValueChangedEventHandler(chkentireProduct_EditValueChanged);
            chkentireRegion.Checked -= new RoutedEventHandler(chkentireRegion_Checked);
            chkentireRegion.EditValueChanged -= new EditValueChangedEventHandler(chkentireRegion_EditValueChanged);
            chkentireRegion.Loaded -= new RoutedEventHandler(chkentireRegion_Loaded);
            chkentireRegion.Unchecked -= new RoutedEventHandler(chkentireRegion_Unchecked);
            chkentirezone.EditValueChanged -= new EditValueChangedEventHandler(chkentirezone_EditValueChanged);
            chkentirezone = null; chkentireRegion = null; chkentireProduct = null; chkentireNarration = null; chkentireexchange = null; chkentirebranch = null;
            grdCashBank.Columns.Clear();
            grdCashBank.ItemsSource = null; grdCashBank = null;
            _Regioncode = null;
            _ZoneMaster = null;
            _Branchcode = null;
            _loCashBankData = null;
            _loNarration = null;
            copgReportOutput = copgReportOutput1 = null;
            _Exchange = null;
            _productcode = null;
            lcRegion = null; ccboExchange = null; ccboNarrationcode = null; dtxtStartdate = null; dtxtEnddate = null;
            wndPrintCBLog = null; BtnBasic = null;  BtnBasicPrint = null;
            CheckEdt = null; SelExch = null;
            if (cboFinyear != null)
            {
                cboFinyear.SelectedIndexChanged -= new RoutedEventHandler(cboFinyear_SelectedIndexChanged);
                cboFinyear.DataContext = null;
                cboFinyear.ItemsSource = null;
                cboFinyear.DisplayMember = null;
                cboFinyear.ValueMember = null;
            }
            cboFinyear = null;
            if (listFinyear != null) listFinyear.Clear();
            listFinyear = null;
            PreFinancialYear = null;
            gridColumnEntryDateTime = gridColumnCreatedby = gridColumnBranch = gridColumnBankName = gridColumnBankCode = gridColumn9 = gridColumn8 =
            gridColumn7 = gridColumn6 = gridColumn5 = gridColumn31 = gridColumn3 = gridColumn28 = gridColumn23 = gridColumn4 = gridColumn2 =
            gridColumn11 = gridColumn10 = gridColumn1 = gridColumn0 = null;
            gcUtrNumber = SelectGrid= gridColumnModifyby = gridColumnExch = gcColDealer=gcColRelationship= gcColIntroducer=
                gcColTeamLeader= gcColSubFamily= gcColTerminal= gcColSubCode= gcColFamily = null;
            SelectCriteriaTop = null; layoutGroup9 = layoutGroup7 = layoutGroup5 = layoutGr = layoutGroup4 = layoutGroup2 =
            layoutGroup3 = layoutGroup1 = null;
            lytRepSlctn = lytNosCopy = LayZone = LayReg = LayProduct = layoutIteRepo = layoutItemJv = layoutItemDate = layoutItem8 = layoutItem7 =
                layoutItem2 = layoutItem1 = LayExchange = null;
            ccboProductcategory = null;
            lytPrint = null; spnNosCopy = null;
            lcNarration4 = lcNarration3= lcNarration2= lcNarration1 = null;
            gcSMS = null;
            LayoutRoot.DataContext = null;  this.DataContext = null;  this.Content = null;
            LayoutRoot = null;
        }
        #endregion

        /// <summary>
        /// Switching year looks up that year's setup row. Its financial start and end dates become
        /// both the editor values and the bounds that ErrorPopupFunction enforces, and the year
        /// text becomes PreFinancialYear. The combo text must match a CFaYear in listFinyear, or
        /// data[0] throws.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrEmpty(cboFinyear.Text))
            {
                List<GetSetupParameters> data = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();
                PreFinancialYear = cboFinyear.Text;
                dtxtStartdate.DateTime = data[0].DFinancialStartDate;
                dtxtEnddate.DateTime = data[0].DFinancialEndDate;
                ldStartsysdate = data[0].DFinancialStartDate;
                ldEndsysdate = data[0].DFinancialEndDate;
            }
        }
    }
}
