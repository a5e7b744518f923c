/*
 * Loads settlement rows for a transaction date, fetches trade rows from the system-support service
 * into one or two grids, and exports or downloads the results. One control serves three modes
 * chosen by the FormTypeName given to the constructor: client ID modification, CP details and OTR
 * details. A valid date triggers CallSettlement, whose reply fills the leExchBookType lookup.
 * Refresh and export then read the selected lookup rows by group code through getSettlementDetails
 * and start async proxy calls, and the completion handlers bind the grids or offer a zip to save.
 * Uploaded file names are kept in TradeFile and tcExTradefile, and every async path sets IsLoading
 * and clears it on reply or error.
 */
using AppControls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.Common;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.SystemSupportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;

namespace FenraTo.SystemSupport.ExportData
{
    /// <summary>
    /// Interaction logic for ClientIdModification.xaml
    /// </summary>
    public partial class ClientIdModification : BaseControl, IBaseControl
    {
        #region Variables
        /// <summary>
        /// Mode of this control, fixed at construction. Nearly every method branches on it to
        /// choose columns, group codes, service calls and visible controls.
        /// </summary>
        FormTypeName loFormTypeName;
        /// <summary>
        /// Created by each CallSettlement call, and kept only so its completed handler can
        /// unsubscribe and Dispose can abort it.
        /// </summary>
        MainReportsServiceClient _MainReportProxy = null;
        /// <summary>
        /// A new client is created on every CallService call, so the completed handlers attached
        /// there belong only to that call's proxy.
        /// </summary>
        SystemSupportServiceClient _SystemSupportProxy = null;
        /// <summary>
        /// Used only to log Excel clicks in CommandExcel, and aborted in Dispose.
        /// </summary>
        AddonServiceClient mOptionHis = null;
        /// <summary>
        /// Uploader for the compressed export package built in CommandExportData. Its completion
        /// starts the server-side export through CallService.
        /// </summary>
        Uploader objUploader = null;
        #endregion

        #region Public Variables
        /// <summary>
        /// Upload control for the file picked in UploadFile(string). A fresh instance per pick
        /// keeps the handlers attached in UploadFile(FileInfo, ...) from piling up across picks.
        /// </summary>
        UploadControl _Upload = null;
        /// <summary>
        /// Raised once per finished file of _Upload, relaying the upload control's own arguments to
        /// outside subscribers.
        /// </summary>
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        /// <summary>
        /// Name of the last trade file uploaded through the NSE file box. CommandRefresh in OTR
        /// mode and the total-upload handler pass it to CallService.
        /// </summary>
        string TradeFile = string.Empty;
        /// <summary>
        /// Name of the last file uploaded through the BSE file box ("NewFormat"). CpdealsAsync
        /// receives it, and in OTR mode it must differ from the trade file.
        /// </summary>
        String tcExTradefile = string.Empty;
        #endregion

        #region Declaration
        /// <summary>
        /// Backing object for grpSelection. CallService reads the transaction date and the two
        /// institution flags from it, so PageLoad must create it before any refresh.
        /// </summary>
        ClientIdModificationEntity _ClientIdModificationEntity = null;
        #endregion

        #region Constructor
        /// <summary>
        /// The form type is stored before PageLoad because PageLoad and GridColumnGenerator branch
        /// on it. InitializeComponent must run first because every later step touches named
        /// controls.
        /// </summary>
        public ClientIdModification(FormTypeName _FormTypeName)
        {
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = btnBasic;
            loFormTypeName = _FormTypeName;
            PageLoad();
            Loaded += ClientIdModification_Loaded;
        }

        /// <summary>
        /// Runs once: it detaches itself on first load. In CP and OTR modes it hides the NSE grid
        /// and its tab, so those modes show only grdBse, which PageLoad retitles "NSE Report".
        /// </summary>
        void ClientIdModification_Loaded(object sender, RoutedEventArgs e)
        {
            Loaded -= ClientIdModification_Loaded;
            if (loFormTypeName == FormTypeName.CPDetails || loFormTypeName == FormTypeName.OTRDetails)
            {
                grdNse.Visibility = System.Windows.Visibility.Collapsed;
                tbiNse.Visibility = System.Windows.Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Binds the toolbar actions of btnBasic to this control's commands. The bool each delegate
        /// returns is handed back to the toolbar.
        /// </summary>
        private void ActionFunction()
        {
            btnBasic.RefreshFunc = CommandRefresh;
            btnBasic.ExportToExcelFunc = CommandExcel;
            btnBasic.ExportFunc = CommandExportData;
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Only sets the flag that shows the shortcut grid filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;

        }

        /// <summary>
        /// Fills the help grid with caption, key and description for the three toolbar shortcuts.
        /// It only documents the keys and does not bind them.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> shortCutKeys = new List<tbllds>();
            shortCutKeys.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            shortCutKeys.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            shortCutKeys.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            ShortcutKeyInfo.FillGrid(shortCutKeys, true);
        }
        #endregion

        #region Private Functions
        /// <summary>
        /// Looks up the first selected row in leExchBookType whose GROUPCODE equals FindBookCode
        /// and returns its exchange, group code, group name and VALLAN. When no row matches, the
        /// outputs stay empty strings and 0, and callers test those empty values to decide whether
        /// a lookup succeeded. Example: with only an "RN" row selected, a request for "NN" finds
        /// nothing, so the fallback below returns the "RN" row instead.
        /// </summary>
        private void getSettlementDetails(string FindBookCode, out string Exchange, out string Bookcode, out string Booktype, out int Settlement)
        {
            List<getSettlementMaster> lstSel;
            Exchange = string.Empty;
            Bookcode = string.Empty;
            Booktype = string.Empty;
            Settlement = 0;

            // Assumes the lookup has been filled by getSettlement. CallService checks for a null
            // ItemsSource before calling this.
            lstSel = leExchBookType.ItemsSource as List<getSettlementMaster>;
            lstSel = lstSel.Where(item => item.NSelect && item.GROUPCODE == FindBookCode).ToList();
            // Only "NN" has a fallback. It widens the match to "NN" or "RN" rows, keeping list
            // order, so the first qualifying row of either code wins.
            if (FindBookCode == "NN" && (lstSel == null || lstSel.Count == 0))
                lstSel = (leExchBookType.ItemsSource as List<getSettlementMaster>).Where(item => item.NSelect && (item.GROUPCODE == "NN"|| item.GROUPCODE == "RN")).ToList();


            // Only the first match is used, so when several selected rows share a group code, list
            // order decides which one is returned.
            if (lstSel != null && lstSel.Count > 0)
            {
                Exchange = lstSel[0].EXCHCODE;
                Bookcode = lstSel[0].GROUPCODE;
                Booktype = lstSel[0].GROUPNAME;
                Settlement = lstSel[0].VALLAN;
            }

        }

        /// <summary>
        /// Clears both grids before the call so old rows never stay beside new ones. In client ID
        /// and CP modes no file name is passed. OTR mode passes the uploaded trade file, which
        /// sends CallService down its file branch.
        /// </summary>
        private bool CommandRefresh()
        {
            grdBse.ItemsSource = null;
            grdNse.ItemsSource = null;
            if (loFormTypeName == FormTypeName.ClientIdModification || loFormTypeName == FormTypeName.CPDetails)
                CallService(string.Empty);
            else if (loFormTypeName == FormTypeName.OTRDetails)
                CallService(TradeFile);
            return true;
        }

        /// <summary>
        /// Lets the user pick one local file and starts uploading it. "NewFormat" stores the name
        /// in tcExTradefile; any other option stores it in TradeFile. The name is stored as soon as
        /// the upload starts, before the server confirms it. A cancelled dialog returns null, which
        /// Convert.ToBoolean turns into false, so nothing changes.
        /// </summary>
        private void UploadFile(string lcOpt)
        {
            Microsoft.Win32.OpenFileDialog openWindow = new Microsoft.Win32.OpenFileDialog();
            openWindow.Filter = "All files (*.*)|*.*";
            openWindow.Multiselect = false;
            if (Convert.ToBoolean(openWindow.ShowDialog()))
            {
                _Upload = new UploadControl();

                if (lcOpt == "NewFormat")
                    tcExTradefile = UploadFile(new FileInfo(openWindow.FileName), Guid.NewGuid().ToString(), _Upload);
                else
                {
                    // OTR mode refuses a trade file whose name equals the new-format file already
                    // chosen. It also clears tcExTradefile, so the BSE box must be filled again.
                    if (tcExTradefile == new FileInfo(openWindow.FileName).Name && loFormTypeName == FormTypeName.OTRDetails)
                    {
                        MessageHelper.Show("New Format file and Trade file cannot be same.");
                        tcExTradefile = "";
                        return;
                    }
                    TradeFile = UploadFile(new FileInfo(openWindow.FileName), "test", _Upload);
                }
            }
            openWindow = null;
        }

        /// <summary>
        /// Queues the single file on the given upload control, points it at the import handler
        /// beside the service URL, attaches the three upload events and starts the upload. It
        /// returns the file's name at once, or null after showing the exception. Example: a
        /// Current_Url ending in "/service1.svc" becomes the same base ending in
        /// "/Handler/ImportHairCut.ashx".
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {
                IsLoading = true;
                UploadProgressBar.Items.Clear();
                Stream s = null;
                // The stream is handed to ItemInfo, which reads it during the upload, so it is not
                // disposed here.
                s = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, s));
                UploadProgressBar.WebHandlerUri = new Uri(((App)System.Windows.Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted += UploadProgressBar_TotalUploadCompleted;
                UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }
            catch (Exception Ex)
            {
                MessageHelper.Show(Ex);
            }
            return null;
        }

        /// <summary>
        /// Fires when the picked file has finished. With a trade file known, and outside OTR mode,
        /// it goes on to CallService with that name, which keeps IsLoading on until the service
        /// replies. In OTR mode the load just stops, and the trade file is used later by Refresh.
        /// </summary>
        void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            if (_Upload != null)
            {
                if (_Upload.Items.Count > 0)
                {
                    if (!string.IsNullOrWhiteSpace(TradeFile) && loFormTypeName != FormTypeName.OTRDetails)
                        CallService(TradeFile);
                    else
                        IsLoading = false;
                }
            }
        }

        /// <summary>
        /// Relays each finished file to UploadedSuccessfully subscribers, if any.
        /// </summary>
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (UploadedSuccessfully != null)
            {
                UploadedSuccessfully(sender, e);
            }
        }

        /// <summary>
        /// Stops the busy state and shows the upload error text.
        /// </summary>
        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Starts the server work for the current selection. With no file name, and only in client
        /// ID mode, it sends two Clientcodechange calls tagged "B" and "N", and the reply handler
        /// routes each tag to its own grid. Otherwise CP and OTR modes call Cpdeals, and client ID
        /// mode calls Clientcodechangeexport with the uploaded file name. Every value sent comes
        /// from getSettlementDetails lookups over the selected settlement rows, plus the entity's
        /// date and flags.
        /// </summary>
        private void CallService(string FileName)
        {
            // Without settlement rows no lookup can succeed, so it warns and returns. Focus goes
            // to the date box, where entering a date loads them.
            if (leExchBookType.ItemsSource == null)
            {
                MessageHelper.Show("Settlement Details does not exist", "Message Box", dtpTranDate);
                return;
            }
            int lnSettlement = 0;
            string lcExchange = string.Empty;
            string lcBook = string.Empty;
            string lcBType = string.Empty;
            int lnTSettlement = 0;
            string exchisin = string.Empty;
            string exchNonrights = string.Empty;
            int lnNsettlement = 0;


            // Here lcExchange is overwritten by the "C" lookup two lines below. The exchange that
            // decides the "B" call is therefore the one from the "C" row, while the book, type and
            // settlement come from the "NM" row.
            getSettlementDetails("NM", out lcExchange, out lcBook, out lcBType, out lnTSettlement);
            DateTime ldTranDt = _ClientIdModificationEntity.TransactionDt;
            string pcExch = "B";

            getSettlementDetails("C", out lcExchange, out exchisin, out exchNonrights, out lnNsettlement);
            int isinglewise = _ClientIdModificationEntity.chkIgInst;
            int inst = _ClientIdModificationEntity.chkInst;
            string lcFilename = string.Empty;
            // The form-type checks mean only client ID mode can use this two-call branch. CP and
            // OTR modes always take the file branch, even when FileName is empty.
            if (string.IsNullOrWhiteSpace(FileName) && loFormTypeName != FormTypeName.OTRDetails && loFormTypeName != FormTypeName.CPDetails)
            {
                _SystemSupportProxy = ServiceFactory.CreateSystemSupportClient();
                IsLoading = true;
                // One handler serves both calls on this proxy. The last argument of each call, "B"
                // or "N", comes back as UserState to pick the grid.
                _SystemSupportProxy.ClientcodechangeCompleted += new EventHandler<ClientcodechangeCompletedEventArgs>(_SystemSupportProxy_ClientcodechangeCompleted);
                if (!string.IsNullOrWhiteSpace(lcExchange))
                {
                    _SystemSupportProxy.ClientcodechangeAsync(lnSettlement, lcExchange, lcBook, lnTSettlement, ldTranDt, lcBType, pcExch, exchisin, exchNonrights, lnNsettlement, isinglewise, inst, pcExch);
                    grdBse.ShowLoadingPanel = true;
                }

                // The same variables are reused for the NSE call, so the "NN" lookup (with its
                // "RN" fallback) and the "NW" lookup replace the BSE values. As before, the
                // exchange tested next comes from the second lookup, "NW".
                pcExch = "N";
                getSettlementDetails("NN", out lcExchange, out lcBook, out lcBType, out lnTSettlement);
                getSettlementDetails("NW", out lcExchange, out exchisin, out exchNonrights, out lnNsettlement);

                if (!string.IsNullOrWhiteSpace(lcExchange))
                {
                    _SystemSupportProxy.ClientcodechangeAsync(lnSettlement, lcExchange, lcBook, lnTSettlement, ldTranDt, lcBType, pcExch, exchisin, exchNonrights, lnNsettlement, isinglewise, inst, pcExch);
                    grdNse.ShowLoadingPanel = true;
                }

                // Only the NSE exchange is tested here. If the BSE call was sent but no "NW" row
                // exists, the message still shows and IsLoading is cleared while the BSE reply is
                // pending.
                if (string.IsNullOrEmpty(lcExchange))
                {
                    MessageHelper.Show("No Details exists");
                    IsLoading = false;
                }
            }
            else
            {
                lcFilename = FileName;

                _SystemSupportProxy = ServiceFactory.CreateSystemSupportClient();

                // These hold the NSE book details ("NN" and "NW") that Clientcodechangeexport
                // takes beside the BSE ones already looked up above.
                string NSTExchange = string.Empty;
                string NSTBook = string.Empty;
                string NSTBType = string.Empty;
                int NSTSettlement = 0;
                string NSTexchisin = string.Empty;
                string NSTexchrights = string.Empty;
                string NSTexchNonrights = string.Empty;
                int lnNNsettlement;
                int lnIgInst = _ClientIdModificationEntity.chkIgInst;
                getSettlementDetails("NN", out NSTExchange, out NSTBook, out NSTBType, out NSTSettlement);
                getSettlementDetails("NW", out NSTexchisin, out NSTexchrights, out NSTexchNonrights, out lnNNsettlement);

                string lcTBook = string.Empty;
                string lcTBType = string.Empty;
                string lcTExchange = string.Empty;
                int lnTBSettlement = 0;
                string lcTWBook = string.Empty;
                string lcTWBType = string.Empty;
                string lcTWExchange = string.Empty;
                int lnTWSettlement = 0;

                // Trade book: "TN" is tried first, and "TM" only when "TN" gives no group name.
                // The same pattern picks "TW", then "O", for the second trade book.
                getSettlementDetails("TN", out lcTExchange, out lcTBook, out lcTBType, out lnTBSettlement);
                if (string.IsNullOrWhiteSpace(lcTBType))
                    getSettlementDetails("TM", out lcTExchange, out lcTBook, out lcTBType, out lnTBSettlement);

                getSettlementDetails("TW", out lcTWExchange, out lcTWBook, out lcTWBType, out lnTWSettlement);
                if (string.IsNullOrWhiteSpace(lcTWBType))
                    getSettlementDetails("O", out lcTWExchange, out lcTWBook, out lcTWBType, out lnTWSettlement);

                // When an "NW" row exists, its exchange replaces the one from "NN" for the export
                // call.
                if (!string.IsNullOrWhiteSpace(NSTexchisin))
                    NSTExchange = NSTexchisin;

                IsLoading = true;
                // CP and OTR modes default to NSE ("N") with the "NN"/"NW" rows, overwriting the
                // values looked up for BSE at the top of the method.
                if (loFormTypeName == FormTypeName.CPDetails || loFormTypeName == FormTypeName.OTRDetails)
                {
                    pcExch = "N";
                    getSettlementDetails("NN", out lcExchange, out lcBook, out lcBType, out lnTSettlement);
                    getSettlementDetails("NW", out NSTexchisin, out exchisin, out exchNonrights, out lnNsettlement);


                    // In CP mode, when the first selected settlement row clears on "BSE", the call
                    // switches to "B" with the "NM" and "C" rows instead.
                    if (loFormTypeName == FormTypeName.CPDetails)
                    {
                        List<getSettlementMaster> Settlement;
                        Settlement = leExchBookType.ItemsSource as List<getSettlementMaster>;
                        Settlement = Settlement.Where(item => item.NSelect).ToList();
                        if (Settlement != null && Settlement.Count > 0 && Settlement[0].ClearingExchange == "BSE")
                        {
                            pcExch = "B";
                            getSettlementDetails("NM", out lcExchange, out lcBook, out lcBType, out lnTSettlement);
                            getSettlementDetails("C", out NSTexchisin, out exchisin, out exchNonrights, out lnNsettlement);
                        }
                    }

                    // Same rule as above: the second lookup's exchange, when present, is the one
                    // sent.
                    if (!string.IsNullOrWhiteSpace(NSTexchisin))
                        lcExchange = NSTexchisin;

                    _SystemSupportProxy.CpdealsCompleted += new EventHandler<CpdealsCompletedEventArgs>(_SystemSupportProxy_CpdealsCompleted);
                    // The trade file and new-format file names come from the fields, not from
                    // FileName. The mismatch checkbox is sent as 1 when ticked and 0 otherwise,
                    // with an unset box counting as 0.
                    _SystemSupportProxy.CpdealsAsync(lnSettlement, lcExchange, lcBook, lnTSettlement, ldTranDt, TradeFile, inst, lcBType, pcExch, exchisin, exchNonrights, lnNsettlement, loFormTypeName, lnIgInst, tcExTradefile, lcTBook, lnTBSettlement, lcTWBook, lnTWSettlement, chkCPMismatch.IsChecked.GetValueOrDefault() ? 1 : 0);
                }
                else
                {
                    // lcExchange here still holds the exchange of the "C" lookup made before the
                    // branch. Without it nothing is sent and the busy state ends.
                    if (!string.IsNullOrEmpty(lcExchange))
                    {
                        _SystemSupportProxy.ClientcodechangeexportCompleted += new EventHandler<ClientcodechangeexportCompletedEventArgs>(_SystemSupportProxy_ClientcodechangeexportCompleted);
                        _SystemSupportProxy.ClientcodechangeexportAsync(lnSettlement, lcExchange, lcBook, lnTSettlement, ldTranDt, "", lcBType, pcExch, exchisin, exchNonrights, lnNsettlement, isinglewise, inst, lcFilename, NSTExchange, NSTBook, NSTBType, NSTSettlement, NSTexchrights, NSTexchNonrights, lnNNsettlement);
                    }
                    else
                    {
                        MessageHelper.Show("No Details exists");
                        IsLoading = false;
                    }
                }
            }
        }

        /// <summary>
        /// Logs the click with a text that names the mode and the transaction date, then exports
        /// every grid that has rows bound, labelled "BSE" or "NSE". In CP and OTR modes only grdBse
        /// is normally filled, so a single sheet results.
        /// </summary>
        private bool CommandExcel()
        {
            mOptionHis = ServiceFactory.CreateAddonServiceClient();
            if (loFormTypeName == FormTypeName.CPDetails)
                mOptionHis.OptionHistoryAsync("System Support", "Export Data Files-Cash Segment-CP Details-Trans.Date:" + _ClientIdModificationEntity.TransactionDt.ToString("dd/MM/yyyy") + "-Excel Click", 2355);
            else if (loFormTypeName == FormTypeName.OTRDetails)
                mOptionHis.OptionHistoryAsync("System Support", "Export Data Files-Cash Segment-OTR Details-Trans.Date:" + _ClientIdModificationEntity.TransactionDt.ToString("dd/MM/yyyy") + "-Excel Click", 2356);
            else
                mOptionHis.OptionHistoryAsync("System Support", "Export Data Files-Cash Segment-Client Id Modification-Trans.Date:" + _ClientIdModificationEntity.TransactionDt.ToString("dd/MM/yyyy") + "-Excel Click", 2353);

            List<DevExpress.Xpf.Grid.GridControl> grdField = new List<DevExpress.Xpf.Grid.GridControl>();
            List<string> descField = new List<string>();
            if (grdBse.ItemsSource != null)
            {
                grdField.Add(grdBse);
                descField.Add("BSE");
            }
            if (grdNse.ItemsSource != null)
            {
                grdField.Add(grdNse);
                descField.Add("NSE");
            }

            // The header uses the financial year and the date shown in the date box, which can
            // differ from the date the grids were loaded for if the user has changed it since.
            string sInfo = string.Format("Client Id Modification for the Financial Year : {0} |", CurrentCompany.FinancialYear);
            sInfo = sInfo + string.Format("Transaction Date : {0}  ", dtpTranDate.DateTime.ToString("dd/MM/yyyy"));
            ExportToExcel.ExportDataGrids(grdField, "ClientIDModification", descField, sInfo, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion, 0);
            grdField = null;
            descField = null;
            return true;
        }

        /// <summary>
        /// Only client ID mode exports anything. In CP and OTR modes this returns false and at most
        /// shows the refresh message. For client ID mode it keeps rows whose ROWSTATE is empty, so
        /// rows toggled to "U" by the grid key handlers are left out. It compresses the BSE and NSE
        /// lists, packs them into one compressed list, and uploads that as a uniquely named file.
        /// The server export starts only after the upload completes.
        /// </summary>
        private bool CommandExportData()
        {
            bool lnresult = false;
            if (loFormTypeName == FormTypeName.CPDetails || loFormTypeName == FormTypeName.OTRDetails)
            {
                if (grdBse.ItemsSource == null)
                {
                    MessageHelper.Show("Details does not exist for Export. Do Refresh ");
                    lnresult = false;
                }
            }
            else
            {
                if (grdBse.ItemsSource == null && grdNse.ItemsSource == null)
                {
                    MessageHelper.Show("Details does not exist for Export. Do Refresh ");
                    lnresult = false;
                }
                else
                {
                    List<ListContainer> _List = new List<ListContainer>();
                    List<ClientIdModificationGridEntity> lstBSE = new List<ClientIdModificationGridEntity>();
                    List<ClientIdModificationGridEntity> lstNSE = new List<ClientIdModificationGridEntity>();

                    // The grid source is assumed to be the list the reply handler bound. A row
                    // with a null ROWSTATE fails the equality test and is left out.
                    if (grdBse.ItemsSource != null)
                        lstBSE = (grdBse.ItemsSource as List<ClientIdModificationGridEntity>).ToList().Where(i => i.ROWSTATE == "").ToList();

                    if (grdNse.ItemsSource != null)
                        lstNSE = (grdNse.ItemsSource as List<ClientIdModificationGridEntity>).ToList().Where(i => i.ROWSTATE == "").ToList();

                    // Example: if every loaded row was marked "U", both lists are empty and
                    // nothing is uploaded.
                    if (lstBSE.Count == 0 && lstNSE.Count == 0)
                    {
                        MessageHelper.Show("Details does not exist for Export");
                        lnresult = false;
                        return lnresult;
                    }


                    // Order matters: index 0 carries the BSE rows and index 1 the NSE rows, and
                    // both entries are always added, even when one list is empty.
                    _List.Add(new ListContainer
                    {
                        ListItem = DeCompressor.ExecuteCompressInByte(lstBSE),
                    });

                    _List.Add(new ListContainer
                    {
                        ListItem = DeCompressor.ExecuteCompressInByte(lstNSE),
                    });

                    byte[] binData = DeCompressor.ExecuteCompressInByte(_List);
                    string sFilename = "ClientIdMod_" + System.Guid.NewGuid().ToString() + ".txt";
                    objUploader = new Uploader(sFilename, binData);
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    IsLoading = true;
                    objUploader.StartUpload();
                    lnresult = true;
                    _List = null;
                    lstBSE = null;
                    lstNSE = null;
                }
            }
            return lnresult;
        }

        /// <summary>
        /// On a successful upload it passes the uploaded file's name to CallService, which in
        /// client ID mode calls Clientcodechangeexport. Any other state ends the busy state with a
        /// message. The handler detaches itself first; a new delegate for the same method and
        /// target removes the existing one.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                // The upload state is compared by its text, so only the "Uploaded" state
                // continues.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    CallService(e.ItemInfo.Name);
                }
                else
                {
                    IsLoading = false;
                    MessageHelper.Show("File has not been uploaded");
                }
            }
            catch (Exception envException)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(envException.Message, envException.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Detaches itself, ends the busy state and shows the error text.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }
        #endregion

        #region Whenever Any Change, this Event will be generated
        /// <summary>
        /// Acts only on dates typed by the user, not on values set from code. An empty value
        /// becomes today. When the date lies inside the company's start and end dates, settlement
        /// rows are reloaded if none are loaded, or if no loaded "NM", "NN" or "RN" row has an
        /// OP_DATE equal to the new date. Example: rows loaded for one day and a different day
        /// typed gives a count of 0, so CallSettlement runs again.
        /// </summary>
        private void dtTxnDt_Validate(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput)
            {
                DateEdit dtTxnDt = sender as DateEdit;
                if (dtTxnDt.EditValue == null) dtTxnDt.DateTime = DateTime.Now;

                if (Helper.DateCheck(dtpTranDate, CurrentCompany.Startdate, CurrentCompany.Enddate))
                {
                    if (leExchBookType.ItemsSource == null)
                        CallSettlement();
                    else
                    {
                        List<getSettlementMaster> _lstSettlemntMstr = leExchBookType.ItemsSource as List<getSettlementMaster>;
                        int count = _lstSettlemntMstr.Where(p => p.OP_DATE.Equals(dtpTranDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                        if (count == 0)
                            CallSettlement();
                    }
                }
            }
        }

        /// <summary>
        /// Any key pressed on a focused BSE row toggles its ROWSTATE between "U" and empty. Rows
        /// left at "U" are skipped by CommandExportData, so a second press restores a row to the
        /// export. It assumes the current item is a grid entity with a non-null ROWSTATE.
        /// </summary>
        private void grVwBse_KeyDown(object sender, KeyEventArgs e)
        {
            if (grVwBse.FocusedRowHandle >= 0 && grdBse.ItemsSource != null)
            {
                ClientIdModificationGridEntity lcRow = grdBse.CurrentItem as ClientIdModificationGridEntity;
                if (lcRow.ROWSTATE.Equals("U"))
                    lcRow.ROWSTATE = string.Empty;
                else
                    lcRow.ROWSTATE = "U";
            }
        }

        /// <summary>
        /// Same toggle for the NSE grid, with the same effect on export.
        /// </summary>
        private void grVwNse_KeyDown(object sender, KeyEventArgs e)
        {
            if (grVwNse.FocusedRowHandle >= 0 && grdNse.ItemsSource != null)
            {
                ClientIdModificationGridEntity lcRow = grdNse.CurrentItem as ClientIdModificationGridEntity;
                if (lcRow.ROWSTATE.Equals("U"))
                    lcRow.ROWSTATE = string.Empty;
                else
                    lcRow.ROWSTATE = "U";
            }
        }
        #endregion

        #region Proxy Completed
        /// <summary>
        /// Handles the CP/OTR reply. Result index 0 holds the grid rows for grdBse, and index 1 a
        /// list whose first entry is a zip with its name and bytes. The user is asked whether to
        /// download; on yes, a save dialog suggests the zip name with ".csv" replaced by ".zip" and
        /// writes the bytes. The handler detaches itself, and a failure in reading the reply is
        /// only logged.
        /// </summary>
        void _SystemSupportProxy_CpdealsCompleted(object sender, CpdealsCompletedEventArgs e)
        {
            _SystemSupportProxy.CpdealsCompleted -= new EventHandler<CpdealsCompletedEventArgs>(_SystemSupportProxy_CpdealsCompleted);
            IsLoading = false;
            try
            {
                List<ListContainer> objResult = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out objResult))
                {
                    List<clsZipFile> mList = DeCompressor.Execute<List<clsZipFile>>(objResult[1].ListItem) as List<clsZipFile>;
                    byte[] _byte = mList[0].ZipStream;
                    ConfirmationWindow wind = new ConfirmationWindow("Would you Wish To Download the File ?", "Confirmation Window");
                    wind.WorkDone += (paraFlag) =>
                    {
                        if (paraFlag)
                        {
                            SaveFileDialog save = new SaveFileDialog();
                            save.DefaultExt = "*.Zip";
                            save.Filter = "All files (*.Zip)|*.Zip";
                            string fileName = mList[0].ZipName;
                            fileName = fileName.Replace(".csv", ".zip");
                            save.DefaultFileName = fileName;
                            if (save.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(save.OpenFile());
                                writer.Write(_byte);
                                writer.Close();
                                var Result = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.Ok);
                                if (Result == ErrorWindow.Result.No)
                                    DeCompressor.UnZipFileOpen(save.FileName);
                            }
                            save = null;
                        }
                    };
                    wind.Show();
                    // The grid is bound right after the confirmation window is shown, whatever the
                    // download answer.
                    grdBse.ItemsSource = DeCompressor.Execute<List<ClientIdModificationGridEntity>>(objResult[0].ListItem);
                    mList = null;
                    objResult = null;

                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles both Clientcodechange replies. UserState "B" fills grdBse and any other value
        /// fills grdNse, and that grid's loading panel is cleared even when the reply carries an
        /// error. IsLoading is cleared on the first reply, so it can turn off while the other call
        /// is still pending.
        /// </summary>
        void _SystemSupportProxy_ClientcodechangeCompleted(object sender, ClientcodechangeCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                List<ClientIdModificationGridEntity> _lstBseSettlement = new List<ClientIdModificationGridEntity>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _lstBseSettlement))
                {

                    if (e.UserState.ToString() == "B")
                    {
                        grdBse.ShowLoadingPanel = false;
                        grdBse.ItemsSource = _lstBseSettlement;
                    }
                    else
                    {
                        grdNse.ShowLoadingPanel = false;
                        grdNse.ItemsSource = _lstBseSettlement;
                    }
                }

                if (e.UserState.ToString() == "B")
                    grdBse.ShowLoadingPanel = false;
                else
                    grdNse.ShowLoadingPanel = false;

                _lstBseSettlement = null;
            }
            catch (Exception Ex)
            {
                grdBse.ShowLoadingPanel = false;
                grdNse.ShowLoadingPanel = false;
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the reply to the export call. On success it offers to save the returned zip
        /// under its server name and writes the bytes to the chosen file. On error it shows the
        /// reply as text. Exceptions are shown rather than logged.
        /// </summary>
        void _SystemSupportProxy_ClientcodechangeexportCompleted(object sender, ClientcodechangeexportCompletedEventArgs e)
        {
            try
            {
                _SystemSupportProxy.ClientcodechangeexportCompleted -= new EventHandler<ClientcodechangeexportCompletedEventArgs>(_SystemSupportProxy_ClientcodechangeexportCompleted);
                IsLoading = false;
                if (e.Error == null)
                {
                    var Result = MessageHelper.Show("Data successfully exported\nWould you Wish To Download DAT files?", "Confirmation", MsgBoxBtnType.YesNo);
                    if (Result == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog save = new SaveFileDialog();
                        save.DefaultExt = "*.zip";
                        save.Filter = "All files (*.Zip)|*.Zip";
                        save.DefaultFileName = e.Result.ZipName;
                        save.FilterIndex = 1;
                        if (save.ShowDialog() == true)
                        {
                            BinaryWriter writer = new BinaryWriter(save.OpenFile());
                            writer.Write(e.Result.ZipStream);
                            writer.Close();
                            var Result1 = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
                            if (Result1 == ErrorWindow.Result.No)
                                DeCompressor.UnZipFileOpen(save.FileName);
                        }
                        save = null;
                    }
                }
                else
                {
                    MessageHelper.Show(e.Result.ToString(), "Error");
                }
            }
            catch (Exception Ex)
            {
                MessageHelper.Show(Ex.Message, "Error");
            }
        }

        /// <summary>
        /// Detaches itself, ends the busy state and, when the reply decompresses without error,
        /// passes the rows to getSettlement.
        /// </summary>
        void _MainReportProxy_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            _MainReportProxy.getSettlementmasterCompleted -= _MainReportProxy_getSettlementmasterCompleted;
            IsLoading = false;
            List<getSettlementMaster> lstSettlemntMstr = new List<getSettlementMaster>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lstSettlemntMstr))
                getSettlement(lstSettlemntMstr);
        }
        #endregion

        #region Methods
        /// <summary>
        /// Creates the selection entity and binds it to the selection group, builds the grid
        /// columns and wires the toolbar. CP and OTR modes then relabel the date and file fields,
        /// hide the institution-client option and retitle the first tab. CP mode also hides the
        /// terminal trade file field and shows the CP mismatch option.
        /// </summary>
        private void PageLoad()
        {
            _ClientIdModificationEntity = new ClientIdModificationEntity();
            grpSelection.DataContext = _ClientIdModificationEntity;
            GridColumnGenerator();
            ActionFunction();
            if (loFormTypeName == FormTypeName.CPDetails || loFormTypeName == FormTypeName.OTRDetails)
            {
                lblTranDt.Label = "Data Download Date";
                lblInstFamily.Label = "Terminal Trade File";
                lblIgInstClient.Visibility = System.Windows.Visibility.Collapsed;
                if (loFormTypeName == FormTypeName.CPDetails)
                {
                    lblInstFamily.Visibility = System.Windows.Visibility.Collapsed;
                    lblCPMismatch.Visibility = System.Windows.Visibility.Visible;
                }
                tbiBse.Header = "NSE Report";
            }
        }

        /// <summary>
        /// Uploads a trade file and shows its name. The box shows the name at once, before the
        /// upload finishes, and shows the old name unchanged if the user cancels.
        /// </summary>
        private void ctxtNSEFile_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            UploadFile(string.Empty);
            ctxtNSEFile.Text = TradeFile;
        }

        /// <summary>
        /// Uploads the new-format file and shows its name. In OTR mode an unchanged tcExTradefile
        /// stays shown when the dialog is cancelled, and the box empties when the picked trade file
        /// name clashes.
        /// </summary>
        private void ctxtBSEFile_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            UploadFile("NewFormat");
            ctxtBSEFile.Text = tcExTradefile;
        }

        /// <summary>
        /// Each mode describes its columns as pipe-separated strings read by position, so the six
        /// strings must have the same number of entries. Example: CP mode lists nine captions, nine
        /// field names, nine widths, nine formats, nine visibility flags and nine summary flags.
        /// Only client ID mode also builds grdNse, and only grdBse is cleared first. Errors are
        /// logged, not shown.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                string lcColCaption = string.Empty;
                string lcColName = string.Empty;
                string lcColVisible = string.Empty;
                string lcColWidth = string.Empty;
                string lcColFormat = string.Empty;
                string lcSummary = string.Empty;

                grdBse.Columns.Clear();
                SearchBox lreBox = new SearchBox();

                if (loFormTypeName == FormTypeName.CPDetails)
                {
                    lcColCaption = "Rec. Type|B/S|Participant|Tran. Order #|Tran. Trade #|Client Code|Client Name|Scrip Code|Scrip Name";
                    lcColName = "CMEMBERSHIPCODE|CBUYSELL|COTHERPARTICIPANT|CORDERNUMBER|CTERMINALNUMBER|OOWNCODE|CLIENTNAME|COMPCODE|SCRIPNAME";
                    lcColWidth = "70|40|100|100|100|90|250|90|250";
                    lcColFormat = "C|C|C|C|C|C|C|C|C";
                    lcColVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcSummary = "N|N|N|N|N|N|N|N|N";
                    lreBox.Generate(lcColCaption, lcColName, lcColVisible, lcColWidth, lcColFormat, lcSummary, grdBse);
                }
                else if (loFormTypeName == FormTypeName.OTRDetails)
                {
                    lcColCaption = "Rec. Type|B/S|Symbol|Series|Quantity|Total Value|Participant Code|Contract #|Order Number";
                    lcColName = "CMEMBERSHIPCODE|CBUYSELL|CNSESYMBOL|CNSESERIES|NQUANTITY|NTOTALVALUE|COTHERPARTICIPANT|CCONTRACT|CORDERNUMBER";
                    lcColWidth = "70|40|90|90|90|90|120|90|90";
                    lcColFormat = "C|C|C|C|N3|N3|C|C|C";
                    lcColVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcSummary = "N|N|N|N|Y|Y|N|N|N";
                    lreBox.Generate(lcColCaption, lcColName, lcColVisible, lcColWidth, lcColFormat, lcSummary, grdBse);
                }
                else
                {
                    // In this mode grdBse has sixteen columns, of which the last eight are created
                    // hidden. Quantity is the only BSE column with a summary.
                    lcColCaption = "BS|Order Number|Client Code|Old Client ID|Reported Code|Scrip Code|Scrip Name|Quantity|Old Inst Flag|Inst. Flag|Trade No|Market Rate|Bse Download Code|Terminal No|New Client Name|Old Client Name";
                    lcColName = "CBUYSELL|CORDERNUMBER|OOWNCODE|COLDCLIENTID|CTERMCODE|COMPCODE|CSCRIPNAME|NQUANTITY|COLDINSTFLAG|CINSTFLAG|CTRADENO|NMARKETRATE|CBSEDOWNLOADCODE|CTERMINALNUMBER|CNEWCLIENTNAME|COLDCLIENTNAME";
                    lcColWidth = "40|100|90|80|95|80|150|80|80|80|80|80|80|80|150|150";
                    lcColFormat = "C|C|C|C|C|C|C|NR|C|C|C|NR|C|C|C|C";
                    lcColVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                    lcSummary = "N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N";

                    lreBox.Generate(lcColCaption, lcColName, lcColVisible, lcColWidth, lcColFormat, lcSummary, grdBse);

                    lcColCaption = "BS|Terminal Code|Order Number|Old Cliend Id|Old Client Name|New Client Id|New Client Name|Scrip Code|Scrip Name|Quantity";
                    lcColName = "CBUYSELL|CTERMCODE|CORDERNUMBER|COLDCLIENTID|COLDCLIENTNAME|CNEWCLIENTID|CNEWCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NQUANTITY";
                    lcColWidth = "40|90|90|90|200|90|200|90|150|90";
                    lcColFormat = "C|C|C|C|C|C|C|C|C|NR";
                    lcColVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcSummary = "N|N|N|N|N|N|N|N|N|Y";

                    lreBox.Generate(lcColCaption, lcColName, lcColVisible, lcColWidth, lcColFormat, lcSummary, grdNse);
                }
                lcColCaption = null;
                lcColFormat = null;
                lcColName = null;
                lcColVisible = null;
                lcColWidth = null;
                lcSummary = null;
                lreBox = null;
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests the settlement master for the date shown in the date box. Its reply goes
        /// through the handler above to getSettlement.
        /// </summary>
        private void CallSettlement()
        {

            IsLoading = true;
            _MainReportProxy = ServiceFactory.CreateMainReportsClient();
            _MainReportProxy.getSettlementmasterCompleted += _MainReportProxy_getSettlementmasterCompleted;
            _MainReportProxy.getSettlementmasterAsync(9, "", "", 0, dtpTranDate.DateTime);
        }

        /// <summary>
        /// An empty list leaves the lookup as it was. Otherwise it keeps only the group codes the
        /// current mode uses, with OTR mode narrowed to "NN", "NW", "TN", "TW" and "RN". It then
        /// marks every kept row as selected, binds the rows to the lookup, refreshes its text and
        /// focuses it. Because all rows start selected, getSettlementDetails finds every code
        /// present until the user unticks some.
        /// </summary>
        private void getSettlement(List<getSettlementMaster> lstStlemntMstr)
        {
            if (lstStlemntMstr.Count > 0)
            {
                List<getSettlementMaster> gvStlmntMstr = new List<getSettlementMaster>();
                if (loFormTypeName == FormTypeName.CPDetails || loFormTypeName == FormTypeName.OTRDetails)
                {
                    if (loFormTypeName == FormTypeName.OTRDetails)
                        gvStlmntMstr = lstStlemntMstr.Where(obj => (obj.GROUPCODE == "NN" || obj.GROUPCODE == "NW" || obj.GROUPCODE == "TN" || obj.GROUPCODE == "TW" || obj.GROUPCODE == "RN")).ToList();
                    else
                        gvStlmntMstr = lstStlemntMstr.Where(obj => (obj.GROUPCODE == "NN" || obj.GROUPCODE == "NW" || obj.GROUPCODE == "RN" || obj.GROUPCODE == "NM" || obj.GROUPCODE == "C" || obj.GROUPCODE == "TN" || obj.GROUPCODE == "TW" || obj.GROUPCODE == "TM" || obj.GROUPCODE == "O")).ToList();
                }
                else
                    gvStlmntMstr = lstStlemntMstr.Where(obj => (obj.GROUPCODE == "NM" || obj.GROUPCODE == "C" || obj.GROUPCODE == "NN" || obj.GROUPCODE == "RN" || obj.GROUPCODE == "NW" || obj.GROUPCODE == "TM" || obj.GROUPCODE == "O" || obj.GROUPCODE == "TN" || obj.GROUPCODE == "TW")).ToList();

                gvStlmntMstr.ForEach(i => { i.NSelect = true; });
                leExchBookType.ItemsSource = gvStlmntMstr;
                FormatComboString();
                (leExchBookType as System.Windows.Controls.Control).Focus();
            }
        }

        /// <summary>
        /// Clears the lookup text. When at least one row is selected, it passes the lookup to
        /// Helper.ExchBookSettle; the outputs of that call are not used here.
        /// </summary>
        private void FormatComboString()
        {
            List<getSettlementMaster> _lstExBT = leExchBookType.ItemsSource as List<getSettlementMaster>;
            if (_lstExBT != null)
            {
                leExchBookType.Text = string.Empty;
                var lstSel = _lstExBT.Where(p => p.NSelect.Equals(true)).ToList();
                if (lstSel.Count > 0)
                {
                    string lcExchange = string.Empty;
                    int lnSettlement;
                    Helper.ExchBookSettle(leExchBookType, out lcExchange, out lcExchange, out lnSettlement);
                }
            }
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// Caption for the hosting window, chosen by mode.
        /// </summary>
        public string GetTitle()
        {
            if (loFormTypeName == FormTypeName.CPDetails)
                return "CP Details";
            else if (loFormTypeName == FormTypeName.OTRDetails)
                return "OTR Details Information";
            else
                return "Client ID Modification";
        }

        /// <summary>
        /// The date box gets first focus, because entering a date is what loads the settlement
        /// rows.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtpTranDate; }
        }

        #endregion

        /// <summary>
        /// Refreshes the lookup text after the user changes the row selection.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            FormatComboString();
        }

        /// <summary>
        /// Aborts any live service clients, detaches the handlers this control attached, and drops
        /// its grid data and control references. After this the control must not be used, since the
        /// named controls are null.
        /// </summary>
        public void Dispose()
        {
            if (_SystemSupportProxy != null)
            {
                _SystemSupportProxy.Abort();
                _SystemSupportProxy.ClientcodechangeCompleted -= new EventHandler<ClientcodechangeCompletedEventArgs>(_SystemSupportProxy_ClientcodechangeCompleted);
                _SystemSupportProxy.CpdealsCompleted -= new EventHandler<CpdealsCompletedEventArgs>(_SystemSupportProxy_CpdealsCompleted);
                _SystemSupportProxy.ClientcodechangeexportCompleted -= new EventHandler<ClientcodechangeexportCompletedEventArgs>(_SystemSupportProxy_ClientcodechangeexportCompleted);
                _SystemSupportProxy = null;
            }
            if (_MainReportProxy != null)
            {
                _MainReportProxy.Abort();
                _MainReportProxy.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);
                _MainReportProxy = null;
            }

            if (mOptionHis != null)
            {
                mOptionHis.Abort();
                mOptionHis = null;
            }

            dtpTranDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTxnDt_Validate);
            grVwBse.KeyDown -= new KeyEventHandler(grVwBse_KeyDown);
            grVwNse.KeyDown -= new KeyEventHandler(grVwNse_KeyDown);

            _ClientIdModificationEntity = null;
            btnBasic = null;
            chkIgInst = chkInst = null;
            dtpTranDate = null;
            grdBse.ItemsSource = grdNse.ItemsSource = null;
            grdBse.Columns.Clear();
            grdNse.Columns.Clear();
            grdNse = grdBse = null;
            grpSelection = null;
            grVwBse = grVwNse = null;
            layOutMain = null;
            lblTranDt = lblInstFamily = lblIgInstClient = null;
            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            (leExchBookType as MyLookUp).ItemsSource = null;
            leExchBookType = null;
            tabControlMain = null;
            tbiBse = tbiNse = null;
            TradeFile = null;
            _Upload = null;
            objUploader = null;
        }
    }
}
