/*
 * Drives a margin-reporting screen. It loads exchange rows for the chosen transaction date and
 * lets the user upload one file per exchange row. It then calls the system-support service for a
 * margin Refresh, an optional position-based recalculation, a save and an export, and shows each
 * returned list in its own grid or tab. Most service calls build a fresh client into the shared
 * loSrv field and attach a Completed handler that removes itself, with IsLoading and the timer
 * wrapped around the round trip. The recalculation, save and export send file names and headers
 * that only the Refresh and recalculation replies set, so those must come first. Saved defaults,
 * CSV/XLS output and client e-mail reuse the lists that those replies leave in fields.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using TalteTra;
using Microsoft.Win32;
using System.IO;
using System.Collections.Generic;
using Model;
using Serialization;
using DevExpress.Xpf.Editors.Settings.Extension;
using DevExpress.Xpf.Editors;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Bars;
using DevExpress.Export;
using DevExpress.Data;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Charts;
using AppControls;

namespace FenraTo.SystemSupport.ExportData
{
    public partial class MarginMoney : IBaseControl
    {
        /// <summary>
        /// Short names of the files uploaded through the per-exchange buttons in btn_Click.
        /// UploadFile returns only FileInfo.Name, or null when opening or starting the upload
        /// throws.
        /// </summary>
        private string FileNameNSEF = String.Empty;
        private string FileNameNSEC = String.Empty;
        private string FileNameMCXC = String.Empty, FileNameMCXD = String.Empty;
        private string FileNameBSEF = String.Empty;
        private string FileNameBSEC = String.Empty;
        /// <summary>
        /// Raised from UploadProgressBar_FileUploadCompleted each time a file finishes, passing on
        /// the upload control as sender and its event args unchanged.
        /// </summary>
        public event EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs> UploadedSuccessfully;
        /// <summary>
        /// Set by loSrv_MarginCompleted from the Refresh reply. It is sent back by
        /// globalposmargincalc, CommandSave and CommandExportData, so those depend on a successful
        /// Refresh having run.
        /// </summary>
        private string tcXmlmarginfile = string.Empty;
        /// <summary>
        /// Set from the position-calculation reply and sent alongside tcXmlmarginfile by
        /// CommandSave.
        /// </summary>
        private string tcMarginbreakupXmlfile = string.Empty;
        /// <summary>
        /// Set from the position-calculation reply. CommandExcel downloads this name with ".zip"
        /// appended when the user chooses CSV, and shows a message instead when it is still blank.
        /// </summary>
        private string CsvFileName = String.Empty;
        /// <summary>
        /// The three header strings are copied from the Refresh reply and handed unchanged to
        /// marginexportAsync.
        /// </summary>
        string NcdxHeader = string.Empty;
        string Icexheader = string.Empty;
        string NmceHeader = string.Empty;
        string tcXmlfile = String.Empty;
        /// <summary>
        /// Becomes true once a position calculation has loaded its results and false again after
        /// the next Refresh. While it is true, cboSelectionCriteria_PopupClosed removes Actual
        /// Position instead of running the calculation a second time.
        /// </summary>
        bool RefreshClick = false;
        /// <summary>
        /// Shared client for the system-support calls. Each command assigns a new instance here,
        /// and the Completed handlers unsubscribe through this field, so they act on whichever
        /// instance it holds when they run.
        /// </summary>
        SystemSupportProxy.SystemSupportServiceClient loSrv = null;
        AddonProxy.AddonServiceClient loSrvAddon = null;
        /// <summary>
        /// Options offered in cboSelectionCriteria, built once in FillData. AssignSetting matches
        /// saved names against the Criteria text of these entries.
        /// </summary>
        List<GetMarRiskMonitor> SelCri = null;
        /// <summary>
        /// The position-calculation results are kept in fields so the grids, the Excel export and
        /// Dispose can reach them. CommandExcel splits _POAStock into separate sheets.
        /// </summary>
        private List<Model.MarBrk> _MarBrk = null;
        private List<Model.FinBal> _FinBal = null;
        private List<Model.POAStock> _POAStock = null;
        /// <summary>
        /// Scratch tab, grid and view. loSrv_marginexportCompleted assigns fresh instances to them
        /// for each per-table tab it adds, so these fields only point at the last tab built.
        /// </summary>
        DXTabItem abc = new DXTabItem();
        GridControl dgAuot = new GridControl();
        EvraNex dgView = new EvraNex();
        private List<Model.Collateral> _Collateral = null;
        private List<Model.BentoPool> _BentoPool = null;
        private List<Model.CollateralII> _CollateralII = null;
        private List<Model.Demat> _Demat = null;
        private List<Model.Mtmreport> _Mtmreport = null;
        /// <summary>
        /// One upload control per exchange button in btn_Click, all created in PageLoad.
        /// btnUploader_Click uses UploadNSE for whichever exchange row is selected.
        /// </summary>
        UploadControl UploadNSE = null, UploadNSEC = null, UploadMCXC = null, UploadBSE = null, UploadBSEC = null, UploadMCXD = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Exchange rows returned by GetExchangeDetails, each with OPERATION, CSEGMENTPERMITTED,
        /// CODE and FileDirectry. getExchageCode and getExchageFile search this list, and the
        /// uploaded name stored in FileDirectry marks an exchange as having data.
        /// </summary>
        List<getExchangemaster> lExchange = null;
        private List<Model.ReportStatus> _ReportStatus = null;
        /// <summary>
        /// Margin status rows from the last Refresh, deserialized separately from the list bound to
        /// grMarStat. The e-mail flow filters this list and writes the dialog ticks into its
        /// NSelect flags.
        /// </summary>
        private List<Model.Mtmreport> lstGlobalMargin = null;
        private List<Model.Mtmreport> lsttSendEmail = null;
        /// <summary>
        /// Rows shown in the e-mail dialog. mDuplex_PdfGeneratedCountReceived updates their CSTATUS
        /// as the server reports progress.
        /// </summary>
        List<SMSSEND> _lcSortedList = null;
        LDSendSMS gcSMS = null;
        ReportProgressDuplexProxy.ReportProgressServiceClient mDuplex = null;
        /// <summary>
        /// Its PDFCompleted event is used in btnSrchCnfm_Checked to detach the PDF count handler
        /// once letter generation ends.
        /// </summary>
        public FenraTo.CustomControl.DuplexExportStatus DuplexExpStatus = new FenraTo.CustomControl.DuplexExportStatus();
        /// <summary>
        /// PageLoad needs the controls that InitializeComponent creates, and it issues the first
        /// exchange-details request. CheckRole runs last, and its asynchronous reply may disable
        /// the whole button bar after it has been set up.
        /// </summary>
        public MarginMoney()
        {
            InitializeComponent();
            ShortCutBind();
            // Marks the button bar as the active action control for the hosting framework;
            // PageLoad assigns the same value again.
            _CurrActionControl = btnBasic;

            // The mail button is visible but disabled until loSrv_MarginCompleted enables it,
            // because SendEmailToClient reads lstGlobalMargin, which only that handler fills.
            btnBasic.ShowSendMail = true;

            btnBasic.EnableButton(ButtonType.SendMail, false);

            PageLoad();



            CheckRole();


        }
        /// <summary>
        /// Caption the host shows for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Global Margin Reporting";
        }

        /// <summary>
        /// Returns null, so no control is offered for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return null; } }
        /// <summary>
        /// Asks the add-on service for the current user's rights on this option;
        /// loSrvAddon_GetRolesDetailsCompleted applies the answer.
        /// </summary>
        private void CheckRole()
        {

            loSrvAddon = ServiceFactory.CreateAddonServiceClient();
            loSrvAddon.GetRolesDetailsCompleted += loSrvAddon_GetRolesDetailsCompleted;
            loSrvAddon.GetRolesDetailsAsync("GLOBALMARGINREPORTING", "", "", null);



        }

        /// <summary>
        /// When ErrorHandle accepts the reply and the first result value converts to false, a
        /// message is shown and the entire button bar is disabled. Otherwise the screen is left as
        /// it was.
        /// </summary>
        void loSrvAddon_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            loSrvAddon.GetRolesDetailsCompleted -= loSrvAddon_GetRolesDetailsCompleted;
            if (DeCompressor.ErrorHandle(e.Error, "") && !Convert.ToBoolean(e.Result[0]))
            {
                MessageHelper.Show("You do not have rights to access this option");
                btnBasic.IsEnabled = false;
            }
        }

        /// <summary>
        /// Creates the six upload controls, hooks date validation, generates every grid's columns,
        /// binds the toolbar commands and starts loading. Columns are generated before FillData
        /// requests data, and all buttons start disabled. Refresh is turned on later by
        /// loSrv_GetExchangeDetailsCompleted or by an upload.
        /// </summary>
        private void PageLoad()
        {

            _CurrActionControl = btnBasic;
            UploadNSE = new UploadControl();
            UploadNSEC = new UploadControl();
            UploadMCXC = new UploadControl();
            UploadBSE = new UploadControl();
            UploadBSEC = new UploadControl();
            UploadMCXD = new UploadControl();

            // Changing the transaction date triggers dtpTransactiondate_Validate, which asks again
            // for the exchange details and saved settings for the new date.
            dtpTranDt.Validate += dtpTransactiondate_Validate;
            GridColumnGenerator();
            ActionFunction();
            // FillData only sends an asynchronous request, so the exchange grid and saved settings
            // arrive later in loSrv_GetExchangeDetailsCompleted.
            FillData();
            BtnEnableDissable(false, false, false, false);
        }
        /// <summary>
        /// Binds each toolbar button to its command. Every lambda returns true whatever the command
        /// did; SendMail is bound directly, so its result is whatever SendEmailToClient returns.
        /// </summary>
        private void ActionFunction()
        {

            btnBasic.RefreshFunc = new Func<bool>(() =>
            {
                CommandRefresh();
                return true;
            });

            btnBasic.ExportToExcelFunc = new Func<bool>(() =>
            {
                CommandExcel();
                return true;
            });

            btnBasic.OkFunc = new Func<bool>(() =>
            {
                CommandExportData();
                return true;
            });

            btnBasic.SaveFunc = new Func<bool>(() =>
            {
                CommandSave();
                return true;
            });
            btnBasic.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });

            

            btnBasic.SettingsFunc = new Func<bool>(() =>
            {
                CommandSaveSetting();
                return true;
            });
            btnBasic.SendMailFunc = new Func<bool>(SendEmailToClient);
           

        }
        /// <summary>
        /// Builds the e-mail list from the last Refresh rows that have a client code. When none
        /// remain it shows a message and returns false; otherwise it opens the send dialog and
        /// returns true.
        /// </summary>
        private bool SendEmailToClient()
        {
            
            lsttSendEmail = lstGlobalMargin.Where(x => x.CCLIENTCODE != "").ToList();
            if (lsttSendEmail != null && lsttSendEmail.Count == 0)
            {
               
                MessageHelper.Show("No Client Details Exist Having Email-ID");
                return false;
            }
            if (lsttSendEmail != null && lsttSendEmail.Count > 0)
            {


                _lcSortedList = null;
                // The SMS row type is reused for e-mail: CMOBILE carries the e-mail address and
                // CMESSAGE stays empty. Every entry starts as Pending and unselected, and the list
                // is ordered by client name.
                _lcSortedList = lsttSendEmail.Where(x => x.CCLIENTCODE != "").Select(a => new SMSSEND()
                {
                    CCLIENTCODE = a.CCLIENTCODE,
                    CCLIENTNAME = a.CCLINAME,
                    CMOBILE = a.CEMAILADDRESS,
                    CMESSAGE="",
                    CSTATUS = "Pending",
                    NSelect = false

                }).OrderBy(a => a.CCLIENTNAME).ToList();

                // A new LDSendSMS dialog is built for each call and relabelled for e-mail. The
                // mobile column becomes Email-ID, the message column is hidden, and the
                // nReportCode value is passed as given.
                gcSMS = new LDSendSMS();
                gcSMS.Title = "Send Email Status";
                gcSMS.grdSMSDetails.Width = 1060;
                gcSMS.grdSMSDetails.Height = 500;
                gcSMS.nReportCode = 555;
                gcSMS.IsSizable = true;

                gcSMS.colMobile.Header = "Email-ID";
                gcSMS.colMobile.Width = 280;
                gcSMS.colClientName.Width = 300;
                gcSMS.colMessage.Visible = false;
                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true;
                gcSMS.btnSrchCnfm.IsChecked = false;
                // Checking the confirm button runs btnSrchCnfm_Checked, which does the actual
                // sending while this dialog is open.
                gcSMS.btnSrchCnfm.Checked += btnSrchCnfm_Checked;
                gcSMS.GridControl.ItemsSource = _lcSortedList;
                gcSMS.GridControl.ShowLoadingPanel = false;

                // The modal dialog stays open while the send request runs and its status rows are
                // updated.
                gcSMS.ShowDialog();

            }
            else
                MessageHelper.Show("No Details Exist for the Criteria Selected", "No Details Found");

            return true;
        }
        /// <summary>
        /// Copies each dialog row's NSelect tick onto every margin row with the same client code.
        /// Example: ticking client A1 marks all A1 rows in lstGlobalMargin, so all of them are
        /// sent. The nested loop costs dialog rows times margin rows.
        /// </summary>
        void btnSrchCnfm_Checked(object sender, RoutedEventArgs e)
        {
            IsLoading = true;

            foreach (var item in _lcSortedList)
            {
                foreach (var data in lstGlobalMargin)
                {
                    if (data.CCLIENTCODE == item.CCLIENTCODE)
                        data.NSelect = item.NSelect;
                }

            }


            // Only rows ticked in the dialog go to the report service; rows that were never
            // matched keep their previous NSelect value.
            lsttSendEmail = lstGlobalMargin.Where(x => x.NSelect).ToList();

            // A new duplex client is created for each confirm. Its Completed reply only clears
            // IsLoading; per-client progress arrives through
            // ServiceFactory.PdfGeneratedCountReceived.
            mDuplex = ServiceFactory.CreateReportProgressServiceClient();
            mDuplex.getVelvoroLettersCompleted += mDuplex_getVelvoroLettersCompleted;
            mDuplex.getVelvoroLettersAsync(null, null, lsttSendEmail, "brMultiFirmC1134", "Send Mail", "3");
            ServiceFactory.PdfGeneratedCountReceived += mDuplex_PdfGeneratedCountReceived;
            // Each confirm adds another lambda to PDFCompleted, and every one of them removes the
            // same count handler from ServiceFactory.
            DuplexExpStatus.PDFCompleted += (s1, e1) =>
            {
                ServiceFactory.PdfGeneratedCountReceived -= mDuplex_PdfGeneratedCountReceived;
            };
        }
        /// <summary>
        /// Applies per-client progress from the server. ClientDetails is deserialized into
        /// ReportStatus rows, and each row sets CSTATUS on the dialog rows whose trimmed client
        /// code equals its trimmed ClientID. The grid is then rebound and refreshed. Exceptions go
        /// to the error log and are not shown to the user.
        /// </summary>
        void mDuplex_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {

            try
            {

                Model.ReportStatusByre statusMgs = e.ReportStatusn;
                _ReportStatus = (List<Model.ReportStatus>)Serialization.Server.Deserialize(statusMgs.ClientDetails);
                String Status = "PDF File Generation Completed";
                foreach (var item in _ReportStatus)
                {
                    // Example: a status with ClientID " A1 " updates the dialog row with client
                    // code "A1", because both sides are trimmed before comparing.
                    if (_lcSortedList != null)
                        _lcSortedList.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y).ToList().ForEach(Z => { Z.CSTATUS = item.Status; });

                }
                if (_lcSortedList != null)
                {
                    gcSMS.GridControl.ItemsSource = _lcSortedList;
                    gcSMS.GridControl.RefreshData();
                }
                // Both references are dropped after use; the next message brings its own list.
                _ReportStatus = null;
                statusMgs = null;
            }

            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Ends the loading state set in btnSrchCnfm_Checked. The statuses themselves come
        /// separately through mDuplex_PdfGeneratedCountReceived.
        /// </summary>
        void mDuplex_getVelvoroLettersCompleted(object sender, ReportProgressDuplexProxy.getVelvoroLettersCompletedEventArgs e)
        {
            IsLoading = false;
        }

        /// <summary>
        /// Shows the shortcut grid that ShortCutBind filled.
        /// </summary>
        private void InfoClick()
        {

            ShowShortcutKeyInfo = true;





        }
        /// <summary>
        /// Four rows of name, key and description are loaded into the shortcut grid. Only the Ok
        /// row carries the option key in STr4.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "GLOBALMARGINREPORTING" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        /// <summary>
        /// Uploads a file for the exchange row selected in grdExchDet. The short name returned by
        /// UploadFile goes into the row's FileDirectry and into the CFileName cell of the focused
        /// row, and then Refresh is enabled.
        /// </summary>
        private void btnUploader_Click(object sender, RoutedEventArgs e)
        {
            var _openFile = new Microsoft.Win32.OpenFileDialog { Filter = "(*.*)|*.*", Multiselect = false };

            UploadControl loUploadder = new UploadControl();
            if (_openFile.ShowDialog() == true)
            {
                // A row must be selected in grdExchDet; the cast yields null otherwise.
                getExchangemaster lcItem = (grdExchDet.SelectedItem as getExchangemaster);
                // FileDirectry is what getExchageFile later returns and what CommandRefresh
                // filters on, so the uploaded name is what includes this exchange in later calls.
                lcItem.FileDirectry = this.UploadFile(new FileInfo(_openFile.FileName), _openFile.FileName, UploadNSE);
                grdExchDet.SetCellValue(grdExchDet.View.FocusedRowHandle, CFileName, lcItem.FileDirectry);
                grdExchDet.RefreshData();
                BtnEnableDissable(false, true, false, false);


            }
        }

        /// <summary>
        /// Runs only after Refresh has bound grMarStat and while the combo text contains Actual
        /// Position. If Full Margin Collect is also in the text, or a position calculation has
        /// already loaded (RefreshClick), Actual Position is taken out of the selection and a
        /// message explains why. Otherwise the user is asked to confirm before globalposmargincalc
        /// runs.
        /// </summary>
        private void cboSelectionCriteria_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (grMarStat.ItemsSource != null && cboSelectionCriteria.Text.Contains("Actual Position"))
            {
                if (cboSelectionCriteria.Text.Contains("Full Margin Collect") || RefreshClick)
                {
                    for (int i = 0; i < cboSelectionCriteria.SelectedItems.Count; i++)
                    {
                        if ((cboSelectionCriteria.SelectedItems[i] as GetMarRiskMonitor).Criteria == "Actual Position")
                            cboSelectionCriteria.SelectedItems.RemoveAt(i);
                    }
                    // When both conditions hold, only the Full Margin Collect message is shown.
                    if (cboSelectionCriteria.Text.Contains("Full Margin Collect"))
                        MessageHelper.Show("You cannot select the Actual Position along with Full Margin Collect");
                    else if (RefreshClick)
                        MessageHelper.Show("Please refresh the Data again then Select the Actual Position");


                }
                else
                {
                    // Answering No leaves Actual Position selected without running the
                    // calculation.
                    var ans = MessageHelper.Show("Do you want to calculate the Actual Position", "Actual Position", MsgBoxBtnType.YesNo);
                    if (ans == ErrorWindow.Result.Yes)
                        globalposmargincalc();
                }
            }
        }

        /// <summary>
        /// Saves the combo text and fifteen dates as the default setting, under the same key string
        /// that FillData and dtpTransactiondate_Validate send when loading. AssignSetting reads the
        /// dates back by position, so the order here and the order there must stay the same.
        /// </summary>
        private bool CommandSaveSetting()
        {
            var ans = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNo);
            if (ans == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
               Model.GlMarDefSet lcSet = new GlMarDefSet();
               lcSet.cboSelectionCriteria = cboSelectionCriteria.Text;
                // Position order: 0 dtpTranDt, 1 dtpPOADt, 2 dtpFinUpDt, 3 dtpMktDt, 4
                // dtpPoolCrStartDt, 5 dtpPoolCrEndDt, 6 dtpM2MDt, 7 dtpIlliqDt, 8 dtpSqOffCrDt, 9
                // dtpT3MarCrDt, 10 dtpTplus1Dt, 11 dtpT2dt, 12 dtpT2MinuDt, 13 dtpT1MinuDt, 14
                // dtpT3MinuDt. Example: index 3 is restored into dtpMktDt.
                lcSet.DateSetting = string.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}|{8}|{9}|{10}|{11}|{12}|{13}|{14}", Helper.DateFormat(dtpTranDt), Helper.DateFormat(dtpPOADt), Helper.DateFormat(dtpFinUpDt), Helper.DateFormat(dtpMktDt), Helper.DateFormat(dtpPoolCrStartDt), Helper.DateFormat(dtpPoolCrEndDt), Helper.DateFormat(dtpM2MDt), Helper.DateFormat(dtpIlliqDt), Helper.DateFormat(dtpSqOffCrDt), Helper.DateFormat(dtpT3MarCrDt), Helper.DateFormat(dtpTplus1Dt), Helper.DateFormat(dtpT2dt), Helper.DateFormat(dtpT2MinuDt), Helper.DateFormat(dtpT1MinuDt), Helper.DateFormat(dtpT3MinuDt));
                // The bytes are later read back with ServerSerialization.Client.Deserialize and
                // cast to GlMarDefSet in loSrv_GetExchangeDetailsCompleted.
                byte[] _SerializedBytes = ServerSerialization.Client.Serialize(lcSet);
                new CommonAsyncMethods().SaveDefSetting("expindfl2368", _SerializedBytes);
                lcSet = null;
                IsLoading = false;
            }
            return true;
        }
        /// <summary>
        /// Sends the transaction date together with the XML file names from Refresh and from the
        /// position calculation. The reply reports success as a boolean.
        /// </summary>
        private bool CommandSave()
        {
            loSrv = ServiceFactory.CreateSystemSupportClient();
            loSrv.globalmarginsaveCompleted += loSrv_globalmarginsaveCompleted;
            loSrv.globalmarginsaveAsync(dtpTranDt.DateTime, tcXmlmarginfile, tcMarginbreakupXmlfile, null);
            return true;
        }
        /// <summary>
        /// Shows a saved or not-saved message depending on the boolean result. Nothing is shown
        /// when ErrorHandle rejects the reply.
        /// </summary>
        void loSrv_globalmarginsaveCompleted(object sender, SystemSupportProxy.globalmarginsaveCompletedEventArgs e)
        {
            loSrv.globalmarginsaveCompleted -= loSrv_globalmarginsaveCompleted;
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (e.Result == true)
                {
                    MessageHelper.Show("Global Margin File Saved Successfully");
                }
                else
                {
                    MessageHelper.Show("Global Margin File has not been Saved ");
                }

            }
        }
        /// <summary>
        /// Getting the Exchange Code from the exchange operation 
        /// </summary>
        private string getExchageCode(string Operation, string SegmentPermit = "D")
        {
            // Returns the CODE of the first row that matches both the operation and the trimmed
            // segment, and an empty string otherwise; the default segment is D. Example:
            // getExchageCode("N", "C") picks the row with OPERATION N and segment C, while
            // getExchageCode("N") looks for segment D.
            if (lExchange.Where(x => x.OPERATION == Operation).FirstOrDefault() != null)
            {
                getExchangemaster lcCode = lExchange.Where(x => x.OPERATION == Operation && x.CSEGMENTPERMITTED.Trim() == SegmentPermit).FirstOrDefault();
                if (lcCode != null)
                    return lcCode.CODE;

            }
            return "";
        }
        /// <summary>
        /// Same lookup as getExchageCode, but returns the row's FileDirectry, which holds the
        /// uploaded file name. Callers treat a blank result as "no file" and then send an empty
        /// code for that exchange.
        /// </summary>
        private string getExchageFile(string Operation, string SegmentPermit = "D")
        {
            if (lExchange.Where(x => x.OPERATION == Operation).FirstOrDefault() != null)
            {
                getExchangemaster lcCode = lExchange.Where(x => x.OPERATION == Operation && x.CSEGMENTPERMITTED.Trim() == SegmentPermit).FirstOrDefault();
                if (lcCode != null)
                    return lcCode.FileDirectry;

            }
            return "";
        }
        /// <summary>
        /// Collects every parameter for the position-based recalculation: exchange codes by
        /// operation, the fifteen date pickers, one integer per named option from
        /// Helper.ComboSelectedItem, and tcXmlmarginfile from the last Refresh. The argument order
        /// must match the proxy's parameter list exactly; many arguments share a type, so a swap
        /// would still compile.
        /// </summary>
        private void globalposmargincalc()
        {
            DateTime tdt = ((DateTime)dtpMktDt.DateTime);
            // Values passed as they stand: lnvarmargin, lcseloginsw, lcCMfileSel and lcxlexportsw
            // are zero, tcbacoper is Oracle and lcexpfilename is empty.
            int lnvarmargin = 0;

            // These codes are looked up whether or not the row has an uploaded file, unlike in
            // CommandExportData.
            string tcexdirnse = getExchageCode("N");
            string tcexdirmcxc = getExchageCode("MC");
            string tcexdirmcxd = getExchageCode("XC");
            string tcexdirbse = getExchageCode("B");


            string tcexdirmcxf = getExchageCode("FX");
            string tcexdirncdx = getExchageCode("M");
            string tcexdirmcom = getExchageCode("A");
            string tcexdirbcom = getExchageCode("X");
            string tcexdir = getExchageCode("Z");
            string tcexdir1 = getExchageCode("E");
            string tcexdirfcm = getExchageCode("FC");
            string tcexdirxocm = getExchageCode("XO");


            // Segment C codes for N and B are sent only when that row has a file name; otherwise
            // an empty code is sent.
            string lcNseCurrDir = getExchageFile("N", "C");
            string lcNseCurrCode = string.IsNullOrWhiteSpace(lcNseCurrDir) ? "" : getExchageCode("N", "C");


            string lcBseCurrDir = getExchageFile("B", "C");
            string lcBseCurrCode = string.IsNullOrWhiteSpace(lcBseCurrDir) ? "" : getExchageCode("B", "C");


            DateTime tdt2 = ((DateTime)dtpIlliqDt.DateTime);
            DateTime ltxndate = ((DateTime)dtpTranDt.DateTime);
            DateTime lfnupdt = ((DateTime)dtpFinUpDt.DateTime);
            DateTime lm2mdt = ((DateTime)dtpM2MDt.DateTime);
            int lcseloginsw = 0;
            // Each flag comes from Helper.ComboSelectedItem for one option name of the criteria
            // combo, so the names must match the entries added in FillData.
            int lcclfin = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Clear Balance");
            string tcbacoper = "Oracle";
            int lcCMfileSel = 0;
            int lcIgnoreLAS = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Ignore LAS Client POA Stock");
            DateTime lPOAdt = ((DateTime)dtpPOADt.DateTime);
            DateTime lcMktCRStDt = ((DateTime)dtpPoolCrStartDt.DateTime);
            DateTime lcMktCREndDt = ((DateTime)dtpPoolCrEndDt.DateTime);
            int lcxlexportsw = 0;
            string lcexpfilename = string.Empty;
            int lcNSFP = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Enable POA Movement");
            int lcFullData = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Entire Clients Details for Front End");
            int lcNewMasterFlg = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Master Stock Position");
            int anbenpool = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Ben To Pool Actual Credit");
            int lnChqBounDebit = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Apply Bounce Debit");
            int lnIgnoreTodaySpan = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Ignore Todays Span");
            DateTime lcSqOffCrDt = ((DateTime)dtpSqOffCrDt.DateTime);
            DateTime tdt_t2 = ((DateTime)dtpT2dt.DateTime);
            int anIncfamilyCrg = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Include Family Credit");
            int anPOASlt = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Personal POA Stocks");
            int anUttpCrg = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Exclude Cash margin A/c");
            int anNMtmCrg = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Net MTM Credit");
            int anStg = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Exclude SEBI Mtf");


            int anComFlag = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Apply Commodity Logic");

            int anIgnoreCusa = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Ignore CUSA Account");
            int lncrgpl = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Pledge Initiate");
            DateTime tdt_t2_min = ((DateTime)dtpT2MinuDt.DateTime);
            int anT1cred = Helper.ComboSelectedItem(this.cboSelectionCriteria, "T1 Credit Enabled");
            DateTime ldtt1 = ((DateTime)dtpT1MinuDt.DateTime);
            DateTime ldtt3 = ((DateTime)dtpT3MinuDt.DateTime);


            int anFullear = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Full Earlypayin Credit");
            int anFoMargCalc = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Exclude Fo Margin A/C");
            int anignorebenflag = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Ignore Margin Benefit Flag");

            // Loading state and timer are stopped again in loSrv_globalposmargincalcCompleted.
            IsLoading = true;
            myFlipper.StartTimer();
            loSrv = ServiceFactory.CreateSystemSupportClient();
            loSrv.globalposmargincalcCompleted += loSrv_globalposmargincalcCompleted;
            loSrv.globalposmargincalcAsync(tdt, lnvarmargin, tcexdirnse, tcexdirmcxc, tcexdirmcxd, tcexdirbse, tdt2,
            ltxndate, lfnupdt, lcseloginsw, tcbacoper, lcCMfileSel, lcIgnoreLAS, lPOAdt, lcMktCRStDt, lcMktCREndDt, tcXmlmarginfile,
            lcxlexportsw, lcexpfilename, lcNSFP, tcexdirncdx, lcFullData, tcexdirmcxf, lcclfin, lcNewMasterFlg, anbenpool,
            lm2mdt, tcexdirmcom, tcexdirbcom, tcexdir, lnChqBounDebit, lcSqOffCrDt, lnIgnoreTodaySpan, anIncfamilyCrg, anPOASlt, anUttpCrg,
            dtpT3MarCrDt.DateTime, anNMtmCrg, anStg, tcexdir1, dtpTplus1Dt.DateTime, anComFlag, tcexdirfcm, tcexdirxocm, anIgnoreCusa, lcBseCurrCode,
            lcNseCurrCode, lncrgpl, tdt_t2, anT1cred, tdt_t2_min, ldtt1, ldtt3, anFullear,
           anFoMargCalc, anignorebenflag, null);
        }
        /// <summary>
        /// The detail grids are cleared before the reply is checked, so a failed run leaves them
        /// empty. On success, fourteen containers are unpacked by fixed index: 0 breakup, 1 finance
        /// balance, 2 margin status, and 3 to 13 the detail grids. Larger lists arrive in separate
        /// result properties.
        /// </summary>
        void loSrv_globalposmargincalcCompleted(object sender, SystemSupportProxy.globalposmargincalcCompletedEventArgs e)
        {
            loSrv.globalposmargincalcCompleted -= loSrv_globalposmargincalcCompleted;
            IsLoading = false;
            myFlipper.StopTimer();
            List<ListContainer> lcCollate;
            #region clean the part
            grLedBal1.ItemsSource = grLedBal2.ItemsSource = grChqBond.ItemsSource = null;
            lcCollate = null;
            grEarPayin.ItemsSource = null;
            grBreakup.ItemsSource = null;
            grAddMarg.ItemsSource = grBTSTCr.ItemsSource = grPeakFinCr.ItemsSource = grPeakStkCr.ItemsSource = grTempPeak.ItemsSource = grSEBICr.ItemsSource = null;
            #endregion
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lcCollate))
            {
                // Records that a position calculation has loaded; this blocks another one from the
                // combo until the next Refresh.
                RefreshClick = true;
                // The indexes must follow the order in which the server fills the container list;
                // a shift would bind data to the wrong grid type.
                _MarBrk = DeCompressor.Execute<List<Model.MarBrk>>(lcCollate.ElementAt(0).ListItem);
                _FinBal = DeCompressor.Execute<List<Model.FinBal>>(lcCollate.ElementAt(1).ListItem);
                _Mtmreport = DeCompressor.Execute<List<Model.Mtmreport>>(lcCollate.ElementAt(2).ListItem);

                grLedBal1.ItemsSource = DeCompressor.Execute<List<Model.MarLedger>>(lcCollate.ElementAt(3).ListItem);
                grLedBal2.ItemsSource = DeCompressor.Execute<List<Model.MarLedger>>(lcCollate.ElementAt(4).ListItem);
                grChqBond.ItemsSource = DeCompressor.Execute<List<Model.MarChqBounce>>(lcCollate.ElementAt(5).ListItem);


                grEarPayin.ItemsSource = DeCompressor.Execute<List<Model.MarEarlyPayIn>>(lcCollate.ElementAt(6).ListItem);
                grBreakup.ItemsSource = DeCompressor.Execute<List<Model.T1DelCr>>(lcCollate.ElementAt(7).ListItem);
                grAddMarg.ItemsSource = DeCompressor.Execute<List<Model.T1DelCr>>(lcCollate.ElementAt(8).ListItem);
                grBTSTCr.ItemsSource = DeCompressor.Execute<List<Model.MargBTST>>(lcCollate.ElementAt(9).ListItem);
                grPeakFinCr.ItemsSource = DeCompressor.Execute<List<Model.MarLedger>>(lcCollate.ElementAt(10).ListItem);
                grPeakStkCr.ItemsSource = DeCompressor.Execute<List<Model.POAStock>>(lcCollate.ElementAt(11).ListItem);
                grTempPeak.ItemsSource = DeCompressor.Execute<List<Model.POAStock>>(lcCollate.ElementAt(12).ListItem);
                grSEBICr.ItemsSource = DeCompressor.Execute<List<Model.POAStock>>(lcCollate.ElementAt(13).ListItem);

                // POA stock arrives as a list of zip parts and is joined by DeSerializeLarge, but
                // only when at least one part is present.
                List<Model.clsZipFile> mPOAStock = null;
                DeCompressor.Execute<List<Model.clsZipFile>>(e.mPOAStock, out mPOAStock);
                if (mPOAStock != null && mPOAStock.Count > 0)
                    _POAStock = DeCompressor.DeSerializeLarge<Model.POAStock>(mPOAStock, true);
                // Collateral, ben-to-pool, collateral II and demat lists come through their own
                // result properties rather than the container list.
                DeCompressor.Execute<List<Model.Collateral>>(e.mCollateral, out _Collateral);
                DeCompressor.Execute<List<Model.BentoPool>>(e.mBentoClient, out _BentoPool);
                DeCompressor.Execute<List<Model.CollateralII>>(e.mCollateralII, out _CollateralII);
                DeCompressor.Execute<List<Model.Demat>>(e.mDemat, out _Demat);
                grMarBrk.ItemsSource = _MarBrk;
                grFinBal.ItemsSource = _FinBal;
                grPOAStk.ItemsSource = _POAStock;
                grColDet.ItemsSource = _Collateral;
                grBenToPool.ItemsSource = _BentoPool;
                grCol2.ItemsSource = _CollateralII;
                grDemShare.ItemsSource = _Demat;
                // From here on grMarStat shows this run's _Mtmreport instead of the Refresh rows.
                // lstGlobalMargin, which the e-mail flow uses, is not changed.
                grMarStat.ItemsSource = _Mtmreport;
                // These two names are used later by the CSV download in CommandExcel and by
                // CommandSave.
                CsvFileName = e.CsvFileName;
                tcMarginbreakupXmlfile = e.vXmlFileName;
            }
        }

        /// <summary>
        /// Sets the Refresh, Excel and Export buttons from the last three flags.
        /// </summary>
        private void BtnEnableDissable(bool Search, bool Refresh, bool Excel, bool Export)
        {
            btnBasic.EnableButton(ButtonType.Refresh, Refresh);
            btnBasic.EnableButton(ButtonType.ExportExcel, Excel);
            btnBasic.EnableButton(ButtonType.Export, Export);

        }
        /// <summary>
        /// Fills the criteria combo with twenty-three option names, sets all fifteen date pickers
        /// to the company system date, and requests the exchange details. The option names are
        /// matched by text in globalposmargincalc, CommandExportData,
        /// cboSelectionCriteria_PopupClosed and AssignSetting, so renaming one here changes what
        /// those lookups find.
        /// </summary>
        private void FillData()
        {
            SelCri = new List<GetMarRiskMonitor>();
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Ignore LAS Client POA Stock" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Clear Balance" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Clearing Member File" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Actual Position" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Entire Clients Details for Front End" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Enable POA Movement" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Master Stock Position" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Ben To Pool Actual Credit" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Apply Bounce Debit" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Ignore Todays Span" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Include Family Credit" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Personal POA Stocks" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Exclude Cash margin A/c" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Net MTM Credit" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Exclude SEBI Mtf" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Include Collateral for MTM" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Apply Commodity Logic" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Ignore CUSA Account" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Pledge Initiate" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "T1 Credit Enabled" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Full Earlypayin Credit" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Exclude Fo Margin A/C" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Ignore Margin Benefit Flag" });

            this.cboSelectionCriteria.ItemsSource = this.SelCri;

            // sysDate is parsed with the en-GB culture as dd/MM/yyyy; any other form makes
            // ParseExact throw FormatException here.
            this.dtpFinUpDt.EditValue = this.dtpIlliqDt.EditValue = this.dtpMktDt.EditValue = this.dtpPOADt.EditValue = this.dtpPoolCrEndDt.EditValue = this.dtpPoolCrStartDt.EditValue = this.dtpTranDt.EditValue = this.dtpT3MarCrDt.EditValue = this.dtpM2MDt.EditValue = this.dtpSqOffCrDt.EditValue = this.dtpTplus1Dt.EditValue = this.dtpT2dt.EditValue = this.dtpT2MinuDt.EditValue = this.dtpT1MinuDt.EditValue = this.dtpT3MinuDt.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            loSrv = ServiceFactory.CreateSystemSupportClient();
            loSrv.GetExchangeDetailsCompleted += new EventHandler<SystemSupportProxy.GetExchangeDetailsCompletedEventArgs>(loSrv_GetExchangeDetailsCompleted);
            // A null user state tells loSrv_GetExchangeDetailsCompleted that this is the initial
            // load, so it binds the exchange grid.
            loSrv.GetExchangeDetailsAsync(dtpTranDt.DateTime, "expindfl2368", null);
            // Cleared by loSrv_GetExchangeDetailsCompleted.
            IsLoading = true;
        }


        /// <summary>
        /// Restores saved defaults; a null setting means nothing was saved. Criteria names are
        /// split on ';', and each name that matches a SelCri entry after trimming is added to the
        /// current selection without clearing it; unknown names are skipped.
        /// </summary>
        private void AssignSetting(Model.GlMarDefSet _GlMarDefSet)
        {
            if (_GlMarDefSet == null)
                return;
            var arrTree = _GlMarDefSet.cboSelectionCriteria.Split(';');
            foreach (var item in arrTree)
            {
                GetMarRiskMonitor glMarDef = SelCri.Where(x => x.Criteria.Trim() == item.Trim()).FirstOrDefault();
                if (glMarDef != null)
                    cboSelectionCriteria.SelectedItems.Add(glMarDef);
            }

            // With fewer than ten parts no date is restored. Dates start at index 1, so the
            // transaction date at index 0 is never overwritten, and indexes 11 to 14 are applied
            // only when present. Example: a 12-part string restores up to dtpT2dt and leaves the
            // three "Minu" pickers unchanged.
            String[] oArrDate = _GlMarDefSet.DateSetting.Split('|');
            if (!(oArrDate.Count() < 10))
            {
                Helper.DateAssign(dtpPOADt, oArrDate[1]);
                Helper.DateAssign(dtpFinUpDt, oArrDate[2]);
                Helper.DateAssign(dtpMktDt, oArrDate[3]);
                Helper.DateAssign(dtpPoolCrStartDt, oArrDate[4]);
                Helper.DateAssign(dtpPoolCrEndDt, oArrDate[5]);
                Helper.DateAssign(dtpM2MDt, oArrDate[6]);
                Helper.DateAssign(dtpIlliqDt, oArrDate[7]);
                Helper.DateAssign(dtpSqOffCrDt, oArrDate[8]);
                Helper.DateAssign(dtpT3MarCrDt, oArrDate[9]);
                Helper.DateAssign(dtpTplus1Dt, oArrDate[10]);
                if (oArrDate.Count() > 11)
                    Helper.DateAssign(dtpT2dt, oArrDate[11]);
                if (oArrDate.Count() > 12)
                    Helper.DateAssign(dtpT2MinuDt, oArrDate[12]);
                if (oArrDate.Count() > 13)
                    Helper.DateAssign(dtpT1MinuDt, oArrDate[13]);
                if (oArrDate.Count() > 14)
                    Helper.DateAssign(dtpT3MinuDt, oArrDate[14]);
            }

        }

        /// <summary>
        /// Handles both the initial load (null user state) and a date change (non-empty user
        /// state). Only the initial load rebinds lExchange and the exchange grid, makes CFileName
        /// editable, and enables Refresh when any row already has a file name. In both cases a
        /// second container that is present and not null is applied as saved settings.
        /// </summary>
        void loSrv_GetExchangeDetailsCompleted(object sender, SystemSupportProxy.GetExchangeDetailsCompletedEventArgs e)
        {
            loSrv.GetExchangeDetailsCompleted -= loSrv_GetExchangeDetailsCompleted;
            IsLoading = false;
            List<ListContainer> lcCollate = null;


            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lcCollate, true))
            {
                if (String.IsNullOrWhiteSpace(Convert.ToString(e.UserState)))
                {
                    lExchange = DeCompressor.Execute<List<getExchangemaster>>(lcCollate.ElementAt(0).ListItem);
                    grdExchDet.ItemsSource = lExchange;
                    CFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    if (lExchange.Where(x => !String.IsNullOrWhiteSpace(x.FileDirectry)).Count() > 0)
                        BtnEnableDissable(false, true, false, false);
                }
                // The settings container is optional; without it the combo and dates keep their
                // current values.
                if (lcCollate.Count() > 1 && lcCollate.ElementAt(1) != null && lcCollate.ElementAt(1).ListItem != null)
                {
                    AssignSetting(ServerSerialization.Client.Deserialize(lcCollate.ElementAt(1).ListItem) as Model.GlMarDefSet);
                }

            }
        }
        /// <summary>
        /// Handles a getExchangefilename reply: clears loading and unsubscribes, then walks the
        /// returned rows when ErrorHandle and Execute both succeed, and shows the message of
        /// e.Error otherwise. Exceptions are written to the error log.
        /// </summary>
        void loSrv_getExchangefilenameCompleted(object sender, SystemSupportProxy.getExchangefilenameCompletedEvenArgs e)
        {
            IsLoading = false;
            loSrv.getExchangefilenameCompleted -= loSrv_getExchangefilenameCompleted;
            try
            {
                List<getExchangemaster> lResult = new List<getExchangemaster>();
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<getExchangemaster>>(e.Result, e.Error, out lResult))
                {
                    if (lResult != null && lResult.Count > 0)
                    {
                        foreach (var item in lResult)
                        {

                            if (!string.IsNullOrWhiteSpace(item.CSEGMENTPERMITTED.Trim()))
                            {
                                if (!File.Exists(item.CSEGMENTPERMITTED))
                                {
                                }
                            }
                        }

                    }
                }
                else
                {
                    MessageHelper.Show(e.Error.Message);
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Chooses a column layout for a per-table export grid from its table name and hands six
        /// parallel '|'-separated strings to SearchBox.Generate. Position i in every string
        /// describes the same column, so a new column must be added to all six at the same place.
        /// Names without a branch, such as tblNsefo and tblNsecurfo, get the default sixteen-column
        /// layout.
        /// </summary>
        private void GridColumnGeneratorGrid(GridControl loGrid, string lctblname)
        {
            string cols = "Client code|Terminal code|Client name|Span Margin|Premium Amount|Exposure Margin|MTM Loss|Delivery Margin|Peak Margin|Margin Collected|Other Collected|Peak Margin Collected|Margin Shortage|Upfront Shortage|Other Shortage|Peak Shortage";
            string colWidth = "100|90|150|90|90|90|90|90|90|90|90|90|90|90|90|90";
            string colType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
            string colName = "CCLIENTCODE|CTERMCODE|CCLINAME|NSPANMAR|NBUYPREM|NEXPVALUE|NMTMLOSS|NDELIVERYMARGIN|NPEAKMARGIN|NMARCOLECT|NOTHCOLLECT|NPEAKCOLLECT|NMARGINSHORTAGE|NUPFRONTSHORT|NOTHERSHORT|NPEAKSHORTAGE";
            string colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            string colBlank = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            // The three commodity tables share one fifteen-column layout; tblNcdxcomfo differs
            // only in its field names.
            if (lctblname == "tblMcxcomfo" || lctblname == "tblNcdxcomfo" || lctblname == "tblIcexcomfo")
            {
                cols = "Client code|Terminal code|Client name|Initial Margin|MTM Margin|Other Margin|Peak Margin|Initial Margin Coll|MTM Collected|Other Collected|Peak collected|Margin Shortage|Upfront Shortage|Other Shortage|Peak Shortage";
                colWidth = "100|90|150|90|90|90|90|90|90|90|90|90|90|90|90";
                colType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                colName = "CCLIENTCODE|CTERMCODE|CCLINAME|NINITIALMARGIN|NMTMMARGIN|NOTHERMARGIN|NPEAKMARGIN|NIMCOLL|NMTMCOLL|NOTHCOLLECT|NPEAKCOLLECT|NMARGINSHORTAGE|NUPFRONTSHORT|NOTHERSHORT|NPEAKSHORTAGE";

                if (lctblname == "tblNcdxcomfo")
                    colName = "CCLIENTCODE|CTERMCODE|CCLINAME|NINITMARG|NMTMVALUE|NOTHMARGIN|NPEAKMARGIN|NIMCOLL|NMTMCOLL|NOTHCOLLECT|NPEAKCOLLECT|NMARGINSHORTAGE|NUPFRONTSHORT|NOTHERSHORT|NPEAKSHORTAGE";

                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            else if (lctblname == "tblNsecash")
            {
                // The two cash layouts put the terminal code first and bind CCLICODE rather than
                // CCLIENTCODE for the client.
                cols = "Terminal code|Client code|Client name|Var Margin|Exposure Margin|Minimum Margin|Additional Margin|MTM Loss|Total Margin|Peak Margin|Margin Collected|Other Collected|Peak Collection|Margin Shortage|Upfront Shortage|Other Shortage|Peak Shortage";
                colWidth = "90|100|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                colType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                colName = "CTERMCODE|CCLICODE|CCLINAME|NINITMARG|NEXPVALUE|NMINIMUMMARGIN|NADDITIONALMARGIN|NMTMLOSS|NTOTALMARGIN|NPEAKMARGIN|NMARCOLECT|NOTHCOLLECT|NPEAKCOLLECT|NMARGINSHORTAGE|NUPFRONTSHORT|NOTHERSHORT|NPEAKSHORTAGE";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            else if (lctblname == "tblBsecash")
            {
                cols = "Terminal code|Client code|Client name|Var Margin|Exposure Margin|Minimum Margin|Additional Margin|MTM Loss|Total Margin @ Minimum|Total Margin|Peak Margin|Margin Collected|Other Collected|Peak Collection|Margin Shortage|Upfront Shortage|Other Shortage|Peak Shortage";
                colWidth = "90|100|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                colType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                colName = "CTERMCODE|CCLICODE|CCLINAME|NINITMARG|NEXPVALUE|NMINIMUMMARGIN|NADDITIONALMARGIN|NMTMLOSS|NTOTALMINMARGIN|NTOTALMARGIN|NPEAKMARGIN|NMARCOLECT|NOTHCOLLECT|NPEAKCOLLECT|NMARGINSHORTAGE|NUPFRONTSHORT|NOTHERSHORT|NPEAKSHORTAGE";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            else if (lctblname == "tblBsecomfo")
            {
                colName = "CTERMCODE|CCLIENTCODE|CCLINAME|NINITIALMARGIN|NOTHERMARGIN|NMTMMARGIN|NTOTMARGIN|NPEAKMARGIN|NIMCOLL|NMTMCOLL|NOTHCOLL|NMARCOLLECT|NUPFRONTSHORT|NOTHERSHORT|NPEAKCOLLECT";
                cols = "Terminalcode|Client Code|Client name|Initial Margin|Other Margin|MTM Margin|Total Margin|Peak Margin|Initial Collection|MTM Collection|Other Collection|Total Collection|Upfront Shortage|Other Shortage|Peak Collection";
                colWidth = "90|90|150|90|90|90|90|90|90|90|90|90|90|90|90";
                colType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            else if (lctblname == "tblBsefo")
            {
                // The Act Indication and Client Name columns are marked N in colvisible and N in
                // colBlank.
                colName = "CCLIENTCODE|CTERMCODE|NSPANMAR|NEXPVALUE|NBUYPREM|NMTMVALUE|NFINALMAR|NINITMARG|CACIND|CCLINAME|NMARCOLECT|NMTMLOSS|NDELIVERYMARGIN|NOTHCOLLECT|NPEAKMARGIN|NPEAKCOLLECT|NPEAKSHORTAGE|NMARGINSHORTAGE|NUPFRONTSHORT|NOTHERSHORT";

                cols = "Client code|Terminal code|Span Margin|Exposure Margin|Premium Amount|MTM Value|Final Margin|Init. Margin|Act Indication|Client Name|Margin Collected|MTM Loss|Delivery Margin|Other Collect|Peak Margin|Peak Collect|Peak Shortage|Margin Shortage|Upfront Shortage|Other Shortage";
                colWidth = "90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                colType = "C|C|N2|N2|N2|N2|N2|N2|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            else if (lctblname == "tblBsecurfo")
            {
                colName = "CCLIENTCODE|CTERMCODE|NSPANMAR|NEXPVALUE|NBUYPREM|NMTMVALUE|NFINALMAR|CACIND|CCLINAME|NMARCOLECT|NMTMLOSS|NDELIVERYMARGIN|NOTHCOLLECT|NPEAKMARGIN|NPEAKCOLLECT|NPEAKSHORTAGE|NMARGINSHORTAGE|NUPFRONTSHORT|NOTHERSHORT";

                cols = "Client code|Terminal code|Span Margin|Exposure Margin|Premium Amount|MTM Value|Final Margin|Act Indication|Client Name|Margin Collected|MTM Loss|Delivery Margin|Other Collect|Peak Margin|Peak Collect|Peak Shortage|Margin Shortage|Upfront Shortage|Other Shortage";
                colWidth = "90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                colType = "C|C|N2|N2|N2|N2|N2|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            else if (lctblname == "tblNsecomfo")
            {
                // The first column here binds CMG13DATE instead of a terminal code.
                cols = "MG13 Date|Client Code|Client name|Initial Margin|Other Margin|MTM Margin|Total Margin|Peak Margin|Delivery Margin|Prem Margin|MTM Loss|Other Collection|Total Collection|Upfront Shortage|Other Shortage|Peak Collection";
                colName = "CMG13DATE|CCLIENTCODE|CCLINAME|NINITMARG|NOTHMARGIN|NMTMMARGIN|NTOTMARGIN|NPEAKMARGIN|NDELIVERYMARGIN|NPREMMARG|NMTMLOSS|NOTHCOLLECT|NMARCOLECT|NUPFRONTSHORT|NOTHERSHORT|NPEAKCOLLECT";

                colWidth = "100|90|150|90|90|90|90|90|90|90|90|90|90|90|90|90";
                colType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }

            // A new SearchBox is created for each call and disposed by the using block after
            // Generate; the field still references it afterwards.
            grdColumnGenerate = new SearchBox();
            using (grdColumnGenerate)
            {

                grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, loGrid, "", false);
            }
        }
        /// <summary>
        /// Applies the POA stock layout to any grid. It is used both for grPOAStk and for each
        /// sheet grid that CommandExcel builds, so the screen and the workbook show the same
        /// columns.
        /// </summary>
        private void PoaStkGrid(GridControl loGrid)
        {
            string cols = "Client Code|Client Name|Scrip Code|Security Name|ISIN Code|Quantity|Free POA Qty|Valuation|Market Rate|Total Value|Free POA Value|Branch|Family|Sub Code|Terminal|Sub Family|Dealer|Teamleader|Introducer|Enable Exchange Margin Rules";
            string colWidth = "90|200|90|200|80|80|80|80|80|80|80|70|70|70|70|70|70|70|70|70";
            string colType = "C|C|C|C|C|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C";
            string colName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CISINCODE|NPOAQTY|NFREEPOAQTY|NVALFACTOR|NMARKETRATE|POAVALUE|FREEPOAVALUE|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CENABLEEXCHANGEMARGINRULES";
            string colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
            string colBlank = "N|N|N|N|N|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
            grdColumnGenerate = new SearchBox();
            using (grdColumnGenerate)
            {
                grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, loGrid, "", false);
            }
        }
        /// <summary>
        /// Builds the columns of every fixed grid once at load. The six layout variables are
        /// reassigned between grids, so each block must set all six before its Generate call. The
        /// three ledger grids reuse one layout set once. An exception is logged and stops the
        /// remaining grids from getting columns.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                string cols = "Txn Date|Client Code|Client Name|Nse Cash Margin|Bse Cash Margin|Nse Margin|Nse Minimum Margin|Nse Additional Margin|Nse Currency|Caltatra Currency|Bse Margin|Bse Minimum Margin|Bse Additional Margin|Caltatra Der Margin|NMCE Margin|NCDX Mar|Caltatra Comm Mar|NMCE Comm Mar.|BSE Comm Mar.|NSE Comm Mar.|ICEX Mar|Bse Currency|Span Margin|Nse MTM|Bse Cash MTM|NMCE MTM|ICEX MTM|NSE COM MTM|BSE COM MTM|Fin. Dr Cr|Net + Premium|Initial Margin|Exposure Val|Margin Collected|MTM Credit|T+2 Mtm Credit|Total Margin Collected|NSE Cash Coll.|BSE Cash Coll.|NSE Mar. Coll.|NSE Curr Mar. Coll.|CALTATRA Curr Mar. Coll.|BSE Mar. Coll.|CALTATRA CAP Mar. Coll.|BSE Curr Mar. Coll.|BSE Comm Mar Coll.|NSE Comm Mar Coll.|CALTATRA Comm Mar Coll.|NCDX Mar Coll.|NMCE Mar Coll.|ICEX Mar Coll.|Family Credit|Additional Margin|Del. Margin|NSE Peak Margin|NSE Curr  Peak Margin|BSEF Peak Margin|BSE Curr  Peak Margin|NSE Cash  Peak Margin|BSE Cash  Peak Margin|MCDX Peak Margin|NCDX Peak Margin|BCOM  Peak Margin|NCOM Peak Margin|ICEX Peak Margin|NSE  Peak Margin Coll|NSE Curr  Peak Margin Coll|BSEF  Peak Margin Coll|BSE Curr  Peak Margin Coll|NSE Cash  Peak Margin Coll|BSE Cash  Peak Margin Coll|MCDX Peak Margin Coll|NCDX Peak Margin Coll|BCOM Peak Margin Coll|NCOM  Peak Margin Coll|ICEX Peak Margin Coll|Peak Payment Cr.|Peak Stock Cr.|T1 Del. Cr.|Sebi MTF Credit| Total Peak Margin|Peak Collection|Peak Shortage|Other Shortage|Total Shortage|MTM Loss";

                string colWidth = "90|90|250|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                string colType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";

                string colName = "CMTMDATE|CCLIENTCODE|CCLINAME|NNSECASHMARGIN|NBSECASHMARGIN|NNSEMARGIN|NNSEMINIMUMMARGIN|NNSEADDITIONALMARGIN|NNSECURMAR|NMCXCURMAR|NBSEFMAR|NBSEMINIMUMMARGIN|NBSEADDITIONALMARGIN|NMCXCAPMAR|NNMCEMARGIN|NNCDXMARGIN|NMCXCOMMARGIN|NNMCEMARGINCOLL|NBSECOMMAR|NNSECOMMAR|NICEXMARGIN|NBSECURMAR|NSPANMAR|NNSECASHMTM|NBSECASHMTM|NNMCEMTM|NICEXMTM|NNCOMMTM|NBCOMMTM|NFINANCIALDRCR|NBUYPREM|NINITMARG|NEXPVALUE|NMARCOLECT|NOTHCOLLECT|NOTHCOLLECTPLUS2|NTOTALCOLLECTION|NNSECASHMARGINCOLL|NBSECASHMARGINCOLL|NNSEMARGINCOLL|NNSECURMARCOLL|NMCXCURMARCOLL|NBSEFMARCOLL|NMCXCAPMARCOLL|NBSECURMARCOLL|NBSECOMMARCOLL|NNSECOMMARCOLL|NMCXCOMMARGINCOLL|NNCDXMARGINCOLL|NNMCEMARGINCOLL|NICEXMARGINCOLL|NFAMILYCREDIT|NADDITIONALMARGIN|NDELIVERYMARGIN|NNSEPEAKMARGIN|NNSECURPEAKMARGIN|NBSEFPEAKMARGIN|NBSECURPEAKMARGIN|NNSECASHPEAKMARGIN|NBSECASHPEAKMARGIN|NMCDXPEAKMARGIN|NNCDXPEAKMARGIN|NBCOMPEAKMARGIN|NNCOMPEAKMARGIN|NICEXPEAKMARGIN|NNSEPEAKMARGINCOLL|NNSECURPEAKMARGINCOLL|NBSEFPEAKMARGINCOLL|NBSECURPEAKMARGINCOLL|NNSECASHPEAKMARGINCOLL|NBSECASHPEAKMARGINCOLL|NMCDXPEAKMARGINCOLL|NNCDXPEAKMARGINCOLL|NBCOMPEAKMARGINCOLL|NNCOMPEAKMARGINCOLL|NICEXPEAKMARGINCOLL|NPEAKPAYMENTCREDIT|NPEAKSTOCKCREDIT|NT1DELCREDIT|NSEBIMTFCREDIT|NPEAKMARGIN|NPEAKMARGINCOLL|NPEAKMARGINSHORTAGE|NOTHERSHORT|NTOTALSHORTAGE|NMTMLOSS";

                string colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                string colBlank = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                // Margin status layout for grMarStat, which shows both the Refresh rows and the
                // position-calculation rows.
                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grMarStat, "", false);
                }

                // Margin breakup layout for grMarBrk, bound to _MarBrk from the position
                // calculation.
                cols = "Client Code|Client Name|Finance Dr-Cr|MTM Credit|MTM 2 Plus Credit|Early Payin|EP Additional Credit|SEBI MTF Credit|Peak Payment credit|Peak Stock credit|Margin  Dr-Cr|Premium Cr|Span Margin|Collateral - I|Collateral - II|BenToPool Stock|Snap 1 Peak Margin|Snap Min Credit|T1 Del Credit|POA Stocks|Free POA Stocks|Demat Stocks|Final  Dr-Cr|Branch |Family|Sub Code|Terminal|Sub Family|Dealer|Teamleader|Introducer|Relationship|Post MTM Account|C/F Charge|Other Coll.|Total Stock|Ex Margin|Family Ex Margin|Family Excess Cr.|Family Total Margin|Future Receipts|Exchange Total Margin";

                colWidth = "90|200|90|90|90|90|80|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|60|60|60|60|60|60|60|60|60|80|80|80|80|80|80|80|80|80|80|80";
                colType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                colName = "CCLIENTCODE|CCLIENTNAME|NFINANCIALDRCR|NMTMCREDIT|NMTM2PLUS2CREDIT|NEARLYAMOUNT|NADDITIONALAMOUNT|NSEBIMTFCREDIT|NPEAKPAYMENTCREDIT|NPEAKSTOCKVALUE|NMARGINDRCR|NPREMIUMCR|NSPANMARGIN|NESTVALUE|NCOLLVALUE|NDEMATSTOCKS|NSNAP1PEAKMARGIN|NMINCREDIT|NT1DELCREDIT|NPOASTOCKS|nFreePoastocks|NBENSTOCKS|NTOTALMARGIN|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CPOSTMARGINTOMARGINACCOUNT|CCHARGECF|NOTHVALUE|NTOTALSTOCKS|NEXMARGIN|NFAMILYEXMARGIN|NFAMILYEXCESSCREDIT|NFAMILYTOTALMARGIN|NFUTURERECEIPTS|NTOTALEXCHANGEMARGIN";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";
                colBlank = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N|Y";
                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grMarBrk, "", false);
                }

                // Finance balance layout for grFinBal; the last column shows the bounced cheque
                // debit.
                cols = "Client Code|Client Name|Finance Dr-Cr|Nse Dr-Cr|Bse Dr-Cr|Bsef Dr-Cr|Bse Curr Dr-Cr|NSEC Dr-Cr|MCXC Dr-Cr|MCXD Dr-Cr|NSEF Dr-Cr|Other Dr-Cr|Branch |Family|Sub Code|Terminal|Sub Family|Dealer|Teamleader|Introducer|Bounced Cq. Dr.";
                colWidth = "80|150|80|80|80|80|80|80|80|80|80|80|50|70|70|70|70|70|70|70|70";
                colType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|N2";
                colName = "CCLIENTCODE|CCLIENTNAME|NNETFIGURE|NNSEAMOUNT|NBSEAMOUNT|NBSEFAMOUNT|NBSECURAMOUNT|NNSECURAMOUNT|NMCXCURAMOUNT|NMCXCAPAMOUNT|NNSEFOAMOUNT|NOTHERAMOUNT|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|NCRAMOUNT";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y";
                colBlank = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y";

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grFinBal, "", false);
                }

                PoaStkGrid(grPOAStk);

                // Ben-to-pool layout. It binds CLIENTOCODE for the client and NDEMVALUE for the
                // total value.
                cols = "Client Code|Client Name|Scrip Code|Security Name|ISIN Code|Quantity|Valuation|Market Rate|Total Value|Branch|Family|Sub Code|Terminal|Sub Family|Dealer|Teamleader|Introducer";
                colWidth = "90|200|90|200|80|80|80|80|80|60|70|70|70|70|70|70|70";
                colType = "C|C|C|C|C|N2|N2|N2|N2|C|C|C|C|C|C|C|C";
                colName = "CLIENTOCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CISINCODE|NQUANTITY|NVALFACTOR|NMARKETRATE|NDEMVALUE|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                colBlank = "N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N";

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grBenToPool, "", false);
                }


                // Collateral II layout. It adds Hair Cut and Collateral Value, and hides Valuation
                // and Total Value.
                cols = "Client Code|Client Name|Scrip Code|Security Name|ISIN Code|Quantity|Valuation|Market Rate|Total Value|Branch|Family|Sub Code|Terminal|Sub Family|Dealer|Teamleader|Introducer|Hair Cut|Collateral Value";
                colWidth = "90|200|90|200|80|80|80|80|80|60|70|70|70|70|70|70|70|70|70";
                colType = "C|C|C|C|C|N2|N2|N2|N2|C|C|C|C|C|C|C|C|N2|N2";
                colName = "OOWNCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CISINCODE|NCOLLQTY|NVALFACTOR|NMARKETRATE|BENVALUE|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|NHAIRCUT|NCOLLATERALVALUE";
                colvisible = "Y|Y|Y|Y|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|Y|Y";
                colBlank = "N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y";

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grCol2, "", false);
                }

                // Demat layout; same fields as the collateral II layout without the last two
                // columns.
                cols = "Client Code|Client Name|Scrip Code|Security Name|ISIN Code|Quantity|Valuation|Market Rate|Total Value|Branch|Family|Sub Code|Terminal|Sub Family|Dealer|Teamleader|Introducer";
                colWidth = "90|200|90|200|80|80|80|80|80|60|70|70|70|70|70|70|70";
                colType = "C|C|C|C|C|N2|N2|N2|N2|C|C|C|C|C|C|C|C";
                colName = "OOWNCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CISINCODE|NCOLLQTY|NVALFACTOR|NMARKETRATE|BENVALUE|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                colBlank = "N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N";

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grDemShare, "", false);
                }


                // Collateral detail layout, including instrument, bank and expiry fields.
                cols = "Date|Client Code|Client Name|Type Of Instrument|Instrument No|Issue Date|Collateral Value|Expiry Date|Issue Bank|Est. Valuation|Remarks|Branch|Family|Sub Code|Terminal|Sub Family|Dealer|Teamleader|Introducer|Cash Equival";
                colWidth = "90|90|200|100|100|90|100|90|150|100|200|60|70|70|70|70|70|70|70|70";
                colType = "C|C|C|C|C|C|N2|C|C|N2|C|C|C|C|C|C|C|C|C|C";
                colName = "DCOLRECDATE|OOWNCODE|CCLIENTNAME|CINSTRUMENTTYPE|CINSTNUMBER|DINSTDATE|NCOLLVALUE|DEXPIRYDATE|CISSUEBANK|NESTVALUE|CCOLLATERALREMARKS|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CCASHEQUIVAL";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
                colBlank = "N|N|N|N|N|N|Y|N|N|Y|N|N|N|N|N|N|N|N|N|N";

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grColDet, "", false);
                }

                // Ledger layout, applied unchanged to grLedBal1, grLedBal2 and grPeakFinCr below.
                colName = "DDTOFTRAN|CVOUCHER|CBANKCODE|CCHEQUE|CEXCHANGE|CBOOKTYPE|NVALLAN|DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CDESCRIPT|NDAMOUNT|NCAMOUNT|NDRRUNNING|NCRRUNNING|NRUNNINGBALANCE|CBOOKTYPECODE|CSPECIAL|NBANKRECO|NPRODUCTCODE|CBRANCHCODE|NENTRYCODE|CDRCR|NVCNUMBER";
                cols = "Voucher Date|Voucher #|Bank Code|Cheque #|Exchange|Booktype|Settlement|Transaction Date|Client Code|Client Name|Description|Debit Amount|Credit Amout|Dr Running|Cr Running|Running Balance|Booktype Code|Special|Bank Reco|Product|Branch Code|Entry Code|DrCr|VC Number";
                colWidth = "90|100|80|70|60|100|80|100|100|150|200|90|90|90|90|90|50|50|60|60|60|60|40|80";

                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                colBlank = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";

                colType = "D|C|C|C|C|C|N0|D|C|C|C|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C";

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grLedBal1, "", false);
                }

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grLedBal2, "", false);
                }

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grPeakFinCr, "", false);
                }

                // Cheque bounce layout for grChqBond; most grouping columns are hidden.
                colName = "CCLIENTCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CCLIENTNAME|NFINCRAMOUNT|NCRAMOUNT";

                cols = "Client Code|Family|Sub Code|Terminal|Sub Family|Dealer |Teamleader|Introducer|Client Name|Final Cr|Credit Amt";
                colWidth = "100|90|90|90|90|90|90|90|200|100|100";
                colvisible = "Y|N|N|N|N|N|N|N|Y|Y|Y";
                colBlank = "N|N|N|N|N|N|N|N|N|Y|Y";
                colType = "C|C|C|C|C|C|C|C|C|N2|N2";

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grChqBond, "", false);
                }

                // Early pay-in layout. Quantity is the one column in this file given type N3.
                colName = "CEXCHCODE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|NSETTLEMENTNO|NQUANTITY|NAVGRATE|NAMOUNT";
                cols = "Exch|Client Code|Client Name|Branch|Family|Subcode|Terminal|Sub Family|Dealer|Team Leader|Introducer|Scrip Code|Scrip Name|ISIN Code|Settlement|Quantity|Avg. Rate|Amount";
                colWidth = "70|100|250|90|90|90|90|90|90|90|90|100|250|100|90|100|100|100";
                colvisible = "Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y";
                colType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N3|N2|N2";

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grEarPayin, "", false);
                }

                // Layout for grBreakup, bound to the T1DelCr list at index 7.
                colType = "C|C|C|C|C|N2|N2|N2|N2|N2";
                cols = "Client code|Client Name|Scrip Code|Scrip Name|ISIN Code|Quantity|Payin Qty|Net Quantity|Total Margin|Demat Value";
                colWidth = "100|200|100|200|100|90|90|90|90|90";
                colName = "OOWNCODE|CCLIENTNAME|COMPCODE|CSCRIPNAME|CISINCODE|NQUANTITY|NEARLYPAYINQTY|NNETQUANTITY|NTOTALMARGIN|DEMVALUE";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|N|N|Y|Y|Y|Y|Y";

                // Without braces, the using covers only the Generate call.
                using (grdColumnGenerate = new SearchBox())
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grBreakup, "", false);

                // Additional margin layout for grAddMarg, which binds the same T1DelCr row type at
                // index 8.
                colName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CISINCODE|NADDITIONALMARGIN|NQUANTITY|NVOLUME|NADDIMARGIN";

                cols = "Client code|Client Name|Scrip Code|Scrip Name|ISIN Code|Margin Per.|Quantity|Volume|Additional Margin";
                colWidth = "100|200|100|200|100|90|90|90|90";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|N|N|Y|Y|Y|Y";
                colType = "C|C|C|C|C|N2|N2|N2|N2";

                using (grdColumnGenerate = new SearchBox())
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grAddMarg, "", false);

                // BTST credit layout, including buy and sell quantities and values plus profit or
                // loss.
                colName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CSCRIPCODE|CSCRIPNAME|NBUYQTY|NSELLQTY|NTDAYBUYVALUE|NTDAYSELLVALUE|NPROFITLOSS";
                cols = "Client Code|Client Name|Branch|Family|Sub Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer|Scrip Code|Scrip Name|Buy Qty|Sell Qty|Buy Value|Sell Value|Profit Loss";
                colWidth = "90|150|70|80|80|80|80|80|80|80|90|150|90|90|100|100|100";
                colvisible = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                colType = "C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";
                using (grdColumnGenerate = new SearchBox())
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grBTSTCr, "", false);

                // Peak stock credit layout for grPeakStkCr.
                cols = "Client Code|Client Name|Scrip Code|Security Name|ISIN Code|Pre-Credit Qty|Early Payin Qty|Peak Cr Qty|Valuation|Market Rate|Pre-Stock Value|Early Payin Value|Total Peak Stock Value";

                colWidth = "90|200|90|200|100|80|80|80|80|80|80|80|80";
                colType = "C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2";
                colName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CISINCODE|NPRECREDITQTY|NEPCREDITQTY|NCREDITQTY|NVALFACTOR|NMARKETRATE|NPRESTOCKVALUE|NEARLYDEDUCT|NSTOCKVALUE";
                colvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y";

                using (grdColumnGenerate = new SearchBox())
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grPeakStkCr, "", false);

                // Layout for grTempPeak, with T-1 and T-2 values, the first snapshot peak margin
                // and the snapshot minimum credit.
                colName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|NTOTALVALUE|NTMIN1COLL|NTMIN2COLL|NPEAKMARGIN|NMINCREDIT";
                cols = "Client Code|Client Name|Branch|Family|Sub Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer|T-2 Buy Value|T-1 Margin Coll|T-2 Margin Coll|1st Snap Peak Margin|Snap Min Credit";
                colWidth = "90|150|70|80|80|80|80|80|80|80|90|90|100|100|100";
                colvisible = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                colBlank = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                colType = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";

                using (grdColumnGenerate = new SearchBox())
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grTempPeak, "", false);

                // SEBI MTF layout for grSEBICr, the last grid set up here.
                colName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|NSEBIMTFPOSITION|NSEBIMFFINANCE|NSEBIMTFSTOCK|NNETFIG";
                cols = "Client Code|Client Name|Branch|Family|Sub Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer|SEBI MTF Position|SEBI MTF Finance|SEBI MTF Stock|SEBI MTF Net Figure";
                colWidth = "90|150|70|80|80|80|80|80|80|80|90|90|100|100";
                colvisible = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                colBlank = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                colType = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";

                using (grdColumnGenerate = new SearchBox())
                    grdColumnGenerate.Generate(cols, colName, colvisible, colWidth, colType, colBlank, grSEBICr, "", false);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Uploads a chosen file through the upload control that matches the clicked button's Name,
        /// and stores the returned short name in that exchange's file-name field. IsLoading is set
        /// before the upload and cleared by UploadProgressBar_FileUploadCompleted or
        /// UploadProgressBar_UploadError.
        /// </summary>
        private void btn_Click(object sender, RoutedEventArgs e)
        {

            var _openFile = new Microsoft.Win32.OpenFileDialog { Filter = "All files (*.*)|*.*", Multiselect = false };
            if (_openFile.ShowDialog() == true)
            {
                this.IsLoading = true;
                // The sender is cast to ContentControl to read its Name, so only buttons with one
                // of these names upload a file.
                switch (((System.Windows.Controls.ContentControl)sender).Name)
                {
                    case "btnNSE":
                        FileNameNSEF = this.UploadFile(new FileInfo(_openFile.FileName), _openFile.FileName, UploadNSE);
                        break;
                    case "btnNSEC":
                        FileNameNSEC = this.UploadFile(new FileInfo(_openFile.FileName), "test", UploadNSEC);
                        break;
                    case "btnMCXC":
                        FileNameMCXC = this.UploadFile(new FileInfo(_openFile.FileName), "test", UploadMCXC);
                        break;
                    case "btnBSE":
                        FileNameBSEF = this.UploadFile(new FileInfo(_openFile.FileName), "test", UploadBSE);
                        break;
                    case "btnBSEC":
                        FileNameBSEC = this.UploadFile(new FileInfo(_openFile.FileName), "test", UploadBSEC);
                        break;
                    case "btnMCXD":
                        FileNameMCXD = this.UploadFile(new FileInfo(_openFile.FileName), "test", UploadMCXD);
                        break;
                }
            }
        }

        /// <summary>
        /// Ends the loading state and forwards the completion to any subscribers of
        /// UploadedSuccessfully.
        /// </summary>
        void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            this.IsLoading = false;
            if (this.UploadedSuccessfully != null)
            {
                this.UploadedSuccessfully(sender, e);
            }
        }

        /// <summary>
        /// Attached in UploadFile; it does nothing when the whole batch completes.
        /// </summary>
        void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Ends the loading state and shows the upload control's error message.
        /// </summary>
        void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            this.IsLoading = false;
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Queues one file on the given upload control, points the control at the upload handler,
        /// wires its events and starts the upload. It returns the short file name right away,
        /// before the upload has finished, or null after showing the exception.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {

            try
            {
                // Clearing first leaves exactly one item per upload on a control that is reused.
                UploadProgressBar.Items.Clear();
                Stream fileStream = null;
                // The open stream is handed to the upload item to read from.
                fileStream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(vFileInfo.Name, fileStream, null));

                // The handler address is made from the application's service URL by replacing
                // "/service1.svc" with "/UploadHandler.ashx", so the handler must sit beside the
                // service at the same base path.
                UploadProgressBar.WebHandlerUri = new Uri((Application.Current as App).Current_Url.Replace("/service1.svc", "/UploadHandler.ashx"));

                // Each handler is removed before it is added, so repeated uploads on the same
                // control raise it only once.
                UploadProgressBar.UploadError -= UploadProgressBar_UploadError;
                UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);

                UploadProgressBar.FileUploadCompleted -= UploadProgressBar_FileUploadCompleted;
                UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted -= UploadProgressBar_TotalUploadCompleted;
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);


                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;

            }
            catch (Exception ed)
            {
                MessageHelper.Show(ed);
                return null;
            }

        }


        /// <summary>
        /// Sends the transaction date text, the full-data option and only those exchange rows that
        /// have an uploaded file to the Margin call, then switches to the second tab. Refresh stays
        /// disabled until the reply arrives or the date check fails.
        /// </summary>
        private void CommandRefresh()
        {

            var lcFullData = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Entire Clients Details for Front End");
            btnBasic.EnableButton(ButtonType.Refresh, false);
            List<getExchangemaster> lcListMission = (grdExchDet.ItemsSource as List<getExchangemaster>);
            lcListMission = lcListMission.Where(x => !String.IsNullOrWhiteSpace(x.FileDirectry)).ToList();
            if (lcListMission == null || lcListMission.Count == 0)
            {
                MessageHelper.Show("");
            }
            // Helper.DateCheck tests the transaction date against the company's start and end
            // dates. On failure Refresh is enabled again and nothing is sent.
            if (!Helper.DateCheck(dtpTranDt, dtpTranDt, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true))
            {
                btnBasic.EnableButton(ButtonType.Refresh, true);
                return;
            }

            loSrv = ServiceFactory.CreateSystemSupportClient();
            loSrv.MarginCompleted += loSrv_MarginCompleted;
            // DisplayText is sent, so the server receives the date as the editor formats it rather
            // than as a DateTime.
            loSrv.MarginAsync(dtpTranDt.DisplayText, lcFullData, lcListMission, null); tabControlMain.SelectedIndex = 1;
            IsLoading = true;
            myFlipper.StartTimer();
        }
        /// <summary>
        /// Enables Refresh again even when the call fails. On success it keeps the XML file name
        /// and the three headers for later calls, binds the first container to grMarStat and, from
        /// a second deserialization, to lstGlobalMargin. It then enables every button, including
        /// SendMail, and clears RefreshClick.
        /// </summary>
        void loSrv_MarginCompleted(object sender, SystemSupportProxy.MarginCompletedEventArgs e)
        {
            btnBasic.EnableButton(ButtonType.Refresh, true);
            loSrv.MarginCompleted -= loSrv_MarginCompleted;
            IsLoading = false;
            myFlipper.StopTimer();
            List<ListContainer> lcCollate;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lcCollate, true))
            {

                RefreshClick = false;
                tcXmlmarginfile = e.tcXmlmarginfile;
                NcdxHeader = e.NcdxHeader;
                Icexheader = e.Icexheader;
                NmceHeader = e.NmceHeader;
                grMarStat.ItemsSource = DeCompressor.Execute<List<Mtmreport>>(lcCollate.ElementAt(0).ListItem);
                // Deserializing a second time gives the e-mail flow its own row objects, distinct
                // from the ones bound to the grid.
                lstGlobalMargin = DeCompressor.Execute<List<Mtmreport>>(lcCollate.ElementAt(0).ListItem);
                BtnEnableDissable(true, true, true, true);
                btnBasic.EnableButton(ButtonType.SendMail, true);
            }

        }
        /// <summary>
        /// Builds the export request. For each exchange operation the uploaded file name comes from
        /// getExchageFile, and the code is sent only when that name is not blank. Example: if the
        /// XC row has no file, tcexdirbse and ltcexcsegbsecd both go out empty. tcXmlmarginfile and
        /// the three headers must already hold values from the last Refresh.
        /// </summary>
        private void CommandExportData()
        {
            string tcxlfilename = tcXmlmarginfile;
            string pfilename = string.Empty;
            string vfilename = string.Empty;
            string cfilename = string.Empty;
            string filename = string.Empty;
            string cefilename = string.Empty;
            string cfilename2 = string.Empty;

            string tcexdirnse = getExchageFile("N");
            string tcexdirbse = getExchageFile("XC");
            string tcexdirmcx = getExchageFile("MC");
            string tcexdirnmce = getExchageFile("B");

            string ltcexcsegncd = string.IsNullOrWhiteSpace(tcexdirnse) ? "" : getExchageCode("N");
            string ltcexcsegbsecd = string.IsNullOrWhiteSpace(tcexdirbse) ? "" : getExchageCode("XC");
            string ltcexcsegmcxcd = string.IsNullOrWhiteSpace(tcexdirmcx) ? "" : getExchageCode("MC");
            string ltcexcsegnmcecd = string.IsNullOrWhiteSpace(tcexdirnmce) ? "" : getExchageCode("B");

            DateTime ltxndate = (DateTime)(dtpTranDt.DateTime);
            string tcexdirnsec = getExchageFile("SX");
            string ltcexcsegnsseccd = string.IsNullOrWhiteSpace(tcexdirnsec) ? "" : getExchageCode("SX");

            string tcexdirbsec = getExchageFile("FX");
            string ltcexcsegbsseccd = string.IsNullOrWhiteSpace(tcexdirbsec) ? "" : getExchageCode("FX");
            // Values passed as they stand: ExportTypeDef and anIncfamilyCrg are zero, tcbacoper is
            // Oracle, and several file and directory arguments are empty strings.
            int ExportTypeDef = 0;
            string pcicod = string.Empty;
            string tcbacoper = "Oracle";


            string lcNcdxFileLocation = getExchageFile("M");

            string ltcexcsegncdxcd = string.IsNullOrWhiteSpace(lcNcdxFileLocation) ? "" : getExchageCode("M");
            string tcexdirxoncdx = string.Empty;

            string lcCommXDir = getExchageFile("X");
            string ltcexcseg1mcomcd = string.IsNullOrWhiteSpace(lcCommXDir) ? "" : getExchageCode("X");
            string tcexdirnsecurm = string.Empty;
            string tcexdir = getExchageFile("Z");
            string ltcexcseg1bcomcd = string.IsNullOrWhiteSpace(tcexdir) ? "" : getExchageCode("Z");
            string pmcidir = string.Empty;
            string tcexdir1 = getExchageFile("E");
            string ltcexcseg1onlicd = string.IsNullOrWhiteSpace(tcexdir1) ? "" : getExchageCode("E");
            string tcexdirfcm = getExchageFile("FC");
            string tcexdirxocm = getExchageFile("XO");

            string ltcexcseg1fcmlicd = string.IsNullOrWhiteSpace(tcexdirfcm) ? "" : getExchageCode("FC");
            string ltcexcseg1xocmlicd = string.IsNullOrWhiteSpace(tcexdirxocm) ? "" : getExchageCode("XO");

            string lcNseCurrDir = getExchageFile("N", "C");
            string lcNseCurrCode = string.IsNullOrWhiteSpace(lcNseCurrDir) ? "" : getExchageCode("N", "C");


            string lcBseCurrDir = getExchageFile("B", "C");
            string lcBseCurrCode = string.IsNullOrWhiteSpace(lcBseCurrDir) ? "" : getExchageCode("B", "C");
            // anUttpCrg is taken from the Include Collateral for MTM option.
            int anUttpCrg = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Include Collateral for MTM");
            int anIncfamilyCrg = 0;
            int lcFullData = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Entire Clients Details for Front End");

            loSrv = ServiceFactory.CreateSystemSupportClient();
            loSrv.marginexportCompleted += loSrv_marginexportCompleted;
            // Argument order must match the proxy's parameter list exactly; most arguments are
            // strings, so a swap would still compile.
            loSrv.marginexportAsync(tcxlfilename, pfilename, vfilename, cfilename, filename, cefilename, tcexdirnse, tcexdirbse, tcexdirmcx, tcexdirnmce, ltcexcsegncd, ltcexcsegbsecd, ltcexcsegmcxcd, ltcexcsegnmcecd, ltxndate, ltcexcsegnsseccd, tcexdirnsec, ExportTypeDef, pcicod, tcbacoper, cfilename2, ltcexcsegbsseccd, tcexdirbsec, ltcexcsegncdxcd, lcNcdxFileLocation, tcexdirxoncdx, ltcexcseg1mcomcd, lcCommXDir, tcexdirnsecurm, ltcexcseg1bcomcd, tcexdir, pmcidir, NcdxHeader, ltcexcseg1onlicd, tcexdir1, Icexheader, NmceHeader, lcFullData, anIncfamilyCrg, anUttpCrg, ltcexcseg1xocmlicd, tcexdirxocm, ltcexcseg1fcmlicd, tcexdirfcm, lcNseCurrCode, lcNseCurrDir, lcBseCurrCode, lcBseCurrDir, null);
            IsLoading = true;
            myFlipper.StartTimer();
        }


        /// <summary>
        /// Maps a result table name to the header of its tab; an unknown name gives an empty
        /// header.
        /// </summary>
        private string getTbaName(string lcTbl)
        {
            switch (lcTbl)
            {
                case "tblNsefo":
                    return "NSE-Futures";
                case "tblNsecurfo":
                    return "NSE-Currency";
                case "tblNsecash":
                    return "NSE-Cash";
                case "tblBsecash":
                    return "BSE-Cash";
                case "tblBsecurfo":
                    return "BSE Currency";
                case "tblMcxcomfo":
                    return "CALTATRA-Commodity";
                case "tblNcdxcomfo":
                    return "NCDX-Futures";
                case "tblIcexcomfo":
                    return "ICEX-Futures";
                case "tblBsecomfo":
                    return "BSE-Commodity";
                case "tblNsecomfo":
                    return "NSE-Commodity";
                case "tblBsefo":
                    return "BSE-Futures";
                default:
                    return "";
            }
        }
        /// <summary>
        /// The result is read by position: 0 is the margin status list, 1 the zip file, and 2
        /// onward one list per exchange table. Old per-table tabs from index 2 up whose content is
        /// a GridControl are removed first. A new tab is added for each non-empty list, with
        /// columns and header chosen from the TableName of its first row.
        /// </summary>
        void loSrv_marginexportCompleted(object sender, SystemSupportProxy.marginexportCompletedEventArgs e)
        {
            loSrv.marginexportCompleted -= loSrv_marginexportCompleted;
            IsLoading = false;
            myFlipper.StopTimer();
            List<clsZipFile> lResult = new List<clsZipFile>();
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<clsZipFile>>(e.Result, out lResult))
            {
                List<Mtmreport> lcDetails = new List<Mtmreport>();
                DeCompressor.Execute<List<Mtmreport>>(lResult[0], out lcDetails, true);
                grMarStat.ItemsSource = lcDetails;

                List<Mtmreport> lcAutoExp = new List<Mtmreport>();
                // The loop walks backwards so that each RemoveAt does not shift indexes it has yet
                // to visit. The first two tabs are never touched.
                for (Int32 lcIdx = tabControlMain.Items.Count - 1; lcIdx >= 2; lcIdx--)
                {
                    DXTabItem lcOldTab = tabControlMain.Items[lcIdx] as DXTabItem;
                    if (lcOldTab != null && lcOldTab.Content is GridControl)
                        tabControlMain.Items.RemoveAt(lcIdx);
                }
                // A list that is null or empty after deserialization gets no tab.
                for (Int32 lcLoop = 2; lcLoop < lResult.Count; lcLoop++)
                {
                    DeCompressor.Execute<List<Mtmreport>>(lResult[lcLoop], out lcAutoExp, true);
                    if (lcAutoExp != null && lcAutoExp.Count > 0)
                    {
                        abc = new DXTabItem();
                        dgAuot = new GridControl();
                        dgView = new EvraNex();
                        dgView.ShowGroupPanel = false;
                        dgAuot.View = dgView;
                        GridColumnGeneratorGrid(dgAuot, lcAutoExp[0].TableName);
                        abc.Header = getTbaName(lcAutoExp[0].TableName);
                        dgAuot.ItemsSource = lcAutoExp;
                        abc.Content = dgAuot;
                        tabControlMain.Items.Add(abc);
                    }
                }
                // The zip is offered for saving only when its name contains MarginExpo_. After the
                // bytes are written, choosing Ok opens the file through
                // DeCompressor.UnZipFileOpen.
                if (lResult[1].ZipName.Contains("MarginExpo_"))
                {
                    byte[] buffer = lResult[1].ZipStream;

                    var result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);
                    try
                    {

                        // The suggested file name is the server's zip name. Exceptions while
                        // saving are shown as a message instead of being thrown.
                        var saveFile = new SaveFileDialog { DefaultExt = "*.zip", Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*", FileName = lResult[1].ZipName, FilterIndex = 1 };
                        if (saveFile.ShowDialog() == true)
                        {
                            var writer = new BinaryWriter(saveFile.OpenFile());
                            writer.Write(buffer);
                            writer.Close();
                            var resultnew = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OkCancel);
                            if (resultnew == ErrorWindow.Result.Ok)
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
        /// Records the Excel click in the option history, then asks for CSV or XLS. Yes downloads
        /// the CSV zip named by the position-calculation reply. No gathers the per-table tabs from
        /// index 2 and every fixed grid that has data, each paired with a sheet header, and exports
        /// them as one workbook. Cancel does nothing more.
        /// </summary>
        private void CommandExcel()
        {
            
                loSrvAddon = ServiceFactory.CreateAddonServiceClient();
                loSrvAddon.OptionHistoryAsync("System Support", "Export Data Files-Derivatives Segment-Global Margin Reporting-Excel Click", 2368, null);
       
            var result = MessageHelper.Show("Would you like to Export CSV(Yes) , XLS (No)", "Export To Excel", MsgBoxBtnType.YesNoCancel);
            if (result == ErrorWindow.Result.Yes)
            {
                if (!string.IsNullOrWhiteSpace(CsvFileName))
                {
                    loSrvAddon = ServiceFactory.CreateAddonServiceClient();
                    loSrvAddon.DownloadFileCompleted +=loSrvAddon_DownloadFileCompleted;
                    // The reply is handled by loSrvAddon_DownloadFileCompleted, which clears
                    // IsLoading.
                    loSrvAddon.DownloadFileAsync(CsvFileName + ".zip");
                    IsLoading = true;

                }

                else
                    
                        MessageHelper.Show("Details does not exist");
                
            }

            if (result == ErrorWindow.Result.No)
            {

                // lctabitems and lctabheaders are parallel lists: each grid added must be followed
                // by its header, so that sheet i gets header i.
                List<GridControl> lctabitems = new List<GridControl>();
                List<string> lctabheaders = new List<string>();
                // The dynamic per-table grids come first in the workbook, followed by the fixed
                // grids in the order below.
                for (int lcTabControlMaincount = 2; lcTabControlMaincount < tabControlMain.Items.Count; lcTabControlMaincount++)
                {
                    DXTabItem lcItem = (tabControlMain.Items[lcTabControlMaincount] as DXTabItem);
                    GridControl lcGrid = lcItem.Content as GridControl;
                    if (lcGrid != null)
                    {
                        lctabitems.Add(lcGrid);
                        lctabheaders.Add(lcItem.Header.ToString());
                    }
                }

                if (grMarStat.ItemsSource != null)
                {
                    lctabitems.Add(grMarStat);
                    lctabheaders.Add("Margin Status");
                }
                if (grMarBrk.ItemsSource != null)
                {
                    lctabitems.Add(grMarBrk);
                    lctabheaders.Add("Margin Breakup");
                }
                if (grFinBal.ItemsSource != null)
                {
                    lctabitems.Add(grFinBal);
                    lctabheaders.Add("Financial Balance");
                }
                // POA stock is split into sheets of 50,000 rows, each a new grid with the POA
                // layout. Example: 120,000 rows give Counter values 0, 50,000 and 100,000, so
                // sheets 1 and 2 hold 50,000 rows each and sheet 3 holds 20,000, named POA Stock
                // Breakup - 1 to 3. The rows come from _POAStock, which the position calculation
                // sets.
                if (grPOAStk.ItemsSource != null)
                {
                    Int32 maxRowsPerSheet = 50000;
                    List<GridControl> grPoaStkgrid = new List<GridControl>();
                    for (int Counter = 0; Counter < _POAStock.Count(); Counter += maxRowsPerSheet)
                    {
                        List<Model.POAStock> _PoastockExcelSpliter = new List<Model.POAStock>();
                        Int32 skipCount = Counter;
                        // takecount is an end index capped at the list size, not a count; Take
                        // receives takecount minus skipCount.
                        Int32 takecount = Counter + maxRowsPerSheet;
                        if ((takecount) > _POAStock.Count()) takecount = _POAStock.Count();
                        Int32 SheetCount = 1;
                        // SheetCount always ends up as Counter / 50,000 + 1, a one-based sheet
                        // number that also matches the grid's place in grPoaStkgrid.
                        if (SheetCount > 0) SheetCount = (Counter / maxRowsPerSheet) + 1;
                        grPoaStkgrid.Add(new GridControl());
                        PoaStkGrid(grPoaStkgrid[SheetCount - 1]);
                        _PoastockExcelSpliter = _POAStock.Skip(skipCount).Take(takecount - skipCount).ToList();
                        grPoaStkgrid[SheetCount - 1].ItemsSource = _PoastockExcelSpliter;
                        lctabitems.Add(grPoaStkgrid[SheetCount - 1]);
                        lctabheaders.Add("POA Stock Breakup - " + SheetCount);
                    }


                }
                if (grColDet.ItemsSource != null)
                {
                    lctabitems.Add(grColDet);
                    lctabheaders.Add("Collateral Details");
                }
                if (grBenToPool.ItemsSource != null)
                {
                    lctabitems.Add(grBenToPool);
                    lctabheaders.Add("Ben To Pool Stocks");
                }
                if (grCol2.ItemsSource != null)
                {
                    lctabitems.Add(grCol2);
                    lctabheaders.Add("Collateral II");
                }
                if (grDemShare.ItemsSource != null)
                {
                    lctabitems.Add(grDemShare);
                    lctabheaders.Add("Demat Shares");
                }
                if (grLedBal1.ItemsSource != null)
                {
                    lctabitems.Add(grLedBal1);
                    lctabheaders.Add("T + 1 MTM Ledger");
                }
                if (grLedBal2.ItemsSource != null)
                {
                    lctabitems.Add(grLedBal2);
                    lctabheaders.Add("T + 2 MTM Ledger");
                }
                if (grChqBond.ItemsSource != null)
                {
                    lctabitems.Add(grChqBond);
                    lctabheaders.Add("Cheque Bounce");
                }
                if (grEarPayin.ItemsSource != null)
                {
                    lctabitems.Add(grEarPayin);
                    lctabheaders.Add("Early Payin");
                }
                if (grBreakup.ItemsSource != null)
                {
                    lctabitems.Add(grBreakup);
                    lctabheaders.Add("T1 Del Cr");
                }
                if (grAddMarg.ItemsSource != null)
                {
                    lctabitems.Add(grAddMarg);
                    lctabheaders.Add("Add Margin");
                }
                if (grBTSTCr.ItemsSource != null)
                {
                    lctabitems.Add(grBTSTCr);
                    lctabheaders.Add("BTST Credit");
                }
                if (grPeakFinCr.ItemsSource != null)
                {
                    lctabitems.Add(grPeakFinCr);
                    lctabheaders.Add("Peak Finance Credit");
                }
                if (grPeakStkCr.ItemsSource != null)
                {
                    lctabitems.Add(grPeakStkCr);
                    lctabheaders.Add("Peak Stock Value");
                }
                if (grTempPeak.ItemsSource != null)
                {
                    lctabitems.Add(grTempPeak);
                    lctabheaders.Add("Temp Least Peak");
                }
                if (grSEBICr.ItemsSource != null)
                {
                    lctabitems.Add(grSEBICr);
                    lctabheaders.Add("SEBI MTF Credit");
                }

                // The subtitle carries the company's financial year; the call passes the file
                // name, the parallel lists, the subtitle and fixed styling values.
                string subTitle = string.Format("Global Margin Export Details for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                TalteTra.ExportToExcel.ExportDataGrids(lctabitems, "GlobalMarginExport.xml", lctabheaders, subTitle, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion, 0);

            }
        }
        /// <summary>
        /// Once the download completes, asks for confirmation. On yes it offers to save the
        /// returned bytes under the zip name with ".csv" replaced by ".zip", and choosing Ok
        /// afterwards opens the saved file.
        /// </summary>
        void loSrvAddon_DownloadFileCompleted(object sender, AddonProxy.DownloadFileCompletedEventArgs e1)
        {
            loSrvAddon.DownloadFileCompleted -= loSrvAddon_DownloadFileCompleted;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e1.Error, ""))
            {

                ConfirmationWindow confirm = new ConfirmationWindow("Would you Wish To Download the Csv file ?", "Confirmation Window");
                confirm.WorkDone += (paraFlag) =>
                {
                    if (paraFlag)
                    {
                        var saveFile = new SaveFileDialog { DefaultExt = "*.Zip", Filter = "All files (*.Zip)|*.Zip" };
                        string strZipName = e1.Result.ZipName;
                        strZipName = strZipName.Replace(".csv", ".zip");
                        saveFile.FileName = strZipName;
                        if (saveFile.ShowDialog() == true)
                        {
                            var writer = new BinaryWriter(saveFile.OpenFile());
                            writer.Write(e1.Result.ZipStream);
                            writer.Close();
                            var result = MessageHelper.Show("Csv file Downloaded Successfully", "Export Successfully", MsgBoxBtnType.OkCancel);
                            if (result == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(saveFile.FileName);
                        }


                    }
                };
                confirm.Show();
            }
        }


        /// <summary>
        /// Reacts only to ValueChanged updates. It asks again for the exchange details with a
        /// non-empty user state, so the completed handler re-applies saved settings without
        /// rebinding the exchange grid. Exceptions are written to the error log.
        /// </summary>
        private void dtpTransactiondate_Validate(object sender, ValidationEventArgs e)
        {
            try
            {
                if (e.UpdateSource == UpdateEditorSource.ValueChanged)
                {
                    // The handler is attached to whichever client loSrv holds at this point, and
                    // it removes itself when it runs.
                    loSrv.GetExchangeDetailsCompleted += new EventHandler<SystemSupportProxy.GetExchangeDetailsCompletedEventArgs>(loSrv_GetExchangeDetailsCompleted);
                    loSrv.GetExchangeDetailsAsync(dtpTranDt.DateTime, "expindfl2368", "expindfl2368");
                    IsLoading = true;

                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }




        #region IBaseControl Members

        /// <summary>
        /// Aborts both service clients, detaches the handlers and clears the grids, lists, tab
        /// contents and control references. The grids' ItemsSource values are cleared before the
        /// grid references themselves are nulled.
        /// </summary>
        public void Dispose()
        {
            if (loSrv != null)
            {
                loSrv.Abort();
                loSrv.globalposmargincalcCompleted -= loSrv_globalposmargincalcCompleted;
                loSrv.MarginCompleted -= loSrv_MarginCompleted;
                loSrv.GetExchangeDetailsCompleted -= loSrv_GetExchangeDetailsCompleted;
                loSrv.marginexportCompleted -= loSrv_marginexportCompleted;
                loSrv.globalmarginsaveCompleted -= loSrv_globalmarginsaveCompleted;
                loSrv.getExchangefilenameCompleted -= loSrv_getExchangefilenameCompleted;
                loSrvAddon.GetRolesDetailsCompleted -= loSrvAddon_GetRolesDetailsCompleted;
                loSrv = null;
            }
            if (loSrvAddon != null)
            {
                loSrvAddon.Abort();
                loSrvAddon.DownloadFileCompleted -= loSrvAddon_DownloadFileCompleted;
                loSrvAddon = null;
            }
            SelCri = null;
            lstShortcutInfo = null;
            UploadedSuccessfully = null;
            grMarStat.ItemsSource = null;
            grMarBrk.ItemsSource = null;
            grFinBal.ItemsSource = null;
            grPOAStk.ItemsSource = null;
            grBenToPool.ItemsSource = null;
            grCol2.ItemsSource = null;
            grDemShare.ItemsSource = null;
            grColDet.ItemsSource = null;
            grMarStat = null;
            grMarBrk = null;
            grFinBal = null;
            grPOAStk = null;
            grBenToPool = null;
            grCol2 = null;
            grDemShare = null;
            grColDet = null;
            _MarBrk = null;
            _MarBrk = null;
            _FinBal = null;
            _POAStock = null;
            _Collateral = null;
            _BentoPool = null;
            _CollateralII = null;
            _Demat = null;
            _Mtmreport = null;
            UploadNSE = null;
            UploadNSEC = null; UploadMCXC = null; UploadBSE = null; UploadBSEC = null; UploadMCXD = null;
            tbiExchPara.Content = null;
            tbiMarStat.Content = null;
            tbiMarginBrk.Content = null;
            tbiFinBal.Content = null;
            tbiPOAStkBrk.Content = null; ;
            tbiColBrk.Content = null;
            tbiBenToPool.Content = null;
            tbiCol2.Content = null;
            tbiDemShare.Content = null;
            grdColumnGenerate = null;
            tabControlMain = null;
            tabControlBot = null;
            lExchange = null;
            // The validation handler is detached here, before dtpTranDt itself is set to null
            // further down.
            dtpTranDt.Validate -= dtpTransactiondate_Validate;
            // The combo's items, member bindings and popup handler are released before the field
            // is nulled.
            if (cboSelectionCriteria != null)
            {
                cboSelectionCriteria.ItemsSource = null;
                cboSelectionCriteria.DisplayMember = cboSelectionCriteria.ValueMember = null;
                cboSelectionCriteria.PopupClosed -= new ClosePopupEventHandler(cboSelectionCriteria_PopupClosed);
                cboSelectionCriteria = null;
            }
            // The strings received from Refresh and the position calculation are dropped along
            // with the rest of the screen's state.
            tcMarginbreakupXmlfile = tcXmlmarginfile = null;
            tbiExchPara = tbiDemShare = tbiColBrk = tbiCol2 = tbiBenToPool = tbiPOAStkBrk = tbiMarStat = tbiMarginBrk = tbiFinBal = null;
            NcdxHeader = Icexheader = NmceHeader = null;
            myFlipper = null;

            lyoutTop = null;
            FileNameBSEC = CsvFileName = FileNameBSEF = FileNameMCXD = FileNameMCXC = FileNameNSEC = FileNameNSEF = null;
            btnBasic = null; abc = null;
            cExchBook = CFileName = null;
            cExchange = null;
            dgAuot = null;
            dgView = null;
            ctxtFileName = null;

            dtpFinUpDt = dtpIlliqDt = dtpM2MDt = dtpMktDt = dtpPOADt = dtpPoolCrEndDt = dtpPoolCrStartDt = dtpSqOffCrDt = dtpT1MinuDt = dtpT2dt = dtpT2MinuDt = dtpT3MarCrDt = dtpT3MinuDt = dtpTplus1Dt = dtpTranDt = null;
            vwExchDet = null;
            grVwAddMarg = grVwBreakup = grVwBTSTCr = grVwChqBond = grVwCol2 = grVwColDet = grVwDemShare = grVwEarPayin = grVwFinBal = grVwLedBal1 = grVwLedBal2 = grVwMarBrk = grVwMarStat = grVwPeakFinCr = grVwPeakStkCr = grVwPOAStk = grVwBenToPool = null;
            grdExchDet = grAddMarg = grBreakup = grBTSTCr = grChqBond = grEarPayin = grLedBal1 = grLedBal2 = grPeakFinCr = grPeakStkCr = grTempPeak = grSEBICr = null;
            layoutItems = LayoutMain = Lay1 = null;
        }



        #endregion
    }
}
