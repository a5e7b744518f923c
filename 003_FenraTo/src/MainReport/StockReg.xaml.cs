/*
 * Runs the stock register report screen: the user picks a date range plus client, branch, DP and
 * scrip filters, then refreshes a grid or prints through a print options dialog. Startup is a
 * chain of asynchronous calls: setup parameters set the date limits, then a second call fills the
 * pool transaction combo. Refresh and every print output go through RefreshClick, which checks the
 * filters, copies them into fields and sends one StockRegisterData request. The completion handler
 * branches on the echoed user state to fill the grid, open a report preview, start a
 * DOS/file/printer job or run a PDF export with progress updates. Service clients are created for
 * each request, and each handler removes itself on completion, with Dispose as a backstop.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using System.ComponentModel;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using FenraTo.MainReportProxy;
using Model;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.QueryDataProxy;
using FenraTo.DayToDayProxy;
using System.IO;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using ButtonType = AppControls.ButtonType;
using FenraTo.Web.Reports;


//MainReports->Stock Register//

namespace FenraTo.MainReport
{
    public partial class StockReg : BaseControl, IBaseControl
    {   
        #region Variables
        
        /// <summary>
        /// Result zip name with ".txt" removed; it becomes the first part of the input string for
        /// the DOS print request.
        /// </summary>
        private string vZipFileName = String.Empty;
        private string ListFileName = String.Empty;
        /// <summary>
        /// _DpCode and _DPID are filled together when the DP lookup popup closes (the DPID through
        /// an out parameter), and cleared when the whole DP set is chosen.
        /// </summary>
        private string _DpCode = string.Empty;
        private string _DPID = string.Empty;
        /// <summary>
        /// Filled from the branch lookup when its popup closes; fncheckCriteria empties it when the
        /// whole branch set is chosen.
        /// </summary>
        private string _BranchName = string.Empty;
        private string _ScripName = string.Empty;
        /// <summary>
        /// Comma-separated client codes built by fncheckCriteria from the client box, or "" for all
        /// clients.
        /// </summary>
        private string _ClientCode = string.Empty;
        /// <summary>
        /// Comma-separated scrip codes built the same way from the scrip lookup text, or "" when
        /// the entire scrip box is ticked.
        /// </summary>
        private string _Scripcode = string.Empty;
        /// <summary>
        /// Str1 value of the selected pool transaction combo item, read during validation and sent
        /// with the data request.
        /// </summary>
        private string _PoolTransaction = string.Empty;
        /// <summary>
        /// Five pipe-separated values (output type, copies, company value, start date, end date)
        /// built in getStockReg and split again when the DOS request is sent.
        /// </summary>
        private string _lcDosCondition = string.Empty;
        /// <summary>
        /// Zip name returned by the progress service export; CommandZipSave offers it as the
        /// default file name.
        /// </summary>
        private string ZipFileName = String.Empty;
        /// <summary>
        /// The three tnEntire flags use 1 for "no filter, whole set" and 0 for "a code must be
        /// entered". They start at 1 and change only in the matching checkbox handlers.
        /// </summary>
        private int tnEntireClient = 1;
        private int tnEntireBranch = 1;
        private int tnEntireDP = 1;
        private bool SortingFlag = false;

        /// <summary>
        /// Service proxies are replaced each time a request is made, so these fields hold the
        /// latest client. Completion handlers and Dispose detach through them.
        /// </summary>
        MainReportProxy.MainReportsServiceClient loWebSrv = null;
        ReportDataProxy.MyServiceClient _loReportWebSrv = null;
        QueryDataProxy.QuanevoDataServiceClient objQuanevo = null;
        DayToDayProxy.DayToDayServiceClient day = null;
        ReportProgressDuplexProxy.ReportProgressServiceClient _loReportProgressServiceClient = null;
        AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Full client list from the last ClientListDet reply; the search window edits its NSelect
        /// flags, and SearchDone reads them.
        /// </summary>
        List<Model.getClientlisttable> lstClientlist = new List<Model.getClientlisttable>();
        List<Model.getClientlisttable> lstTempClientlist = new List<Model.getClientlisttable>();
        /// <summary>
        /// Only the first row is used, and its start date sets the earliest date both date editors
        /// accept.
        /// </summary>
        List<Model.GetSetupParameters> _SetupParameter = new List<Model.GetSetupParameters>();
        /// <summary>
        /// Email log rows for the current PDF export; progress callbacks update them in place by
        /// client code.
        /// </summary>
        private List<EmailLogGrid> mlist;
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Replaced by the dialog's options on OK. Until then this default instance is what the
        /// completion handlers read for IsClientEntire, IsCompanyEntire and cFileName.
        /// </summary>
        Model.PrintOptionsSC _PrintOptionsSC = new Model.PrintOptionsSC();
        private BillPrintOption usrBillPrintOption = null;
        /// <summary>
        /// A new engine is created for each save, so this field points at the latest download and
        /// its completion handler.
        /// </summary>
        DownloadEngine dwnldEng = new DownloadEngine();
        private string lcFilter = String.Empty;
        private LDSearchWindow frmSearch = null;
        /// <summary>
        /// The six column spec strings below are pipe-separated and parallel: position i in each
        /// describes the same search grid column, so all six must keep the same number of entries.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        SearchBox grdColumnGenerate = null;      
        SaveFileDialog fileDialog = null;
        #endregion

        /// <summary>
        /// InitializeComponent must run first because the following steps touch named controls such
        /// as navCrud. PageLoad only starts the asynchronous setup load, so the date limits and
        /// pool combo arrive later.
        /// </summary>
        public StockReg()
        {
            InitializeComponent();
            _CurrActionControl = navCrud;
            ButtonLoad();
            PageLoad();
            RolesFlipInitalized();
        }

        private void RolesFlipInitalized()
        {
            ShortCutBind();
        }
        /// <summary>
        /// Fills the shortcut info panel with name, key and description rows; the keys themselves
        /// are not bound here.
        /// </summary>
        private void ShortCutBind()
        {
            List<AppControls.tbllds> biostarlst = new List<tbllds>();
            biostarlst.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            biostarlst.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(biostarlst, true);
        }
        /// <summary>
        /// Runs from the navigation Info button; setting the flag shows the panel filled by
        /// ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Step one of the startup chain. The setup parameter reply sets the date limits and then
        /// starts StockRegLoadData, which fills the pool transaction combo.
        /// </summary>
        private void PageLoad()
        {
            day = ServiceFactory.CreateDayToDayClient();
            day.getSetupParameterCompleted += new EventHandler<DayToDayProxy.getSetupParameterCompletedEventArgs>(day_getSetupParameterCompleted);
            day.getSetupParameterAsync("");
        }

        #region -------------Print--------------

        /// <summary>
        /// Reuses the shared bill print option control for this report. It hides the groups this
        /// report does not use, shows the PDF zip option and then opens the control modally.
        /// Everything after OK happens in usrBillPrintOption_OkClickEvent.
        /// </summary>
        private void PrintClick()
        {
            usrBillPrintOption = new BillPrintOption(" ");
            // The output list is read from the control's resources once it has loaded, and the
            // Email entry is filtered out, so this dialog never offers email output.
            usrBillPrintOption.Loaded += new RoutedEventHandler((Src, e) =>
            {
                usrBillPrintOption.ccboOutput.ItemsSource = ((PrintComboSC)usrBillPrintOption.Resources["ComboFill"]).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            });
            // Default output file name shown in the dialog.
            usrBillPrintOption.ctxtFilename.Text = "STOCKREG";
            usrBillPrintOption.lytGrpClient.Visibility = System.Windows.Visibility.Visible;
            usrBillPrintOption.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
            usrBillPrintOption.lytItemEntAcc.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytPDFZIP.Visibility = System.Windows.Visibility.Visible;
            usrBillPrintOption.chkEntAcc.IsChecked = false;
            usrBillPrintOption.chkEntComp.IsChecked = false;
            usrBillPrintOption.lyitempdfZipAllClient.Label = "PDF Zip Clientwise Register";
            usrBillPrintOption.chkPDFZipAll.IsChecked = false;
            usrBillPrintOption.lyitemExchFormat.Visibility = System.Windows.Visibility.Visible;
            usrBillPrintOption.lytitmBrokageA.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageB.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytGrpSubClient.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytGrpReportOutput.Visibility = System.Windows.Visibility.Collapsed;
            // The OK event passes the chosen options as the sender, and the handler below casts it
            // back.
            usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);
            dxWindow = new BaseDXWindow() { Title = "Stock Register Printing", Content = usrBillPrintOption };
            // Clearing dxWindow on close lets Dispose skip a window that is already gone.
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            dxWindow.ShowDialog();
        }

        /// <summary>
        /// Asks the user to save the exported zip and, if they pick a file, streams ZipFileName
        /// from the server into it. It is used as the export panel's Save action and is also called
        /// directly when the progress service export finishes. It returns true whether the user
        /// saves, cancels or hits an error.
        /// </summary>
        public bool CommandZipSave()
        {
            ErrorWindow.Result r = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.NoYes);
            // Only an OK result goes on to the save dialog; any other answer returns without
            // downloading.
            if (r == ErrorWindow.Result.OK)
            {
                try
                {
                    // A fresh engine and handler for each save; the handler detaches itself in
                    // dwnldEng_DownloadFileCompleted.
                    dwnldEng = new DownloadEngine();
                    dwnldEng.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(dwnldEng_DownloadFileCompleted);
                    string fileName = ZipFileName;
                    fileDialog = new SaveFileDialog();
                    fileDialog.DefaultFileName = fileName;
                    bool? sucess = fileDialog.ShowDialog();
                    if (sucess == true)
                    {
                        // The target stream is opened from the dialog before the download starts,
                        // and the engine writes the server file into it.
                        dwnldEng.fileStream = fileDialog.OpenFile();
                        dwnldEng.fileDialog = fileDialog;
                        dwnldEng.DownloadReportFile(fileName, fileDialog.FileName);
                        // The loading panel stays up until dwnldEng_DownloadFileCompleted clears
                        // IsLoading.
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
            return true;
        }

        #endregion

        #region -------------Refresh--------------

        /// <summary>
        /// Shared entry point for Refresh and every print output. cCalledFor ("Refresh", "Window
        /// Preview", "Dos Preview" or "Export To PDF") is sent both as a request argument and as
        /// the user state, and the completion handler branches on it. Nothing is sent when
        /// validation fails.
        /// </summary>
        private void RefreshClick(string cCalledFor)
        {
            if (fncheckCriteria())
            {
                IsLoading = true;

                if (cCalledFor.Equals("Refresh"))
                {
                }
                else if (cCalledFor.Equals("Export To PDF"))
                {
                    // For a PDF export the view switches to the second tab and resets the export
                    // status panel. Save stays disabled until progress finishes or the export
                    // completes.
                    StockRegTab.SelectedTabIndex = 1;
                    DuplexExpStatus.IntializeValue();
                    DuplexExpStatus.ActControl.ShowSave = true;
                    DuplexExpStatus.ActControl.SaveFunc = CommandZipSave;
                    DuplexExpStatus.ActControl.EnableButton(ButtonType.Save, false);
                }
                // A ticked corporate action box sends 0 here; this is separate from the entire
                // scrip flag sent a few arguments later.
                int lnEntireScrip = 1;
                if (chkCorporateAct.IsChecked == true)
                    lnEntireScrip = 0;
                _loReportWebSrv = ServiceFactory.CreateMyReportsClient();
                _loReportWebSrv.StockRegisterDataCompleted += new EventHandler<ReportDataProxy.StockRegisterDataCompletedEventArgs>(_loReportWebSrv_StockRegisterDataCompleted);
                // The last argument comes back as e.UserState in
                // _loReportWebSrv_StockRegisterDataCompleted.
                _loReportWebSrv.StockRegisterDataAsync(tnEntireClient, tnEntireBranch, tnEntireDP, _ClientCode, _BranchName, _DpCode, _DPID, _PoolTransaction, dtStartDate.DateTime, dtEndDate.DateTime, lnEntireScrip, cCalledFor, chkentireScrip.IsChecked == true ? 1 : 0, _Scripcode, cCalledFor);
            }
            else
            {
                // Each empty required box gets its own message, so more than one can show. The
                // tnEntire checks keep a box that is disabled for "entire" from raising a message.
                if (leClientCode.Text.Trim() == "" && tnEntireClient == 0) MessageHelper.Show("Client Code cannot be left Empty.");
                if (leDPCodeDPID.Text.Trim() == "" && tnEntireDP == 0) MessageHelper.Show("DP ID cannot be left Empty.");
                if (leBranchCode.Text.Trim() == "" && tnEntireBranch == 0) MessageHelper.Show("Branch Code cannot be left Empty.");
            }
        }

        #endregion

        #region ---------Print & Preview-------------

        /// <summary>
        /// Handles OK in the print dialog. It keeps the chosen options, closes the dialog, records
        /// an option history entry, maps the output index to an action name and routes it through
        /// getStockReg.
        /// </summary>
        private void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            // The dialog raises OK with its options object as the sender.
            _PrintOptionsSC = (Model.PrintOptionsSC)sender;
            // The print control is detached from the window before it closes.
            dxWindow.Content = null;
            dxWindow.Close();
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            // The history text includes the chosen date range formatted dd/MM/yyyy.
            mOptionHistory.OptionHistoryAsync("Main Reports", "Main Report-Stock Register" + " From: " + dtStartDate.DateTime.ToString("dd/MM/yyyy") + " To:" + dtEndDate.DateTime.ToString("dd/MM/yyyy") + "-Print Click", 1702);
            // Index to action mapping: 0 Printer, 1 File, 2 Window Preview, 3 Dos Preview, 4
            // Export To PDF, anything else "". For example, index 3 gives "Dos Preview", which
            // getStockReg packs into _lcDosCondition before refreshing.
            if (_PrintOptionsSC.OutputIndex == 0) { _PrintOptionsSC.PrintOption = "Printer"; }
            else if (_PrintOptionsSC.OutputIndex == 1) { _PrintOptionsSC.PrintOption = "File"; }
            else if (_PrintOptionsSC.OutputIndex == 2) { _PrintOptionsSC.PrintOption = "Window Preview"; }
            else if (_PrintOptionsSC.OutputIndex == 3) { _PrintOptionsSC.PrintOption = "Dos Preview"; }
            else if (_PrintOptionsSC.OutputIndex == 4) { _PrintOptionsSC.PrintOption = "Export To PDF"; }
            else { _PrintOptionsSC.PrintOption = ""; }
            if (_PrintOptionsSC.PrintOption != null)
            {
                // The action name is passed as both tcAction and vUserState; getStockReg routes on
                // vUserState.
                getStockReg(_PrintOptionsSC.cFileName, Convert.ToInt32(_PrintOptionsSC.NoofCopies), CurrentCompany.Telnofen.ToString(), _PrintOptionsSC.PrintOption, _PrintOptionsSC.PrintOption);
            }
            else
            {
                MessageHelper.Show("Output Type not Selected");
            }
        }
        /// <summary>
        /// Detaches itself so a later history call on a new client does not leave handlers on old
        /// ones.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }


        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }
        #endregion


        #region ---------Client Search Window-------------


        private void ClientCodeLoad_Click(object sender, RoutedEventArgs e)
        {

            LoadSearchWin();
        }
        /// <summary>
        /// Space in the client code box opens the same search window as the button.
        /// </summary>
        private void ClientCodeLoad_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                LoadSearchWin();
            }
        }
        /// <summary>
        /// Builds a new search window each time. The client grid stays empty until the user checks
        /// a filter radio button, which starts the ClientListDet request.
        /// </summary>
        private void LoadSearchWin()
        {
            frmSearch = new LDSearchWindow();
            // Focus goes back to the client box, which receives the joined selection when the
            // search finishes.
            leClientCode.Focus();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            GridSearchColumnGenerator();
            frmSearch.Show();
        }

        /// <summary>
        /// Defines twelve search grid columns through parallel pipe-separated specs. The first
        /// column binds NSelect, the flag SearchDone reads to collect the chosen clients.
        /// </summary>
        private void GridSearchColumnGenerator()
        {
            grdColumnGenerate = new SearchBox();
            frmSearch.Columns.Clear();
            frmSearch.Title = "Client Search Window";
            lcFieldHeader = "Select|Client Code|Client Name|Br. Code|Terminal Code|Family|Sub-Family|Remisser Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code";
            lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE";
            lnColumnWidth = "70|150|200|100|100|100|100|100|100|100|100|100";
            lcDataType = "K|C|C|C|C|C|C|C|C|C|C|C";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, frmSearch.GridControl);
        }

        void frmSearch_Closed(object sender, EventArgs e)
        {
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
        }

        /// <summary>
        /// When the user confirms, it joins the trimmed OOWNCODE of every row with NSelect set,
        /// using commas. For example, selected rows "A01 " and "B02" give "A01,B02" in the client
        /// box. The window is hidden rather than closed, and exceptions are written to the error
        /// log instead of being shown.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    string vSelectedClClode = string.Join(",", lstClientlist.Where(x => x.NSelect == true).Select(y => (y.OOWNCODE.Trim())).ToList());
                    leClientCode.Text = vSelectedClClode;
                    frmSearch.Hide();
                    completedWork = false;
                    // Clearing the data context and the radio handler means a later search needs a
                    // new window from LoadSearchWin to reload clients.
                    frmSearch.DataContext = null;
                    frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Turns the checked radio button's label into the server filter: "All" becomes "Refresh",
        /// "0-9" is sent as is, and any other label gets "%" appended, so "A" is sent as "A%".
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            lcFilter = ((ContentControl)sender).Content.ToString();
            if (lcFilter == "All")
                lcFilter = "Refresh";
            else if (lcFilter == "0-9")
                lcFilter = "0-9";
            else
                lcFilter = lcFilter + "%";
            // The loading panel stays on until loWebSrv_ClientListDetCompleted turns it off.
            frmSearch.GridControl.ShowLoadingPanel = true;
            // A new client for each filter click; its handler removes itself when the reply
            // arrives.
            loWebSrv = ServiceFactory.CreateMainReportsClient();
            loWebSrv.ClientListDetCompleted += new EventHandler<MainReportProxy.ClientListDetCompletedEventArgs>(loWebSrv_ClientListDetCompleted);
            loWebSrv.ClientListDetAsync(lcFilter);
        }

        private void LoadClientList(string lcFilter)
        {
            if (lcFilter.Trim() == "")
            {
            }
            else if (lcFilter.Trim() == "0-9")
            {
                lstTempClientlist = lstClientlist.Where(x => !char.IsLetter(((x.FIBSACCT).ToArray())[0])).ToList();
            }
            else if (!(lcFilter.Trim() == ""))
                lstTempClientlist = lstClientlist.Where(x => x.FIBSACCT.StartsWith(lcFilter)).ToList();

            frmSearch.GridControl.ItemsSource = lstTempClientlist.Distinct(new ClientlisttableComparer()).OrderBy(p => p.FIBSACCT).ThenBy(p => p.OOWNCODE).ToList();
            lstTempClientlist = null;
            lstTempClientlist = lstClientlist;
        }
        #endregion

        #region -----------Button Click-------------

        /// <summary>
        /// Connects the navigation bar's Print, Refresh and Info buttons. Each lambda returns true
        /// after starting its action.
        /// </summary>
        private void ButtonLoad()
        {
            navCrud.PrintFunc = () => { PrintClick(); return true; };
            navCrud.RefreshFunc = () => { RefreshClick("Refresh"); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        #endregion


        #region -----------Events-------------

        /// <summary>
        /// Sets whether the client, branch and DP lookups are enabled; startup calls it with all
        /// false.
        /// </summary>
        private void EnableControls(bool clCode, bool brCode, bool DpCode)
        {
            leClientCode.IsEnabled = clCode;
            leBranchCode.IsEnabled = brCode;
            leDPCodeDPID.IsEnabled = DpCode;
        }

        /// <summary>
        /// Ticking the box disables and clears the scrip lookup. Unticking enables it, and the
        /// scrip list is fetched only the first time, while the lookup has no items.
        /// </summary>
        private void chkentireScrip_Checked(object sender, RoutedEventArgs e)
        {
            if (chkentireScrip.IsChecked == true)
            {
                leScripCode.IsEnabled = false;
                leScripCode.Text = string.Empty;
            }
            else
            {
                leScripCode.IsEnabled = true;
                leScripCode.Text = string.Empty;
                if (leScripCode.ItemsSource == null)
                {
                    IsLoading = true;
                    objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                    objQuanevo.getDematClientLstAsync(2, string.Empty, string.Empty, string.Empty);
                    objQuanevo.getDematClientLstCompleted += new EventHandler<QueryDataProxy.getDematClientLstCompletedEventArgs>(objQuanevo_getDematClientLstCompleted);
                }
            }
        }

        /// <summary>
        /// Keeps tnEntireBranch in step with the checkbox and clears the branch text in both
        /// directions. The branch master list is loaded only once, on the first untick.
        /// </summary>
        private void chkentireBranch_Checked(object sender, RoutedEventArgs e)
        {
            if (chkentireBranch.IsChecked == true)
            {
                leBranchCode.IsEnabled = false;
                leBranchCode.Text = string.Empty;
                tnEntireBranch = 1;
            }
            else
            {
                leBranchCode.IsEnabled = true;
                leBranchCode.Text = string.Empty;
                tnEntireBranch = 0;
                if (leBranchCode.ItemsSource == null)
                {
                    IsLoading = true;
                    loWebSrv = ServiceFactory.CreateMainReportsClient();
                    loWebSrv.BranchMasterCompleted += new EventHandler<MainReportProxy.BranchMasterCompletedEventArgs>(loWebSrv_BranchMasterCompleted);
                    loWebSrv.BranchMasterAsync();
                }
            }
        }

        /// <summary>
        /// Only switches the editing state and the flag; client codes come from the search window
        /// or typing, not from a list loaded here.
        /// </summary>
        private void chkentireClient_Checked(object sender, RoutedEventArgs e)
        {
            if (chkentireClient.IsChecked == true)
            {
                leClientCode.IsEnabled = false;
                leClientCode.IsReadOnly = true;
                tnEntireClient = 1;
            }
            else
            {
                leClientCode.IsEnabled = true;
                leClientCode.IsReadOnly = false;
                tnEntireClient = 0;
            }

        }

        /// <summary>
        /// Same pattern as branch: the flag follows the checkbox, and the DP list is requested only
        /// while the lookup has no items. It reuses the existing loWebSrv rather than creating a
        /// client.
        /// </summary>
        private void chkentireDP_Checked(object sender, RoutedEventArgs e)
        {
            if (chkentireDP.IsChecked == true)
            {
                leDPCodeDPID.IsEnabled = false;
                leDPCodeDPID.IsReadOnly = true;
                tnEntireDP = 1;
            }
            else
            {
                leDPCodeDPID.IsEnabled = true;
                leDPCodeDPID.IsReadOnly = false;
                tnEntireDP = 0;
                if (leDPCodeDPID.ItemsSource == null)
                {
                    IsLoading = true;
                    loWebSrv.DPIDMasterDetCompleted += new EventHandler<MainReportProxy.DPIDMasterDetCompletedEventArgs>(loWebSrv_DPIDMasterDetCompleted);
                    loWebSrv.DPIDMasterDetAsync();
                }
            }
        }

        /// <summary>
        /// The branch value used in the request comes from this popup close, not from the text that
        /// fncheckCriteria checks.
        /// </summary>
        private void leBranchCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            _BranchName = Helper.BranchCode(leBranchCode);

        }
        private void leScripCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            _ScripName = Helper.getClientListDetails(leScripCode);
        }

        /// <summary>
        /// Both DP code and DPID come from the lookup in one call, with the DPID returned through
        /// the out parameter.
        /// </summary>
        private void leDPCodeDPID_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            _DpCode = Helper.DPCodeDPIP(leDPCodeDPID, out _DPID);
        }
        #endregion

        /// <summary>
        /// Checks the filters in order (branch, client, DP, scrip) and copies them into the request
        /// fields. It returns false at the first required box that is empty, so fields set earlier
        /// in the same pass keep their new values. Branch and DP are checked only for non-empty
        /// text; their values come from the popup close handlers.
        /// </summary>
        private bool fncheckCriteria()
        {
            if (tnEntireBranch == 1)
                _BranchName = string.Empty;
            else
            {
                if (leBranchCode.Text.Trim() == "")
                    return false;
            }

            if (tnEntireClient == 0)
            {
                if (leClientCode.Text.Trim() == "")
                    return false;
                else
                    if (leClientCode.Text.Contains(';'))
                    _ClientCode = leClientCode.Text.Replace(";", ",");
                else _ClientCode = leClientCode.Text;
            }
            else
                _ClientCode = "";


            if (tnEntireDP == 1)
            {
                _DpCode = "";
                _DPID = "";
            }
            else
            {
                if (leDPCodeDPID.Text.Trim() == "")
                    return false;
            }

            // A scrip list is required only when the entire scrip box is explicitly unticked.
            if (chkentireScrip.IsChecked == false)
            {
                if (leScripCode.Text.Trim() == "")
                    return false;
                else
                    if (leScripCode.Text.Contains(';'))
                    _Scripcode = leScripCode.Text.Replace(";", ",");
                else _Scripcode = leScripCode.Text;
            }
            else
                _Scripcode = "";

            // Needs a selected pool item; startup selects index 1 once StockRegLoadData returns.
            _PoolTransaction = ((Model.tblld)cboIncludePooTrans.SelectedItem).Str1;
            return true;
        }

        /// <summary>
        /// Routes by output name. Window Preview and Export To PDF go straight to RefreshClick. Dos
        /// Preview, File and Printer all refresh as "Dos Preview" after storing their details in
        /// _lcDosCondition. An empty name does nothing.
        /// </summary>
        private void getStockReg(string cOutputFileName, Int32 tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            if (vUserState.Equals("Window Preview") || vUserState.Equals("Export To PDF"))
                RefreshClick(vUserState);
            else
            {
                if (vUserState.Equals("Dos Preview") || vUserState.Equals("File") || vUserState.Equals("Printer"))
                {
                    string DFrom = dtStartDate.DateTime.ToString("dd/MM/yyyy");
                    string DTo = dtEndDate.DateTime.ToString("dd/MM/yyyy");
                    // With Printer, 2 copies and the dialog dates, this gives
                    // "Printer|2|<company>|<start>|<end>", which is later split back into five
                    // parts at indexes 0 to 4.
                    _lcDosCondition = vUserState + "|" + tnNoOfCopies + "|" + tcCompnayName + "|" + DFrom + "|" + DTo;
                    RefreshClick("Dos Preview");
                }
            }
        }

        /// <summary>
        /// Keeps the email log list so progress callbacks can update the same rows the status panel
        /// shows, then starts the panel's timer.
        /// </summary>
        public void InitialiseChartGrid(List<EmailLogGrid> lstEmailLogGrid)
        {
            mlist = lstEmailLogGrid;
            DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
            DuplexExpStatus.myFlipper.StartTimer();
        }





        #region ------------WCF proxy--------------

        /// <summary>
        /// Last step of startup. It binds the pool transaction options, showing Str2 and reading
        /// Str1, and preselects the second item so validation has a value to read.
        /// </summary>
        private void loWebSrv_StockRegLoadDataCompleted(object sender, StockRegLoadDataCompletedEventArgs e)
        {
            IsLoading = false;
            List<Model.tblld> lstIndexID = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out lstIndexID))
                {
                    cboIncludePooTrans.ItemsSource = lstIndexID;
                    cboIncludePooTrans.DisplayMember = "Str2";
                    cboIncludePooTrans.ValueMember = "Str1";
                    cboIncludePooTrans.SelectedIndex = 1;
                }
            }
        }

        /// <summary>
        /// Stores the reply as the full client list and points the temp list at the same instance.
        /// An empty reply shows a message and clears the grid; otherwise the rows are shown sorted
        /// by FIBSACCT.
        /// </summary>
        private void loWebSrv_ClientListDetCompleted(object sender, MainReportProxy.ClientListDetCompletedEventArgs e)
        {
            loWebSrv.ClientListDetCompleted -= new EventHandler<MainReportProxy.ClientListDetCompletedEventArgs>(loWebSrv_ClientListDetCompleted);

            frmSearch.GridControl.ShowLoadingPanel = false;
            // On a failed call nothing is bound, but the loading panel has already been turned off
            // above.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out lstClientlist))
                {
                    lstTempClientlist = lstClientlist;
                    if (lstClientlist.Count == 0)
                    {
                        MessageHelper.Show("No data found for selection");
                        frmSearch.ItemsSource = null;
                    }
                    else
                        frmSearch.ItemsSource = lstClientlist.OrderBy(x => x.FIBSACCT);
                }
            }
        }

        /// <summary>
        /// Binds the branch lookup. Because of the null ItemsSource check in the checkbox handler,
        /// this list is requested only once per screen.
        /// </summary>
        private void loWebSrv_BranchMasterCompleted(object sender, MainReportProxy.BranchMasterCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.BranchMasterCompleted -= new EventHandler<MainReportProxy.BranchMasterCompletedEventArgs>(loWebSrv_BranchMasterCompleted);
            List<Model.GetBranchMaster> lstBranchMaster = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out lstBranchMaster))
                {
                    leBranchCode.ItemsSource = lstBranchMaster;
                }
            }
        }


        /// <summary>
        /// Binds the scrip lookup with the demat client list, requested the first time the entire
        /// scrip box is unticked.
        /// </summary>
        private void objQuanevo_getDematClientLstCompleted(object sender, QueryDataProxy.getDematClientLstCompletedEventArgs e)
        {
            IsLoading = false;
            objQuanevo.getDematClientLstCompleted -= new EventHandler<QueryDataProxy.getDematClientLstCompletedEventArgs>(objQuanevo_getDematClientLstCompleted);
            List<Model.getClientlisttable> lstBenMaster = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out lstBenMaster))
                {
                    leScripCode.ItemsSource = lstBenMaster;
                }
            }
        }

        /// <summary>
        /// Binds the DP lookup, requested the first time the entire DP box is unticked.
        /// </summary>
        private void loWebSrv_DPIDMasterDetCompleted(object sender, MainReportProxy.DPIDMasterDetCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.DPIDMasterDetCompleted -= new EventHandler<MainReportProxy.DPIDMasterDetCompletedEventArgs>(loWebSrv_DPIDMasterDetCompleted);
            List<Model.GetBenMaster> lstBenMaster = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out lstBenMaster))
                {
                    leDPCodeDPID.ItemsSource = lstBenMaster;
                }
            }
        }

        /// <summary>
        /// Applies the setup parameters, then starts the pool transaction load. The reply is a
        /// container list whose first item holds the serialized setup rows. An empty container list
        /// throws on index 0, and the catch logs it, so the pool combo load below does not start.
        /// </summary>
        void day_getSetupParameterCompleted(object sender, getSetupParameterCompletedEventArgs e)
        {
            IsLoading = false;
            day.getSetupParameterCompleted -= new EventHandler<getSetupParameterCompletedEventArgs>(day_getSetupParameterCompleted);
            try
            {
                List<ListContainer> lstContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (DeCompressor.Execute(e.Result, out lstContainer))
                        _SetupParameter = DeCompressor.Execute<List<GetSetupParameters>>(lstContainer[0].ListItem);
                }
                // With no setup rows the date editors keep their XAML defaults and limits; the
                // rest still runs.
                if (_SetupParameter != null && _SetupParameter.Count > 0)
                {
                    // The start date defaults to the setup start date and both editors run from
                    // that date up to today, while the end date defaults to today.
                    dtStartDate.EditValue = Convert.ToDateTime(_SetupParameter[0]._DLDStartDate);
                    dtStartDate.MinValue = Convert.ToDateTime(_SetupParameter[0]._DLDStartDate);
                    dtStartDate.MaxValue = DateTime.Today;
                    dtEndDate.EditValue = DateTime.Today;
                    dtEndDate.MinValue = Convert.ToDateTime(_SetupParameter[0]._DLDStartDate);
                    dtEndDate.MaxValue = DateTime.Today;
                }
                // Client, branch and DP lookups start disabled; the entire checkboxes enable them
                // when unticked.
                EnableControls(false, false, false);
                loWebSrv = ServiceFactory.CreateMainReportsClient();
                IsLoading = true;
                loWebSrv.StockRegLoadDataCompleted += new EventHandler<MainReportProxy.StockRegLoadDataCompletedEventArgs>(loWebSrv_StockRegLoadDataCompleted);
                loWebSrv.StockRegLoadDataAsync();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles every StockRegisterData reply and branches on the echoed user state. Window
        /// Preview builds a report, Refresh binds the grid, Dos Preview sends a second request for
        /// text output, and Export To PDF starts client PDF generation by one of two services.
        /// </summary>
        private void _loReportWebSrv_StockRegisterDataCompleted(object sender, ReportDataProxy.StockRegisterDataCompletedEventArgs e)
        {
            _loReportWebSrv.StockRegisterDataCompleted -= new EventHandler<ReportDataProxy.StockRegisterDataCompletedEventArgs>(_loReportWebSrv_StockRegisterDataCompleted);
            IsLoading = false;

            List<clsZipFile> lstZipFile = null;
            List<Model.modStockReg> lstSRDataSource = null;

            // This branch calls ErrorHandle first, so e.Result is read only when the call
            // succeeded.
            if (e.UserState.Equals("Window Preview"))
            {
                if (!DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    return;
                string vFileName = e.Result.ZipName.ToString().Replace(".txt", "");

                // The IsClientEntire option is also passed to the report as pcExFormat.
                string vSumString = _PrintOptionsSC.IsClientEntire ? "1" : "0";

                // Unpacks the returned zip's ".xml" content before the report is created.
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                RptStockReg loStockRgsList = new RptStockReg();
                // Header parameters come from the current company and the chosen dates; the
                // registration and compliance parameters are sent as empty strings.
                loStockRgsList.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                loStockRgsList.Parameters["pcAdd"].Value = CurrentCompany.address1;
                loStockRgsList.Parameters["pcAdd1"].Value = CurrentCompany.address2;
                loStockRgsList.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                loStockRgsList.Parameters["pcTransactionDate"].Value = dtStartDate.DateTime.ToString("dd/MM/yyyy");
                loStockRgsList.Parameters["pcLedgerDate"].Value = dtEndDate.DateTime.ToString("dd/MM/yyyy");
                loStockRgsList.Parameters["pcExFormat"].Value = _PrintOptionsSC.IsClientEntire ? "1" : "0";
                loStockRgsList.Parameters["pCinNumber"].Value = "";
                loStockRgsList.Parameters["pRegTelnoFen"].Value = "";
                loStockRgsList.Parameters["pRegCompanyAddress"].Value = "";
                loStockRgsList.Parameters["pRegCompanyAddress1"].Value = "";
                loStockRgsList.Parameters["pRegCompanyAddress2"].Value = "";
                loStockRgsList.Parameters["pRegCompanyFax"].Value = "";
                loStockRgsList.Parameters["pRegCompanyTel"].Value = "";
                loStockRgsList.Parameters["pRegCompanyEmail"].Value = "";
                loStockRgsList.Parameters["pRegCompanyWebSite"].Value = "";
                loStockRgsList.Parameters["pRegComplianceOfficer"].Value = "";
                loStockRgsList.Parameters["pRegCompEmail"].Value = "";
                loStockRgsList.Parameters["pRegCompContact"].Value = "";
                // The zip name without its extension, so "STOCK.zip" becomes "STOCK".
                loStockRgsList.Parameters["pcZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                // The instance is not kept; the constructor receives the report and this control.
                new ReportModel(loStockRgsList, this);


            }
            else
            {
                // Only a successful call goes further. A Refresh reply with a result is a list of
                // zip parts put back together by DeSerializeLarge. An export reply is the email
                // log list for the status panel. Any other state is deserialized straight into
                // rows.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (e.UserState.Equals("Refresh") && e.Result != null && DeCompressor.Execute(e.Result, out lstZipFile))
                        lstSRDataSource = DeCompressor.DeSerializeLarge<Model.modStockReg>(lstZipFile, true);
                    else if (e.UserState.Equals("Export To PDF"))
                    {
                        List<EmailLogGrid> lstEmailLogGrid = new List<EmailLogGrid>();
                        DeCompressor.Execute(e.Result, out lstEmailLogGrid);
                        InitialiseChartGrid(lstEmailLogGrid);
                    }
                    else
                        DeCompressor.Execute(e.Result, out lstSRDataSource);

                    // e.Result is read here for every state. A null result on Refresh
                    // skips deserialization above and leaves the names empty here.
                    vZipFileName = e.Result != null ? e.Result.ZipName.ToString().Replace(".txt", "") : string.Empty;

                    ListFileName = e.Result != null ? e.Result.ZipName : string.Empty;

                    // DOS request input: zip name, then the dialog's file name, so "STOCK" and
                    // "STOCKREG" give "STOCK|STOCKREG".
                    string rptInput = vZipFileName + "|" + _PrintOptionsSC.cFileName;

                    // The transfer date column gets fresh dd/MM/yyyy settings on every reply, and
                    // DateTime.MinValue is shown as blank text.
                    grdStockReg.Columns["Transferdate"].EditSettings = new TextEditSettings();
                    grdStockReg.Columns["Transferdate"].EditSettings.DisplayFormat = "dd/MM/yyyy";
                    ((TextEditSettings)grdStockReg.Columns["Transferdate"].EditSettings).MaskUseAsDisplayFormat = true;
                    grdStockReg.Columns["Transferdate"].EditSettings.NullValue = DateTime.MinValue;
                    grdStockReg.Columns["Transferdate"].EditSettings.NullText = "";

                    // Only Refresh binds rows to the grid; the print outputs leave the grid as it
                    // was.
                    if (e.UserState.Equals("Refresh"))
                    {
                        grdStockReg.ItemsSource = lstSRDataSource;
                        grdStockReg.Focus();
                    }
                    else if (e.UserState.Equals("Dos Preview"))
                    {
                        // The output type, index 0, is sent as the user state too, so the DOS
                        // completion handler can choose the destination. Index 1 must parse as an
                        // int copy count.
                        IsLoading = true;
                        string[] strValues = _lcDosCondition.Split(new string[] { "|" }, StringSplitOptions.None);
                        _loReportWebSrv = ServiceFactory.CreateMyReportsClient();
                        _loReportWebSrv.DosStockRegisterCompleted += new EventHandler<ReportDataProxy.DosStockRegisterCompletedEventArgs>(_loReportWebSrv_DosStockRegisterCompleted);
                        _loReportWebSrv.DosStockRegisterAsync(rptInput, strValues[0], Convert.ToInt32(strValues[1]), strValues[2], strValues[3], strValues[4], strValues[0]);
                    }
                    else if (e.UserState.Equals("Export To PDF"))
                    {
                        // IsCompanyEntire chooses the service. Unticked, it uses the one-shot
                        // report service and saves when that call returns. Ticked, it uses the
                        // duplex progress service, which pushes per-client status while the PDFs
                        // are built.
                        int tnEntireCompany = _PrintOptionsSC.IsCompanyEntire ? 1 : 0;
                        string vGroupSummary = _PrintOptionsSC.IsClientEntire ? "1" : "0";
                        // The list of accounts to export comes from the reply's DataFileName.
                        List<string> vListAcc = e.DataFileName;
                        if (tnEntireCompany == 0)
                        {
                            IsLoading = true;
                            _loReportWebSrv = ServiceFactory.CreateMyReportsClient();
                            _loReportWebSrv.GenerateClientStockRegisterCompleted += new EventHandler<ReportDataProxy.GenerateClientStockRegisterCompletedEventArgs>(_loReportWebSrv_GenerateClientStockRegisterCompleted);
                            _loReportWebSrv.GenerateClientStockRegisterAsync(dtStartDate.DateTime, dtEndDate.DateTime, CurrentCompany.Telnofen, vListAcc, tnEntireCompany, CurrentCompany.address1, CurrentCompany.address2, CurrentCompany.FinancialYear, vGroupSummary);
                        }
                        else if (tnEntireCompany == 1)
                        {
                            _loReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                            // Progress pushes arrive through ServiceFactory; the subscription is
                            // removed when the status panel raises PDFCompleted.
                            ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                            DuplexExpStatus.PDFCompleted += (srv, e1) =>
                            {
                                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                            };
                            _loReportProgressServiceClient.GenerateClientStockRegisterCompleted += new EventHandler<ReportProgressDuplexProxy.GenerateClientStockRegisterCompletedEventArgs>(_loReportProgressServiceClient_GenerateClientStockRegisterCompleted);
                            _loReportProgressServiceClient.GenerateClientStockRegisterAsync(dtStartDate.DateTime, dtEndDate.DateTime, CurrentCompany.Telnofen, vListAcc, tnEntireCompany, CurrentCompany.address1, CurrentCompany.address2, CurrentCompany.FinancialYear, vGroupSummary);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Applies one progress push. Each status entry updates every mlist row whose trimmed
        /// CCLIENTCODE equals the trimmed ClientID, so " A01" matches "A01", and the panel is
        /// refreshed once per entry. Save is enabled once the panel's pending progress reaches zero
        /// or below.
        /// </summary>
        void proxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            Model.ReportStatusByre reportStatus = e.ReportStatusn;
            // ClientDetails holds a serialized list of ReportStatus entries.
            List<ReportStatus> lstStatus = (List<ReportStatus>)Serialization.Server.Deserialize(reportStatus.ClientDetails);
            foreach (ReportStatus item in lstStatus)
            {
                mlist
                    .Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim())
                    .Select(Y => Y).ToList()
                    .ForEach(Z =>
                 {
                     Z.CSENDSTATUS = item.Status;
                     Z.ErrorDescription = item.ErrorDescription;
                     Z.FILENAME = item.FileName;
                     Z.FILELOCATION = item.FileLocation;
                 });
                DuplexExpStatus.StatusUpdate(mlist, item.Status, "PDF File Generation Completed");
            }

            if (DuplexExpStatus.controlPendingContext.ProgressValue <= 0)
            {
                DuplexExpStatus.ActControl.EnableButton(ButtonType.Save, true);
            }
        }

        private void _loReportProgressServiceClient_GeneratePdfCompleted(object sender, AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
            }
        }

        /// <summary>
        /// End of the duplex export. It enables Save, records the zip name and prompts to save at
        /// once through CommandZipSave; the Save button can run the same prompt again later.
        /// </summary>
        void _loReportProgressServiceClient_GenerateClientStockRegisterCompleted(object sender, FenraTo.ReportProgressDuplexProxy.GenerateClientStockRegisterCompletedEventArgs e)
        {
            DuplexExpStatus.ActControl.EnableButton(ButtonType.Save, true);
            _loReportWebSrv.GenerateClientStockRegisterCompleted -= new EventHandler<ReportDataProxy.GenerateClientStockRegisterCompletedEventArgs>(_loReportWebSrv_GenerateClientStockRegisterCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                ZipFileName = e.Result.ZipName;
                CommandZipSave();

            }
        }

        /// <summary>
        /// Sends the DOS output's file bytes to the local print helper, with the destination chosen
        /// from the echoed output type.
        /// </summary>
        private void _loReportWebSrv_DosStockRegisterCompleted(object sender, ReportDataProxy.DosStockRegisterCompletedEventArgs s)
        {
            IsLoading = false;
            _loReportWebSrv.DosStockRegisterCompleted -= new EventHandler<ReportDataProxy.DosStockRegisterCompletedEventArgs>(_loReportWebSrv_DosStockRegisterCompleted);
            if (DeCompressor.ErrorHandle(s.Error, "", null, ""))
            {
                // File gives 2, Printer gives 1, and anything else gives 4; the "Dos Preview"
                // state sent from a Dos Preview choice therefore gives 4.
                int lnDestination = s.UserState.Equals("File") ? 2 : s.UserState.Equals("Printer") ? 1 : 4;
                PrintFactory.PrintData(s.Result.ZipName, s.Result.ZipStream, lnDestination);
            }
        }

        /// <summary>
        /// End of the one-shot export. It offers the returned zip for saving with the same steps as
        /// CommandZipSave, but takes the name straight from the reply.
        /// </summary>
        void _loReportWebSrv_GenerateClientStockRegisterCompleted(object sender, ReportDataProxy.GenerateClientStockRegisterCompletedEventArgs e)
        {
            _loReportWebSrv.GenerateClientStockRegisterCompleted -= new EventHandler<ReportDataProxy.GenerateClientStockRegisterCompletedEventArgs>(_loReportWebSrv_GenerateClientStockRegisterCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                byte[] filecontent = e.Result.ZipStream;
                ErrorWindow.Result r = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.NoYes);
                if (r == ErrorWindow.Result.OK)
                {
                    try
                    {
                        dwnldEng = new DownloadEngine();
                        dwnldEng.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(dwnldEng_DownloadFileCompleted);
                        string fileName = e.Result.ZipName;
                        fileDialog = new SaveFileDialog();
                        fileDialog.DefaultFileName = fileName;
                        bool? sucess = fileDialog.ShowDialog();
                        if (sucess == true)
                        {
                            dwnldEng.fileStream = fileDialog.OpenFile();
                            dwnldEng.fileDialog = fileDialog;
                            dwnldEng.DownloadReportFile(fileName, fileDialog.FileName);
                            StartLoadingPanel("Downloading Files..");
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
        /// Detaches itself from the engine that raised it and clears the loading state set before
        /// the download.
        /// </summary>
        private void dwnldEng_DownloadFileCompleted(string DownloadFile)
        {
            dwnldEng.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(dwnldEng_DownloadFileCompleted);
            IsLoading = false;
            MessageHelper.Show("File Downloaded Successfully");
        }
        #endregion
        
        #region IBaseControl

        /// <summary>
        /// Title for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Stock Register";
        }

        /// <summary>
        /// chkentireClient receives focus first when the screen opens.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return chkentireClient; }
        }
        #endregion
        #region IDisposable Members

        /// <summary>
        /// Detaches handlers, aborts any service clients that were created, empties lists and drops
        /// references to child controls. Each proxy block checks for null because proxies exist
        /// only after their first request. After this runs, most fields are null and the control
        /// cannot be used again.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.StockRegLoadDataCompleted -= new EventHandler<MainReportProxy.StockRegLoadDataCompletedEventArgs>(loWebSrv_StockRegLoadDataCompleted);
                loWebSrv.ClientListDetCompleted -= new EventHandler<MainReportProxy.ClientListDetCompletedEventArgs>(loWebSrv_ClientListDetCompleted);
                loWebSrv.BranchMasterCompleted -= new EventHandler<MainReportProxy.BranchMasterCompletedEventArgs>(loWebSrv_BranchMasterCompleted);
                loWebSrv.DPIDMasterDetCompleted -= new EventHandler<MainReportProxy.DPIDMasterDetCompletedEventArgs>(loWebSrv_DPIDMasterDetCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (_loReportWebSrv != null)
            {
                _loReportWebSrv.StockRegisterDataCompleted -= new EventHandler<ReportDataProxy.StockRegisterDataCompletedEventArgs>(_loReportWebSrv_StockRegisterDataCompleted);
                _loReportWebSrv.DosStockRegisterCompleted -= new EventHandler<ReportDataProxy.DosStockRegisterCompletedEventArgs>(_loReportWebSrv_DosStockRegisterCompleted);
                _loReportWebSrv.GenerateClientStockRegisterCompleted -= new EventHandler<ReportDataProxy.GenerateClientStockRegisterCompletedEventArgs>(_loReportWebSrv_GenerateClientStockRegisterCompleted);
                _loReportWebSrv.Abort();
                _loReportWebSrv = null;
            }
            if (_loReportProgressServiceClient != null)
            {
                _loReportProgressServiceClient.GenerateClientStockRegisterCompleted -= new EventHandler<ReportProgressDuplexProxy.GenerateClientStockRegisterCompletedEventArgs>(_loReportProgressServiceClient_GenerateClientStockRegisterCompleted);
                _loReportProgressServiceClient.GeneratePdfCompleted -= new EventHandler<AsyncCompletedEventArgs>(_loReportProgressServiceClient_GeneratePdfCompleted);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                _loReportProgressServiceClient.Abort();
                _loReportProgressServiceClient = null;
            }
            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getDematClientLstCompleted -= new EventHandler<QueryDataProxy.getDematClientLstCompletedEventArgs>(objQuanevo_getDematClientLstCompleted);
                objQuanevo = null;
            }
            if (day != null)
            {
                day.Abort();
                day.getSetupParameterCompleted -= new EventHandler<DayToDayProxy.getSetupParameterCompletedEventArgs>(day_getSetupParameterCompleted);
                day = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            chkentireBranch.Checked -= new RoutedEventHandler(chkentireBranch_Checked);
            chkentireClient.Checked -= new RoutedEventHandler(chkentireClient_Checked);
            chkentireDP.Checked -= new RoutedEventHandler(chkentireDP_Checked);
            leBranchCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leBranchCode_PopupClosed);
            leDPCodeDPID.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leDPCodeDPID_PopupClosed);
            leScripCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leScripCode_PopupClosed);
            lbClientcode.Click -= new RoutedEventHandler(ClientCodeLoad_Click);
            leClientCode.KeyDown -= new KeyEventHandler(ClientCodeLoad_KeyDown);
            // Clears every string field in one chained assignment.
            vZipFileName = ListFileName = _DpCode = _DPID = _BranchName = _ScripName = _ClientCode = _Scripcode = 
                _PoolTransaction = _lcDosCondition = ZipFileName = lcFilter = lcFieldHeader = lcFieldName = 
                lnColumnWidth = lcDataType = lcColumnVisible = lcColumnSummary = null;
            // After a client load the temp list can be the same instance as the full list, so the
            // second Clear may run on a list that is already empty.
            if (lstClientlist != null)
                lstClientlist.Clear();
            lstClientlist = null;
            if (lstTempClientlist != null)
                lstTempClientlist.Clear();
            lstTempClientlist = null;
            if (_SetupParameter != null)
                _SetupParameter.Clear();
            _SetupParameter = null;
            fileDialog = null;
            _PrintOptionsSC = null;
            // Exists only if a client search was opened; its handlers and grid are released before
            // the reference is dropped.
            if (frmSearch != null)
            {
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.GridControl.Columns.Clear();
                frmSearch.GridControl.ItemsSource = null;
                frmSearch.DataContext = null;
                frmSearch = null;
            }

            // Exists only if Print was used at least once.
            if (usrBillPrintOption != null)
            {
                usrBillPrintOption.OkClickEvent -= new EventHandler(usrBillPrintOption_OkClickEvent);
                usrBillPrintOption.Dispose();
                usrBillPrintOption.DataContext = null;
                usrBillPrintOption = null;
            }

            if (dwnldEng != null)
            {
                dwnldEng.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(dwnldEng_DownloadFileCompleted);
                dwnldEng.Dispose();
                dwnldEng = null;
            }
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
                grdColumnGenerate = null;
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow.Dispose();
                dxWindow = null;
            }

            // Each lookup's grid columns are cleared only when it has a grid control, and the
            // field is nulled either way.
            if (leClientCode != null)
                leClientCode.Buttons.Clear();
            leClientCode = null;
            if (leScripCode != null && leScripCode.GetGridControl() != null)
            {
                leScripCode.ItemsSource = null;
                leScripCode.GetGridControl().Columns.Clear();
            }
            leScripCode = null;
            if (leBranchCode != null && leBranchCode.GetGridControl() != null)
            {
                leBranchCode.ItemsSource = null;
                leBranchCode.GetGridControl().Columns.Clear();
            }
            leBranchCode = null;
            if (leDPCodeDPID != null && leDPCodeDPID.GetGridControl() != null)
            {
                leDPCodeDPID.ItemsSource = null;
                leDPCodeDPID.GetGridControl().Columns.Clear();
            }
            leDPCodeDPID = null;
            if (cboIncludePooTrans != null)
            {
                cboIncludePooTrans.DataContext = null;
                cboIncludePooTrans.ItemsSource = null;
                cboIncludePooTrans.DisplayMember = null;
                cboIncludePooTrans.ValueMember = null;

            }
            cboIncludePooTrans = null;
            // Grid column headers, field names and edit settings are cleared before the column
            // references are dropped.
            grdColTransferdate.Header = grdColcDesc0.Header = grdColcDesc.Header = grdColnBalance.Header = grdColRecqty.Header = grdColGivqty.Header = grdColBenAcc.Header = grdColDpid.Header = grdColDpcode.Header = grdColnOriginatedfrom.Header = grdColVallan.Header = grdColEgroup.Header = grdColBookType.Header = grdColExchcode.Header = grdColcScripname.Header = grdColISINcode.Header = grdColCompcode.Header = grdColSubGroup.Header = grdColTerminal.Header = grdColFamily.Header = grdColBranch.Header = grdColClientname.Header = grdColClientocode.Header = null;
            grdColTransferdate.FieldName = grdColcDesc.FieldName = grdColcDesc0.FieldName = grdColnBalance.FieldName = grdColRecqty.FieldName = grdColGivqty.FieldName = grdColBenAcc.FieldName = grdColDpid.FieldName = grdColDpcode.FieldName = grdColnOriginatedfrom.FieldName = grdColVallan.FieldName = grdColEgroup.FieldName = grdColBookType.FieldName = grdColExchcode.FieldName = grdColcScripname.FieldName = grdColISINcode.FieldName = grdColCompcode.FieldName = grdColSubGroup.FieldName = grdColTerminal.FieldName = grdColFamily.FieldName = grdColBranch.FieldName = grdColClientname.FieldName = grdColClientocode.FieldName = null;
            grdColTransferdate.EditSettings = grdColcDesc0.EditSettings = grdColcDesc.EditSettings = grdColnBalance.EditSettings = grdColRecqty.EditSettings = grdColGivqty.EditSettings = null;
            grdColTransferdate = grdColcDesc0 = grdColcDesc = grdColnBalance = grdColRecqty = grdColGivqty = grdColBenAcc = grdColDpid = grdColDpcode = grdColnOriginatedfrom = grdColVallan = grdColEgroup = grdColBookType = grdColExchcode = grdColcScripname = grdColISINcode = grdColCompcode = grdColSubGroup = grdColTerminal = grdColFamily = grdColBranch = grdColClientname = grdColClientocode = null;
            // Summaries, items and columns are removed from the report grid before it is released.
            if (grdStockReg != null)
            {
                grdStockReg.DataContext = null;
                grdStockReg.TotalSummary.Clear();
                grdStockReg.GroupSummary.Clear();
                grdStockReg.ItemsSource = null;
                grdStockReg.Columns.Clear();
            }
            grdStockRegView = null;
            grdStockReg = null;
            DuplexExpStatus = null;
            dtStartDate = dtEndDate = null;
            chkCorporateAct = null;
            navCrud = null;
            // Layout groups are emptied one by one, then the root layout last.
            LytGrpClCode.Children.Clear();
            LytGrpClCode.HeaderTemplate = null;
            LytGrpClCode.Header = null;
            LytGrpClCode = null;
            LytGrpScripCode.Children.Clear();
            LytGrpScripCode.HeaderTemplate = null;
            LytGrpScripCode.Header = null;
            LytGrpScripCode = null;
            LytGrpBrCode.Children.Clear();
            LytGrpBrCode.HeaderTemplate = null;
            LytGrpBrCode.Header = null;
            LytGrpBrCode = null;
            LytGrpDP.Children.Clear();
            LytGrpDP.HeaderTemplate = null;
            LytGrpDP.Header = null;
            LytGrpDP = null;
            lytGrpDates.Children.Clear();
            lytGrpDates.Header = null;
            lytGrpDates = null;
            StockRegTab.Children.Clear();
            StockRegTab.Header = null;
            StockRegTab = null;
            tabExport.Children.Clear();
            tabExport.Header = null;
            tabExport = null;
            layoutRoot.DataContext = null;
            layoutRoot.Children.Clear();
            layoutRoot = null;
        }

        #endregion
        //------------------------------------------ClientlisttableComparer------------------------------------------------//
        public class ClientlisttableComparer : IEqualityComparer<getClientlisttable>
        {
            /// <summary>
            /// Two client rows count as equal when their OOWNCODE strings are equal, whatever their
            /// other fields. For example, rows "A01" and "A01" with different FIBSACCT are
            /// duplicates, and Distinct keeps the first one.
            /// </summary>
            public bool Equals(getClientlisttable x, getClientlisttable y)
            {
                if (x.OOWNCODE == y.OOWNCODE)
                {
                    return true;
                }
                return false;
            }
            /// <summary>
            /// Hashes only OOWNCODE, which matches Equals; a row with a null OOWNCODE throws here.
            /// </summary>
            public int GetHashCode(getClientlisttable obj)
            {
                return obj.OOWNCODE.GetHashCode();
            }
        }
    }
}
