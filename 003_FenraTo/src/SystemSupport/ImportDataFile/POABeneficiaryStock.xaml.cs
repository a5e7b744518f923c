/*
 * Runs three menu options, chosen by the option code passed to the constructor: a beneficiary
 * stock import that can also take a margin pledge file, a second import that adds a file-type
 * choice, and a POA stocks in-transit credit screen. In the two import modes, the constructor
 * first loads DP IDs and back-office flags. Chosen files are uploaded under GUID names, and Import
 * then validates the selection, subscribes to the static ServiceFactory progress event and starts
 * a duplex import call. When a progress message names a result file, the control fetches it,
 * unpacks up to five lists and binds them to the success, failure, margin and duplicate-POA grids.
 * The in-transit mode instead loads firms and posts the bound POAStockinTransit object on Refresh.
 * Dispose aborts each proxy, detaches its handlers and nulls the fields.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using FenraTo.SystemSupportProxy;
using System.Collections.Generic;
using FenraTo.MainReportProxy;
using FenraTo.DayToDayProxy;
using FenraTo.ReportProgressDuplexProxy;
using DevExpress.Xpf.Printing;
using System.Linq;
using System.ComponentModel;
using DevExpress.Xpf.Controls;
using FenraTo.ReportDataProxy;
using Microsoft.Win32;
using System.IO;
using System.Xml.Linq;
using DevExpress.Xpf.Printing.PreviewControl;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Charts;
using System.Windows.Threading;
using System.Reflection;
using Model;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;
using FenraTo.AddonProxy;
using System.Globalization;

namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class POABeneficiaryStock : BaseControl, IBaseControl
    {
        #region ... Global Declarations ...

        /// <summary>
        /// DayToDay client, created only in the in-transit mode to fetch the firm list for leFirm.
        /// </summary>
        private DayToDayServiceClient _proxyday = null;
        /// <summary>
        /// Main reports client. RefreshClick and leExchBookTypeLoad each create a new one here, so
        /// this field holds whichever client was made last.
        /// </summary>
        private MainReportsServiceClient _loWebServer = null;
        /// <summary>
        /// DP master rows returned by getDPIDdetails; a copy of this list is bound to ccboDpid.
        /// </summary>
        private List<DpMasterSC> _DPID = new List<DpMasterSC>();
        /// <summary>
        /// Depository choices bound to ccboDepository; NSDL and CDSL are added once the DP ID list
        /// comes back non-empty.
        /// </summary>
        private List<DepositorySC> _Depository = new List<DepositorySC>();
        /// <summary>
        /// System support client used for the DP ID and setup parameter load.
        /// </summary>
        private SystemSupportServiceClient SysSuppProxy = null;
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Rows of the first (success) list from the last import result; Excel export combines them
        /// with _mGrid2.
        /// </summary>
        List<PoaBenfImpGridDataSC> _mGrid1 = new List<PoaBenfImpGridDataSC>();
        /// <summary>
        /// Rows of the second (failure) list from the last import result.
        /// </summary>
        List<PoaBenfImpGridDataSC> _mGrid2 = new List<PoaBenfImpGridDataSC>();

        /// <summary>
        /// Receives the return value of UploadFile, which is the short name of the chosen file.
        /// </summary>
        string lcSpanInterestOnFile = string.Empty;
        /// <summary>
        /// GUID name under which the main file was uploaded; it is what the import call sends as
        /// the file identifier.
        /// </summary>
        string tcFileName = string.Empty;
        /// <summary>
        /// GUID name under which the margin pledge file was uploaded, sent to the import call
        /// alongside tcFileName.
        /// </summary>
        string tcMarginFileName = string.Empty;
        /// <summary>
        /// Local path of the chosen main file. When it already holds an existing path,
        /// ctxtFile_DefaultButtonClick uses it without showing the dialog.
        /// </summary>
        string tcMailFileName = string.Empty;
        /// <summary>
        /// Local path of the chosen margin pledge file, also passed to the import call.
        /// </summary>
        string tcMailMarginFileName = string.Empty;
        /// <summary>
        /// Screen title returned by GetTitle. Curdbtn_OkClick also branches on it and sends it to
        /// the server.
        /// </summary>
        string strOptionName = string.Empty;
        /// <summary>
        /// Back-office flags taken from the first setup parameter row. A value of "Y" blocks the
        /// second import mode for that depository.
        /// </summary>
        string strCDSlBackOffice = string.Empty; string strNSDLBackOffice = string.Empty;
        /// <summary>
        /// Menu option code that selects the mode; almost every method branches on it.
        /// </summary>
        string lcOptionName = string.Empty;  // For Adding Shortcut key
        /// <summary>
        /// Transaction date of the last settlement request. dtTransDt_LostFocus reloads the
        /// settlement list only when the date differs from this value.
        /// </summary>
        DateTime dtTempDate = System.DateTime.Today;
        /// <summary>
        /// Set to 9 just before the settlement query and passed as its first argument.
        /// </summary>
        int tnAnglSelectionExch = 0;
        /// <summary>
        /// Settlement rows bound to leExchBookType.
        /// </summary>
        List<getSettlementMaster> lstStlemntMstr = null;
        /// <summary>
        /// Stays true until the first settlement reply arrives. While it is true, a reply carrying
        /// an error is dropped without going through DeCompressor.ErrorHandle.
        /// </summary>
        bool bPageLoad = true;
        /// <summary>
        /// Client that fetches the finished result file named in a progress message.
        /// </summary>
        private MyServiceClient _ReportDataProxy = null;
        /// <summary>
        /// Duplex client that runs the import and reports progress through
        /// ServiceFactory.PdfGeneratedCountReceived.
        /// </summary>
        private ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        /// <summary>
        /// Firm rows bound to leFirm in the in-transit mode.
        /// </summary>
        List<GetFirmMaster> listFirm = null;
        /// <summary>
        /// Addon client for the role check, sample files and option history. CommandSampleFile and
        /// Curdbtn_ExcelClick replace it with a fresh client.
        /// </summary>
        AddonServiceClient mAddonProxy = null;

        /// <summary>
        /// The getter reads lyitemPOAStock.DataContext while the setter writes
        /// LayoutRoot.DataContext. The getter therefore returns the assigned object only when
        /// lyitemPOAStock inherits its context from LayoutRoot; otherwise it yields null.
        /// </summary>
        private POAStockinTransit Param
        {
            get { return this.lyitemPOAStock.DataContext as POAStockinTransit; }
            set { this.LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// Menu labels and id written to the option history log on Excel export. Curdbtn_ExcelClick
        /// sets all three.
        /// </summary>
        string MainMenu = string.Empty;
        string MenuName = string.Empty;
        int nAspUniqueid = 0;
        /// <summary>
        /// Off-screen search window that Excel export uses as a grid host. The same instance is
        /// reused for each export.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        #endregion
        /// <summary>
        /// Rows shown in the shortcut key grid. STr4 carries the role key that goes with each
        /// shortcut.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();  //Shortcut Key

        // CONSTRUCTOR
        private App app = (App)App.Current;

        /// <summary>
        /// The order matters. InitializeComponent must run before any control is touched. The
        /// button delegates are wired before the mode switch changes button visibility. The role
        /// check is started last.
        /// </summary>
        public POABeneficiaryStock(string OptionName)
        {
            InitializeComponent();

            lcOptionName = OptionName;
            // The base class tracks this action bar as the control's current action control.
            _CurrActionControl = Curdbtn;
            CrudNavigation();
            ShortCutBind();
            // The in-transit mode skips the DP ID load; it loads firms instead, further down.
            if (lcOptionName != "brAddonUtili1400")
                FillViewData();  // Import/addonpart2

            // Configures the visible layout, filter items and button set for the mode.
            switch (OptionName.Trim())
            {
                case "brImpindfile2325":
                    strOptionName = "Import POA : Beneficiary Stocks";
                    liPOAFileType.Visibility = Visibility.Collapsed;
                    // The chained assignment makes all four layout parts visible in this mode.
                    layoutItem6.Visibility = lytSelection.Visibility = lyMarginFile.Visibility = tabMargin.Visibility = Visibility.Visible;
                    // Curdbtn_OkClick reads these choices back by substring search on
                    // ccboFiltercrit.Text, so the wording of each item must stay as it is.
                    ccboFiltercrit.Items.Add("DPM4 File");
                    ccboFiltercrit.Items.Add("Intra Day Pledge");
                    ccboFiltercrit.Items.Add("Include Inactive");
                    ccboFiltercrit.Items.Add("DP36-37 File");
                    ccboFiltercrit.Items.Add("Ignore Non POA");
                    ccboFiltercrit.Items.Add("Include Saturday/Sunday");
                    ccboFiltercrit.Items.Add("Speed-E CSV");
                    ccboFiltercrit.Items.Add("SHCIL NSDL Pledge File");
                    // The index-0 item starts selected, and Include Saturday/Sunday is also added
                    // to the selection.
                    ccboFiltercrit.SelectedIndex = 0;
                    ccboFiltercrit.SelectedItems.Add("Include Saturday/Sunday");
                    Curdbtn.ShowSampleFile = true;
                    EnableColumn("brImpindfile2325");
                    // The popup rules in ccboFiltercrit_PopupClosed are attached only in this
                    // mode.
                    ccboFiltercrit.PopupClosed += ccboFiltercrit_PopupClosed;
                    break;

                // In the second mode the user picks a file type, Transaction File or Summary File.
                // Curdbtn_OkClick sends the Criteria of that selection as pcPOAFileType.
                case "braddonpart21950":
                    strOptionName = "POA - Beneficiary Stocks";
                    List<GetMarRiskMonitor> lst = new List<GetMarRiskMonitor>();
                    lst.Add(new GetMarRiskMonitor() { Criteria = "Transaction File" });
                    lst.Add(new GetMarRiskMonitor() { Criteria = "Summary File" });
                    cboPOAFileType.ItemsSource = lst;
                    cboPOAFileType.DisplayMember = "Criteria";
                    cboPOAFileType.ValueMember = "Criteria";
                    cboPOAFileType.SelectedIndex = 0;
                    lytSelection.Visibility = Visibility.Visible;
                    // Removes whatever item is first in ccboFiltercrit at this point; this mode
                    // adds none of the import-mode items.
                    ccboFiltercrit.Items.RemoveAt(0);
                    EnableColumn("braddonpart21950");
                    Curdbtn.ShowSampleFile = true;
                    break;

                // The in-transit mode hides the selection criteria, shows the POA stock layout and
                // replaces Import with Refresh. It then binds a new parameter object whose three
                // dates start at today.
                case "brAddonUtili1400":   // AddOnParts 1 - class - POABeneficiaryStock
                    strOptionName = "POA Stocks In-Transit Credit";
                    lyitemSelectionCriteria.Visibility = Visibility.Collapsed;
                    lyitemPOAStock.Visibility = Visibility.Visible;
                    Curdbtn.ShowImport = false;
                    Curdbtn.ShowRefresh = true;
                    // Param must be assigned before its dates are set, because the setter installs
                    // a new data context.
                    Param = new POAStockinTransit();
                    Param.TrnDate = System.DateTime.Today;
                    Param.InTransitDate = System.DateTime.Today;
                    Param.HoldDate = System.DateTime.Today;
                    EnableColumn("brAddonUtili1400");
                    // Firms load asynchronously; the completion handler fills leFirm and removes
                    // itself.
                    _proxyday = ServiceFactory.CreateDayToDayClient();
                    _proxyday.GetFirmMasterCompleted += new EventHandler<DayToDayProxy.GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
                    _proxyday.GetFirmMasterAsync(null);
                    break;
            }
            // The role check runs only for these three codes; any other code gets none.
            if (OptionName == "brImpindfile2325" || OptionName == "braddonpart21950" || OptionName == "brAddonUtili1400")
                CheckRole();
        }

        // METHODS OR FUNCTIONS
        private void ccboFiltercrit_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // When a margin file is chosen, Ignore Holidays must stay in the text. It is appended
            // back as a comma-separated entry, for example "DPM4 File" becomes "DPM4 File,Ignore
            // Holidays".
            if (!ccboFiltercrit.Text.Contains("Ignore Holidays") && !string.IsNullOrWhiteSpace(ctxtMarginFile.Text))
            {
                MessageHelper.Show("You cannot unclick the Ignore Holidays");
                ccboFiltercrit.Text = ccboFiltercrit.Text + ",Ignore Holidays";
            }
            // Intra Day Pledge is rejected when both a main file and a margin file are chosen;
            // only the selection is removed.
            if (ccboFiltercrit.Text.Contains("Intra Day Pledge") && !string.IsNullOrWhiteSpace(ctxtFile.Text) && !string.IsNullOrWhiteSpace(ctxtMarginFile.Text))
            {
                MessageHelper.Show("You cannot select the Intra Day selection on File", "File Problem");
                ccboFiltercrit.SelectedItems.Remove("Intra Day Pledge");
            }

            // Intra Day Pledge needs a margin file. The focus call is queued on the Dispatcher so
            // that it runs after the popup has finished closing.
            if (ccboFiltercrit.Text.Contains("Intra Day Pledge") && string.IsNullOrWhiteSpace(ctxtMarginFile.Text))
            {
                MessageHelper.Show("Please Select Margin Pledge File", "File Problem");
                this.Dispatcher.BeginInvoke(() =>
                {
                    this.ctxtMarginFile.Focus();
                });
            }
            // Speed-E CSV is accepted only for NSDL. Items.Remove takes the entry out of the list
            // itself, not only out of the selection.
            if (ccboFiltercrit.Text.Contains("Speed-E CSV") && ccboDepository.Text != "NSDL")
            {
                MessageHelper.Show("Speed-E CSV only in case of NSDL", "Selection Problem");
                ccboFiltercrit.Items.Remove("Speed-E CSV");
            }
        }

        /// <summary>
        /// Builds the four columns of the duplicate-POA grid from pipe-separated specs. Each of the
        /// six strings holds one entry per column in the same order, so all six must keep four
        /// entries.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                string tcHeader = string.Empty;
                string tcField = string.Empty;
                string tcSummary = string.Empty;
                string tcDataType = string.Empty;
                string tcColVisible = string.Empty;
                string tcColSummary = string.Empty;
                // Existing columns are cleared first, so rebuilding after each import does not
                // stack duplicates.
                grdMissPOAid.Columns.Clear();

                SearchBox __msearchbox = new SearchBox();

                tcHeader = "Client Code|DP Code|DP Id|Product Code";
                tcField = "CCLICODE|CDPCODE|CDPID|NQUANTITY";
                tcSummary = "100|100|100|90";
                tcDataType = "C|C|C|C";
                tcColVisible = "Y|Y|Y|Y";
                tcColSummary = "N|N|N|N";

                __msearchbox.Generate(tcHeader, tcField, tcColVisible, tcSummary, tcDataType, tcColSummary, grdMissPOAid, "", false);
            }
            catch (Exception ex)
            {
                // Failures are only written to the error log; the user sees no message.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Starts the asynchronous role lookup. mAddonProxy_GetRolesDetailsCompleted removes its
        /// own handler and applies the result to the Import button.
        /// </summary>
        private void CheckRole()
        {   // Check Is Authorised or not
            // An existing addon client is reused; otherwise a new one is created.
            if (mAddonProxy == null)
                mAddonProxy = ServiceFactory.CreateAddonServiceClient();

            mAddonProxy.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(mAddonProxy_GetRolesDetailsCompleted);

            // Maps the option code to a role key: brImpindfile2325 becomes
            // IMPORTPOABENEFICIARYSTOCKS, braddonpart21950 becomes PERSONALPOA and
            // brAddonUtili1400 becomes POASTOCK. Any other code sends an empty key.
            mAddonProxy.GetRolesDetailsAsync(lcOptionName == "brImpindfile2325" ? "IMPORTPOABENEFICIARYSTOCKS" : lcOptionName == "braddonpart21950" ? "PERSONALPOA" : lcOptionName == "brAddonUtili1400" ? "POASTOCK" : "", "", "", null);
        }

        /// <summary>
        /// Both result grids share one column layout. Columns 0 to 8 serve the import modes and 9
        /// to 16 serve the in-transit mode. Each mode hides the other mode's range, so both grids
        /// need at least 17 columns.
        /// </summary>
        private void EnableColumn(string p)
        {
            if (p.Equals("brAddonUtili1400")) // Add On Part 1
            {
                // Success Tab
                grdPoBenImpSucces.Columns[0].Visible = false;
                grdPoBenImpSucces.Columns[1].Visible = false;
                grdPoBenImpSucces.Columns[2].Visible = false;
                grdPoBenImpSucces.Columns[3].Visible = false;
                grdPoBenImpSucces.Columns[4].Visible = false;
                grdPoBenImpSucces.Columns[5].Visible = false;
                grdPoBenImpSucces.Columns[6].Visible = false;
                grdPoBenImpSucces.Columns[7].Visible = false;
                grdPoBenImpSucces.Columns[8].Visible = false;
                // Fail
                grdPoBenImpFail.Columns[0].Visible = false;
                grdPoBenImpFail.Columns[1].Visible = false;
                grdPoBenImpFail.Columns[2].Visible = false;
                grdPoBenImpFail.Columns[3].Visible = false;
                grdPoBenImpFail.Columns[4].Visible = false;
                grdPoBenImpFail.Columns[5].Visible = false;
                grdPoBenImpFail.Columns[6].Visible = false;
                grdPoBenImpFail.Columns[7].Visible = false;
                grdPoBenImpFail.Columns[8].Visible = false;

            }
            else  // Import and Add On Part II
            {
                // Success Tab
                grdPoBenImpSucces.Columns[9].Visible = false;
                grdPoBenImpSucces.Columns[10].Visible = false;
                grdPoBenImpSucces.Columns[11].Visible = false;
                grdPoBenImpSucces.Columns[12].Visible = false;
                grdPoBenImpSucces.Columns[13].Visible = false;
                grdPoBenImpSucces.Columns[14].Visible = false;
                grdPoBenImpSucces.Columns[15].Visible = false;
                grdPoBenImpSucces.Columns[16].Visible = false;
                // Fail
                grdPoBenImpFail.Columns[9].Visible = false;
                grdPoBenImpFail.Columns[10].Visible = false;
                grdPoBenImpFail.Columns[11].Visible = false;
                grdPoBenImpFail.Columns[12].Visible = false;
                grdPoBenImpFail.Columns[13].Visible = false;
                grdPoBenImpFail.Columns[14].Visible = false;
                grdPoBenImpFail.Columns[15].Visible = false;
                grdPoBenImpFail.Columns[16].Visible = false;
            }
        }

        /// <summary>
        /// Starts the DP ID and setup parameter load for the current option code. IsLoading is set
        /// after the call starts and cleared in the completion handler, including its empty and
        /// failure paths.
        /// </summary>
        private void FillViewData()
        {
            SysSuppProxy = ServiceFactory.CreateSystemSupportClient();
            SysSuppProxy.getDPIDdetailsCompleted += new EventHandler<getDPIDdetailsCompletedEventArgs>(SysSuppProxy_getDPIDdetailsCompleted);
            SysSuppProxy.getDPIDdetailsAsync(lcOptionName);

            base.IsLoading = true;
        }

        /// <summary>
        /// Wires the action bar buttons to this control's methods according to the mode. Info is
        /// wired in every mode.
        /// </summary>
        private void CrudNavigation()
        {
            switch (lcOptionName)
            {
                case "brImpindfile2325":
                case "braddonpart21950":
                    // Import and Excel return true immediately; the real work continues
                    // asynchronously.
                    Curdbtn.ImportFunc = () =>
                    {
                        Curdbtn_OkClick();
                        return true;
                    };
                    Curdbtn.ExportToExcelFunc = () =>
                    {
                        Curdbtn_ExcelClick();
                        return true;
                    };
                    if (lcOptionName == "brImpindfile2325" || lcOptionName == "braddonpart21950")
                    {
                        // In both import modes, Clear resets the files and grids instead of
                        // reloading the view data.
                        Curdbtn.ClearDataFunc = () =>
                        {
                            Clear();
                            return true;
                        };
                        // Passed as a method group; CommandSampleFile already has the required
                        // bool-returning signature.
                        Curdbtn.SampleFileFunc = CommandSampleFile;
                    }
                    else
                    {
                        Curdbtn.ClearDataFunc = () =>
                        {
                            FillViewData();
                            return true;
                        };
                    }

                    break;

                // In the in-transit mode, Refresh posts the parameters and Clear only re-enables
                // Refresh, which a successful save disables.
                case "brAddonUtili1400":  // Add On Part 1
                    Curdbtn.ShowRefresh = Curdbtn.ShowExportToExcel = true;
                    Curdbtn.ShowExport = false;
                    Curdbtn.RefreshFunc = () =>
                    {
                        RefreshClick();
                        return true;
                    };
                    Curdbtn.ClearDataFunc = () =>
                    {
                        CancelClick();
                        return true;
                    };
                    break;
            }
            Curdbtn.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Requests a sample file whose key combines a mode prefix with the depository text. For
        /// example, the second mode with CDSL sends "PersonalPOA-CDSL", and the import mode with
        /// NSDL sends "POABenStock-NSDL". No completion handler is attached here.
        /// </summary>
        private bool CommandSampleFile()
        {
            mAddonProxy = ServiceFactory.CreateAddonServiceClient();
            // Sample File based on DP Type
            mAddonProxy.getSampleFilesAsync((lcOptionName == "braddonpart21950" ? "PersonalPOA-" : "POABenStock-") + ccboDepository.Text, ccboDepository.Text, this);
            return true;
        }

        /// <summary>
        /// Resets both file boxes, their local paths and all three grids, then re-enables Import.
        /// The GUID upload names in tcFileName and tcMarginFileName keep their values.
        /// </summary>
        private void Clear()
        {
            ctxtMarginFile.Text = ctxtFile.Text = string.Empty;
            tcMailMarginFileName = tcMailFileName = string.Empty;
            grdPoBenImpSucces.ItemsSource = grdPoBenImpFail.ItemsSource = grdMissPOAid.ItemsSource = null;
            Curdbtn.EnableButton(ButtonType.ImportButton, true);
        }

        private void CancelClick()
        {
            // Re-enables Refresh, which _loWebServer_SetPOATransitCompleted disables after a
            // successful save.
            Curdbtn.EnableButton(ButtonType.RefreshButton, true);
        }

        /// <summary>
        /// Sends the bound in-transit parameters. Each call makes a new client and subscribes one
        /// handler to it.
        /// </summary>
        private void RefreshClick()
        {
            base.IsLoading = true;
            _loWebServer = ServiceFactory.CreateMainReportsClient();
            _loWebServer.SetPOATransitCompleted += new EventHandler<SetPOATransitCompletedEventArgs>(_loWebServer_SetPOATransitCompleted);
            _loWebServer.SetPOATransitAsync(Param);
        }

        private void InfoClick()
        {
            // Setting this base flag displays the shortcut grid that ShortCutBind filled.
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut grid. Import is listed only in the import modes, Refresh only in the
        /// in-transit mode, and Cancel and Excel in all modes.
        /// </summary>
        private void ShortCutBind()
        {
            // Import or Add On Part 2
            if (lcOptionName == "brImpindfile2325" || lcOptionName == "braddonpart21950")
                lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = lcOptionName == "brImpindfile2325" ? "IMPORTPOABENEFICIARYSTOCKS" : lcOptionName == "braddonpart21950" ? "PERSONALPOA" : "" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            if (lcOptionName.Equals("brAddonUtili1400"))       // Add On Part 1
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh", STr4 = "POASTOCK" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Import is disabled first to block repeat clicks. Each validation failure below turns it
        /// back on, and the completion or progress handlers re-enable it once the import has
        /// started.
        /// </summary>
        private void Curdbtn_OkClick()
        {
            Curdbtn.EnableButton(ButtonType.ImportButton, false);
            // Previous results are cleared so that stale rows are not shown while the new import
            // runs.
            grdPoBenImpSucces.ItemsSource = grdPoBenImpFail.ItemsSource = null;
            string pcPOAFileType = string.Empty;
            // Repeats the Ignore Holidays rule from the popup handler, because the user can click
            // Import without ever opening the popup.
            if (!ccboFiltercrit.Text.Contains("Ignore Holidays") && !string.IsNullOrWhiteSpace(ctxtMarginFile.Text))
            {
                MessageHelper.Show("You cannot unclick the Ignore Holidays");
                ccboFiltercrit.Text = ccboFiltercrit.Text + ",Ignore Holidays";
            }
            if (strOptionName == "POA - Beneficiary Stocks")
            {
                // The cast assumes the second mode's file-type combo has a selection; its
                // constructor branch sets index 0.
                pcPOAFileType = ((GetMarRiskMonitor)cboPOAFileType.SelectedItem).Criteria;
            }
            // Only the first failing rule is reported. Each failing branch moves focus to the
            // offending control through the Dispatcher.
            if (ccboFiltercrit.Text.Contains("Intra Day Pledge") && string.IsNullOrWhiteSpace(ctxtMarginFile.Text))
            {
                MessageHelper.Show("Please Select Margin Pledge File", "File Problem");
                this.Dispatcher.BeginInvoke(() =>
                {
                    this.ctxtMarginFile.Focus();
                });
                Curdbtn.EnableButton(ButtonType.ImportButton, true);
            }
            else if (ccboDepository.Text == "NSDL" && (!ccboDpid.Text.StartsWith("IN")))
            {
                MessageHelper.Show("Please Select NSDL DPID", "DPID Problem");
                this.Dispatcher.BeginInvoke(() =>
                {
                    this.ccboDpid.Focus();
                });
                Curdbtn.EnableButton(ButtonType.ImportButton, true);
            }
            else if (ccboDepository.Text == "CDSL" && (ccboDpid.Text.StartsWith("IN")))
            {
                MessageHelper.Show("Please Select CDSL DPID", "DPID Problem");
                this.Dispatcher.BeginInvoke(() =>
                {
                    this.ccboDpid.Focus();
                });
                Curdbtn.EnableButton(ButtonType.ImportButton, true);
            }
            else
            {
                if (strOptionName == "POA - Beneficiary Stocks")
                {
                    // The setup flags loaded with the DP IDs can send the second mode back to the
                    // back-office software for either depository.
                    if ((ccboDepository.Text == "NSDL" && strNSDLBackOffice == "Y") || (ccboDepository.Text == "CDSL" && strCDSlBackOffice == "Y"))
                    {
                        MessageHelper.Show("Details has to be Imported via Backoffice Software", "BackOffice Details");
                        Curdbtn.EnableButton(ButtonType.ImportButton, true);
                        return;
                    }
                }
                // The flipper timer runs only in the first import mode; the completion and result
                // handlers stop it.
                if (lcOptionName == "brImpindfile2325")
                    myFlipper.StartTimer();

                base.IsLoading = true;
                // Later checks overwrite earlier ones. If the text contains "SHCIL POA", "EDIS"
                // and "DPM4 File" together, shcilpoa ends up as 3.
                int shcilpoa = ccboFiltercrit.Text.Contains("SHCIL POA") ? 1 : 0;
                if (ccboFiltercrit.Text.Contains("EDIS"))
                    shcilpoa = 2;
                if (ccboFiltercrit.Text.Contains("DPM4 File"))
                    shcilpoa = 3;
                int intradaypledge = 0;
                if (ccboFiltercrit.Text.Contains("Intra Day Pledge"))
                    intradaypledge = 1;
                int includeInactive = ccboFiltercrit.Text.Contains("Include Inactive") ? 1 : 0;
                int DP3637 = ccboFiltercrit.Text.Contains("DP36-37 File") ? 1 : 0;
                int IgnoreNonPoa = ccboFiltercrit.Text.Contains("Ignore Non POA") ? 1 : 0;
                int includeSTSU = ccboFiltercrit.Text.Contains("Include Saturday/Sunday") ? 1 : 0;
                int speedeCSV = ccboFiltercrit.Text.Contains("Speed-E CSV") ? 1 : 0;
                int nseIntradaypledgefile = ccboFiltercrit.Text.Contains("SHCIL NSDL Pledge File") ? 1 : 0;
                // A new duplex client is created for each import run.
                _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();

                // The subscription goes on a static event on ServiceFactory, so it stays attached
                // until the completion branches below or Dispose remove it.
                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);

                _ReportProgressDuplexProxy.PoaBenimpoCompleted += new EventHandler<AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_PoaBenimpoCompleted);
                // Sends the GUID upload names together with the local paths. The filter flags are
                // 0 or 1 and are derived from substrings of the filter text, including Ignore
                // Holidays and EDPM Enable.
                _ReportProgressDuplexProxy.PoaBenimpoAsync(dtTransaction.DateTime, ccboDepository.Text, tcFileName, ccboDpid.Text, strOptionName, pcPOAFileType, (ccboFiltercrit.Text.Contains("Ignore Holidays") ? 1 : 0), (ccboFiltercrit.Text.Contains("EDPM Enable") ? 1 : 0), tcMailFileName, shcilpoa, tcMarginFileName, tcMailMarginFileName, intradaypledge, includeInactive, DP3637, IgnoreNonPoa, includeSTSU, speedeCSV, nseIntradaypledgefile);
            }
        }

        /// <summary>
        /// The import's completion callback; the result itself arrives through the progress event.
        /// </summary>
        private void _ReportProgressDuplexProxy_PoaBenimpoCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Elsewhere in this control, a true result from ErrorHandle lets processing continue.
            // Here the body runs only when it returns false: the timer is stopped, the loading
            // state cleared, Import re-enabled and the progress subscription removed. A normal
            // completion changes nothing here.
            if (DeCompressor.ErrorHandle(e.Error)) { }
            else
            {
                myFlipper.StopTimer();
                base.IsLoading = false;
                Curdbtn.EnableButton(ButtonType.ImportButton, true);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            }
        }

        /// <summary>
        /// Handles each progress message from the duplex import. Import is re-enabled and the
        /// loading text updated on every message. The payload is deserialized to a status list, and
        /// only its first entry is examined.
        /// </summary>
        private void ServiceFactory_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            Curdbtn.EnableButton(ButtonType.ImportButton, true);
            base.LoadingText = "Updating In Process";
            ReportStatusByre lList = e.ReportStatusn;
            List<Model.ReportStatus> lreportStatus = (List<Model.ReportStatus>)Serialization.Server.Deserialize(lList.ClientDetails);
            if (lreportStatus != null && lreportStatus.Count > 0)
            {
                // A result file name means the import has finished. The subscription is removed,
                // so later messages are ignored, and the file is then requested for download.
                if (!string.IsNullOrWhiteSpace(lreportStatus[0].FileName))
                {
                    base.IsLoading = false;
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);

                    // A fresh report data client is made for each result; its completion handler
                    // binds the grids.
                    _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                    _ReportDataProxy.FiletoClszipCompleted += new EventHandler<ReportDataProxy.FiletoClszipCompletedEventArgs>(_ReportDataProxy_FiletoClszipCompleted);
                    _ReportDataProxy.FiletoClszipAsync(lreportStatus[0].FileName);
                }
                else if (!string.IsNullOrWhiteSpace(lreportStatus[0].ErrorDescription))
                {
                    myFlipper.StopTimer();
                    base.IsLoading = false;
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
                    MessageHelper.Show(lreportStatus[0].ErrorDescription);
                }
            }
        }

        /// <summary>
        /// Unpacks the result file into five lists, in this order: success, failure, margin
        /// success, margin failure and duplicate POA rows. The code indexes lst[0] to lst[4]
        /// directly, so the container must hold at least five entries.
        /// </summary>
        private void _ReportDataProxy_FiletoClszipCompleted(object sender, ReportDataProxy.FiletoClszipCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            List<ListContainer> lst = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lst, true))
            {
                _mGrid1 = DeCompressor.Execute<List<PoaBenfImpGridDataSC>>(lst[0].ListItem);
                _mGrid2 = DeCompressor.Execute<List<PoaBenfImpGridDataSC>>(lst[1].ListItem);
                List<PoaBenfImpGridDataSC> marginSucc = DeCompressor.Execute<List<PoaBenfImpGridDataSC>>(lst[2].ListItem);
                List<PoaBenfImpGridDataSC> marginfail = DeCompressor.Execute<List<PoaBenfImpGridDataSC>>(lst[3].ListItem);
                List<PoaBenfImpGridDataSC> miscpoa = DeCompressor.Execute<List<PoaBenfImpGridDataSC>>(lst[4].ListItem);
                //other list assign to grid
                if (_mGrid1 != null && _mGrid1.Count > 0)
                    grdPoBenImpSucces.ItemsSource = _mGrid1.Select(g => g).ToList();
                else
                    grdPoBenImpSucces.ItemsSource = null;

                // An empty list is bound as null, which leaves the failure grid blank.
                if (_mGrid2 != null && _mGrid2.Count > 0)
                    grdPoBenImpFail.ItemsSource = _mGrid2.Select(g => g).ToList();
                else
                    grdPoBenImpFail.ItemsSource = null;

                // The margin grids receive the decoded lists as they are, null included.
                grdPoBenImpMargSucces.ItemsSource = marginSucc;
                grdPoBenImpFailMarg.ItemsSource = marginfail;
                // Duplicate POA rows open a dedicated tab. Its columns are rebuilt, a warning is
                // shown and the tab is selected.
                if (miscpoa != null && miscpoa.Count() > 0)
                {
                    GridColumnGenerator();
                    MessageHelper.Show("Duplicate details for POA Id");
                    tabDPMiss.Visibility = Visibility.Visible;
                    tabDPMiss.IsSelected = true;
                    grdMissPOAid.ItemsSource = miscpoa;
                }
                // This message is shown even when every list came back empty.
                MessageHelper.Show("Record Imported successfully please check the Data in Grid");
            }
        }

        /// <summary>
        /// Configures the hidden export grid with ten columns. Headers, widths, data types, field
        /// names, visibility and summary flags are parallel arrays matched by position, so all six
        /// must keep ten entries in the same order.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetFieldHeader(new string[] { "Client Code", "Client Name",
        "Scrip Code","Scrip Name","Isin Code","DP Code","Account #","Quantity","Import Flag","Reason" });
            mSearchBox.SetColumnWidth(new string[] { "80", "100", "80", "100", "80", "80", "80", "80", "50", "100" });
            mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "N", "N", "C", "C" });
            mSearchBox.SetFieldName(new string[] { "CCLICODE", "CCLINAME", "CSCRIPCODE", "CSCRIPNAME", "CISINCODE",      
        "CDPCODE","NPLEDGEQTY","NQUANTITY",      
            "CIMPFLAG","CREASON"});
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
        }

        /// <summary>
        /// Logs an option history entry for the mode, then exports the combined success and failure
        /// rows through the hidden search window. The history call has no completion handler.
        /// </summary>
        private void Curdbtn_ExcelClick()
        {
            if (lcOptionName == "brImpindfile2325") //Import
            {
                MainMenu = "System Support";
                MenuName = "Import Data Files-Import POA : Beneficiary Stocks-Excel Click";
                nAspUniqueid = 2325;
            }
            else if (lcOptionName == "braddonpart21950") //AddOnpart2
            {
                MainMenu = "General Utilities";
                MenuName = "Addon Utilities (II)-Personal POA-Excel Click";
                nAspUniqueid = 21950;
            }
            else                                        //AddOn Part 1
            {
                MainMenu = "General Utilities";
                MenuName = "Addon Utilities (I)-POA Stocks In-Transit Credit-Excel Click";
                nAspUniqueid = 1400;
            }

            mAddonProxy = ServiceFactory.CreateAddonServiceClient();
            mAddonProxy.OptionHistoryAsync(MainMenu, MenuName, nAspUniqueid);
            // The non-short-circuit | evaluates both tests; export goes ahead if either grid has a
            // bound source.
            if ((grdPoBenImpSucces.ItemsSource != null) | (grdPoBenImpFail.ItemsSource != null))
            {
                //Success
                List<PoaBenfImpGridDataSC> lstExport = new List<PoaBenfImpGridDataSC>(_mGrid1);
                lstExport.AddRange(_mGrid2);
                GenerateBrowseWindow();

                // pass data grid Item source 
                mSearchBox.GridControl.ItemsSource = lstExport;
                // The window is opened between two Hide calls and is never shown; the row count
                // and the export read from its grid afterwards.
                mSearchBox.Hide();
                mSearchBox.Open(true);
                mSearchBox.Hide();

                if (mSearchBox.GridControl.VisibleRowCount > 0)  // Always Check Rowcount > 0 And In Excel Class also
                {
                    // A wait cursor covers the export, and the cursor is set back to the arrow
                    // afterwards.
                    this.Cursor = Cursors.Wait;

                    string tcReportHeader = "POA Stock Status for the F.Y." + CurrentCompany.FinancialYear;
                    // Column names and colours pair by position: CCLICODE is coloured Cyan and
                    // CREASON Yellow.
                    string tcColumnName = "CCLICODE|CREASON"; string tcColumnColor = "Cyan|Yellow";
                    string error = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "POAStock", "POAStock", tcReportHeader, CurrentCompany.Telnofen, tcColumnName, tcColumnColor, AppResources.XLVersion);

                    // ExportDataGrid returns an error text; an empty result means success.
                    if (!string.IsNullOrWhiteSpace(error))
                    {
                        MessageHelper.Show(error, "Excel");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else MessageHelper.Show("No records found for Export to Excel");

                // The search window is closed whether or not any rows were exported.
                mSearchBox.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
                dtTransaction.Focus();
            }
        }

        /// <summary>
        /// Picks the main file, starts its upload and records the GUID name for the box that raised
        /// the event. The getDPIDdetails completion also calls it directly with ctxtFile as sender
        /// and a null event argument.
        /// </summary>
        private void ctxtFile_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            try
            {
                Microsoft.Win32.OpenFileDialog OpenDiaglog = new Microsoft.Win32.OpenFileDialog();
                UploadControl ctlUploadFile = new UploadControl();

                OpenDiaglog.Filter = "(*.*)|*.*";
                OpenDiaglog.Multiselect = false;

                // The dialog opens only when no existing preset path is stored; cancelling it
                // leaves everything unchanged.
                if (string.IsNullOrWhiteSpace(tcMailFileName) || !System.IO.File.Exists(tcMailFileName))
                if (!(OpenDiaglog.ShowDialog() == true)) return;
                // A preset path is copied into the dialog's FileName, so the lines below read one
                // source whether or not the dialog was shown.
                if (!string.IsNullOrWhiteSpace(tcMailFileName) && System.IO.File.Exists(tcMailFileName))
                    OpenDiaglog.FileName = tcMailFileName;
                tcMailFileName = OpenDiaglog.FileName;

                // A new GUID becomes the server-side file name for each pick.
                string npFileName = Convert.ToString(Guid.NewGuid());
                base.IsLoading = true;
                lcSpanInterestOnFile = UploadFile(new FileInfo(OpenDiaglog.FileName), npFileName, ctlUploadFile, "btnPath1", (ButtonEdit)sender);
                // The sender's Name chooses which GUID field is set, so the handler serves either
                // box.
                if (((ButtonEdit)sender).Name == "ctxtFile")
                    tcFileName = npFileName;
                else if (((ButtonEdit)sender).Name == "ctxtMarginFile")
                    tcMarginFileName = npFileName;

            }
            catch (Exception ex)
            {
                // Any failure, such as the file not opening, clears the loading state, shows the
                // message and logs it.
                base.IsLoading = false;
                MessageHelper.Show(ex.Message);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Picks the margin pledge file. This handler has no preset-path branch, so the dialog
        /// always opens, and a confirmed pick overwrites tcMailMarginFileName.
        /// </summary>
        private void ctxtFile_DefaultButtonClick_1(object sender, RoutedEventArgs e)
        {
            try
            {
                Microsoft.Win32.OpenFileDialog OpenDiaglog = new Microsoft.Win32.OpenFileDialog();
                UploadControl ctlUploadFile = new UploadControl();

                OpenDiaglog.Filter = "(*.*)|*.*";
                OpenDiaglog.Multiselect = false;

                if (OpenDiaglog.ShowDialog() == true)
                {
                    string npFileName = Convert.ToString(Guid.NewGuid());
                    tcMailMarginFileName = OpenDiaglog.FileName;

                    base.IsLoading = true;
                    // The upload and GUID assignment follow the same sender-name rule as the main
                    // file handler.
                    lcSpanInterestOnFile = UploadFile(new FileInfo(OpenDiaglog.FileName), npFileName, ctlUploadFile, "btnPath1", (ButtonEdit)sender);
                    if (((ButtonEdit)sender).Name == "ctxtFile")
                        tcFileName = npFileName;
                    else if (((ButtonEdit)sender).Name == "ctxtMarginFile")
                        tcMarginFileName = npFileName;
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                MessageHelper.Show(ex.Message);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The date is converted to text with the current culture, and its first ten characters are
        /// parsed as dd/MM/yyyy under en-GB. This works only when that text starts in
        /// day/month/year order.
        /// </summary>
        private void dtTransDt_LostFocus(object sender, RoutedEventArgs e)
        {
            DateTime dtStart = DateTime.ParseExact(Convert.ToString(dtTransDt.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // The date must fall inside the company's financial year; if not, the handler warns
            // and stops.
            if (dtStart < Convert.ToDateTime(CurrentCompany.FinStartdate) || dtStart > Convert.ToDateTime(CurrentCompany.FinEnddate))
            {
                MessageHelper.Show("Transaction Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtTransDt);
                return;
            }
            // The settlement list is reloaded only when the date has actually changed since the
            // last request.
            if (dtTempDate != dtTransDt.DateTime)
            {
                dtTempDate = dtTransDt.DateTime;
                leExchBookTypeLoad();
            }
        }

        /// <summary>
        /// Loads settlement rows for the transaction date. The list is read-only until the rows
        /// arrive.
        /// </summary>
        private void leExchBookTypeLoad()
        {
            DateTime dtOpn = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime dtCls = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            tnAnglSelectionExch = 9;
            leExchBookType.IsReadOnly = true;
            // The non-short-circuit & still requires both tests: there must be display text, and
            // no rows may be bound yet. Once rows are bound, later date changes start no new
            // query.
            if ((dtTransDt.DisplayText != null & leExchBookType.ItemsSource == null))
            {
                // The display text passes through Helper.year4Dig before it is parsed as
                // dd/MM/yyyy.
                DateTime dtTrans = DateTime.ParseExact(Helper.year4Dig(dtTransDt.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // Three checks run in turn against the opening date, the closing date and today,
                // and each failure stops the load. For example, a date after today passes the
                // first two checks but not the third.
                if (dtTrans < dtOpn)
                {
                    MessageHelper.Show("Transaction Date is Less than the opening date", "Transaction Date Problem", dtTransDt);
                    return;
                }
                if (dtTrans > dtCls)
                {
                    MessageHelper.Show("Transaction Date is Greater than the Closing  date", "Transaction Date Problem", dtTransDt);
                    return;
                }
                if (dtTrans > System.DateTime.Today)
                {
                    MessageHelper.Show("Transaction Date cannot be greater then Today", "Transaction Date Problem", dtTransDt);
                    return;
                }
                base.IsLoading = true;
                _loWebServer = ServiceFactory.CreateMainReportsClient();
                _loWebServer.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                // A new main reports client is created for each query; its completion handler
                // removes itself.
                _loWebServer.getSettlementmasterAsync(tnAnglSelectionExch, "", "", 0, dtTrans);
            }
        }

        private void leExchBookType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Stores the chosen settlement row on the bound parameter object that Refresh sends.
            Param.SelectedBseEXchItem = leExchBookType.SelectedItem as getSettlementMaster;
        }

        /// <summary>
        /// The handler removes itself first, so a later CheckRole call does not stack a second
        /// subscription on the reused client.
        /// </summary>
        private void mAddonProxy_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mAddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(mAddonProxy_GetRolesDetailsCompleted);

            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null)
            {
                // Only the first result entry counts, read as a bool. It sets the Import button
                // state in the import modes and, in every mode, triggers the no-rights message
                // when it is false.
                if (e.Result.Count > 0)
                {
                    if (lcOptionName != "brAddonUtili1400")
                        Curdbtn.EnableButton(ButtonType.ImportButton, Convert.ToBoolean(e.Result[0]));

                    if (!Convert.ToBoolean(e.Result[0]))
                    {
                        MessageHelper.Show("You do not have rights to access this option");
                    }
                }
            }
        }

        /// <summary>
        /// Receives the DP master list and the setup parameters, in that order. The first setup row
        /// supplies the back-office flags.
        /// </summary>
        private void SysSuppProxy_getDPIDdetailsCompleted(object sender, getDPIDdetailsCompletedEventArgs e)
        {
            try
            {
                SysSuppProxy.getDPIDdetailsCompleted -= new EventHandler<getDPIDdetailsCompletedEventArgs>(SysSuppProxy_getDPIDdetailsCompleted);
                List<ListContainer> lst = null;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lst, true))
                {
                    _DPID = DeCompressor.Execute<List<DpMasterSC>>(lst[0].ListItem);
                    List<GetSetupParameters> slst = DeCompressor.Execute<List<GetSetupParameters>>(lst[1].ListItem);
                    strCDSlBackOffice = slst[0]._CLDCdslBackOffice;
                    strNSDLBackOffice = slst[0]._CLDNsdlBackOffice;
                    // In the first import mode, the server can return file paths. Each one that
                    // exists locally is preselected by calling the matching browse handler
                    // directly.
                    if (lcOptionName == "brImpindfile2325")
                    {
                        if (!string.IsNullOrWhiteSpace(e.FilePath) && System.IO.File.Exists(e.FilePath) == true)
                        {
                            this.tcMailFileName = e.FilePath;
                            ctxtFile_DefaultButtonClick(ctxtFile, null);
                        }

                        if (!string.IsNullOrWhiteSpace(e.FilePathMargPledge) && System.IO.File.Exists(e.FilePathMargPledge) == true)
                        {
                            this.tcMailMarginFileName = e.FilePathMargPledge;
                            ctxtFile_DefaultButtonClick_1(ctxtMarginFile, null);
                        }
                    }
                    // A non-empty DP list binds the DP IDs, offers NSDL and CDSL with NSDL
                    // selected, sets the transaction date to now and focuses it once layout
                    // settles.
                    if (_DPID != null && _DPID.Count > 0)
                    {
                        ccboDpid.ItemsSource = _DPID.Select(g => g).ToList();
                        ccboDpid.SelectedIndex = 0;
                        _Depository.Add(new DepositorySC { Depos = "NSDL" });
                        _Depository.Add(new DepositorySC { Depos = "CDSL" });
                        ccboDepository.ItemsSource = _Depository;
                        ccboDepository.DisplayMember = "Depos";
                        ccboDepository.ValueMember = "Depos";
                        ccboDepository.SelectedIndex = 0;
                        dtTransaction.DateTime = DateTime.Now;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            this.dtTransaction.Focus();
                        });
                    }
                    else
                    {
                        // An empty DP list blanks the three selectors and clears the loading state
                        // before returning.
                        ccboDpid.Text = ccboDepository.Text = dtTransaction.Text = String.Empty;
                        MessageHelper.Show("No Data Found", "No Data");
                        base.IsLoading = false;
                        return;
                    }
                }
                base.IsLoading = false;
            }
            catch (Exception ex)
            {
                // Exceptions, including a container with fewer than two entries, clear the loading
                // state and are only logged.
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Uploads a local file under a GUID name to the import handler. The handler URI comes from
        /// the application URL with "/service1.svc" replaced by the handler path. The box shows the
        /// file's short name, which is also the return value.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton, ButtonEdit _ButtonEdit)
        {
            // Any queued item is removed, so only this file is sent.
            UploadProgressBar.Items.Clear();
            Stream fileStreanm = null;
            fileStreanm = vFileInfo.OpenRead();
            UploadProgressBar.Items.Add(new ItemInfo(FileName, fileStreanm, null));
            UploadProgressBar.WebHandlerUri = new Uri(((App)System.Windows.Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            UploadProgressBar.UploadError += UploadProgressBar_UploadError;
            _ButtonEdit.Text = vFileInfo.Name;
            UploadProgressBar.Visibility = Visibility.Visible;
            UploadProgressBar.StartUpload();
            UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
            return vFileInfo.Name;
        }

        /// <summary>
        /// The end of an upload just clears the loading state that the browse handlers set.
        /// </summary>
        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            base.IsLoading = false;
        }

        /// <summary>
        /// An upload failure clears the loading state and shows the error text.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            base.IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Binds a two-list result, success and then failure, in the same way as the margin-aware
        /// path but without the margin and duplicate lists. Dispose detaches it from SysSuppProxy.
        /// </summary>
        private void SysSuppProxy_PoaBenimpoCompleted(object sender, PoaBenimpoCompletedEventArgs e)
        {
            try
            {
                myFlipper.StopTimer();
                List<ListContainer> lst = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lst, true))
                {
                    _mGrid1 = DeCompressor.Execute<List<PoaBenfImpGridDataSC>>(lst[0].ListItem);
                    _mGrid2 = DeCompressor.Execute<List<PoaBenfImpGridDataSC>>(lst[1].ListItem);

                    if (_mGrid1 != null && _mGrid1.Count > 0)
                    {
                        grdPoBenImpSucces.ItemsSource = _mGrid1.Select(g => g).ToList();
                    }
                    else
                    {
                        grdPoBenImpSucces.ItemsSource = null;
                    }
                    if (_mGrid2 != null && _mGrid2.Count > 0)
                    {
                        grdPoBenImpFail.ItemsSource = _mGrid2.Select(g => g).ToList();
                    }
                    else
                    {
                        grdPoBenImpFail.ItemsSource = null;
                    }
                }
                base.IsLoading = false;
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The handler removes itself first. The list is read-only until rows arrive, and focus
        /// then moves to it.
        /// </summary>
        private void _loWebServer_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs Se)
        {
            _loWebServer.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
            try
            {
                base.IsLoading = false;
                // Once the first reply has been handled, every reply goes through ErrorHandle.
                // Until then, only error-free replies are processed. For example, an error on the
                // first reply is dropped silently, while an error on a later reply is reported.
                if (!bPageLoad | (bPageLoad & Se.Error == null))
                {
                    lstStlemntMstr = new List<getSettlementMaster>();
                    if (DeCompressor.ErrorHandle(Se.Error) && DeCompressor.Execute<List<getSettlementMaster>>(Se.Result, out lstStlemntMstr, true))
                    {
                        leExchBookType.ItemsSource = lstStlemntMstr;
                        leExchBookType.SelectedIndex = 0;
                        leExchBookType.IsReadOnly = false;
                        base.IsLoading = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            this.leExchBookType.Focus();
                        });
                    }
                }
                bPageLoad = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the firm list for the in-transit mode; the first firm is selected once rows
        /// arrive.
        /// </summary>
        private void _proxyday_GetFirmMasterCompleted(object sender, DayToDayProxy.GetFirmMasterCompletedEventArgs e)
        {
            _proxyday.GetFirmMasterCompleted -= new EventHandler<DayToDayProxy.GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
            base.IsLoading = false;
            listFirm = new List<GetFirmMaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetFirmMaster>>(e.Result, out listFirm, true))
            {
                leFirm.ItemsSource = listFirm;
                leFirm.DisplayMember = "CFIRMNAME";
                leFirm.ValueMember = "CUSERFIRMCODE";
                leFirm.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Binds the in-transit success and failure lists. After a successful reply, Refresh is
        /// disabled until Clear re-enables it, and POAinTransitValue chooses between the saved and
        /// not-saved messages.
        /// </summary>
        private void _loWebServer_SetPOATransitCompleted(object sender, SetPOATransitCompletedEventArgs e)
        {
            base.IsLoading = false;

            List<ListContainer> lList = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lList, true))
            {
                Curdbtn.EnableButton(ButtonType.RefreshButton, false);
                grdPoBenImpSucces.ItemsSource = DeCompressor.Execute<List<POAStockinTransitSuccesFailure>>(lList[0].ListItem);
                grdPoBenImpFail.ItemsSource = DeCompressor.Execute<List<POAStockinTransitSuccesFailure>>(lList[1].ListItem);

                if (e.POAinTransitValue)
                    MessageHelper.Show("Data Saved Successfully.", "POA In-Transit");
                else
                    MessageHelper.Show("No Data Saved.", "POA In-Transit");
            }
        }

        /// <summary>
        /// Returns the mode title set in the constructor; it stays empty for unknown option codes.
        /// </summary>
        public string GetTitle()
        {
            return strOptionName;
        }

        /// <summary>
        /// Focus target for the base control when the screen opens.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtTransaction; }
        }

        /// <summary>
        /// The proxies are aborted before their handlers are removed, so a reply arriving during
        /// disposal finds no subscriber. The ServiceFactory static event is also removed here.
        /// </summary>
        public void Dispose()
        {
            if (SysSuppProxy != null)
            {
                SysSuppProxy.Abort();
                SysSuppProxy.getDPIDdetailsCompleted -= new EventHandler<getDPIDdetailsCompletedEventArgs>(SysSuppProxy_getDPIDdetailsCompleted);
                SysSuppProxy.PoaBenimpoCompleted -= new EventHandler<PoaBenimpoCompletedEventArgs>(SysSuppProxy_PoaBenimpoCompleted);
                SysSuppProxy = null;
            }
            if (_loWebServer != null)
            {
                _loWebServer.Abort();
                _loWebServer.SetPOATransitCompleted -= new EventHandler<SetPOATransitCompletedEventArgs>(_loWebServer_SetPOATransitCompleted);
                _loWebServer.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                _loWebServer = null;
            }
            if (_proxyday != null)
            {
                _proxyday.Abort();
                _proxyday.GetFirmMasterCompleted -= new EventHandler<DayToDayProxy.GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
                _proxyday = null;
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
                _ReportProgressDuplexProxy.PoaBenimpoCompleted -= new EventHandler<AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_PoaBenimpoCompleted);
                _ReportProgressDuplexProxy = null;
            }
            // The handler on the static ServiceFactory event keeps a reference to this control, so
            // it must be removed here as well as in the completion paths.
            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            if (mAddonProxy != null)
            {
                mAddonProxy.Abort();
                mAddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(mAddonProxy_GetRolesDetailsCompleted);
                mAddonProxy = null;
            }
            // Detaches the settlement selection handler before the control reference is dropped.
            if (leExchBookType != null)
            {
                leExchBookType.SelectedIndexChanged -= new RoutedEventHandler(leExchBookType_SelectedIndexChanged);
                leExchBookType = null;
            }
            _loWebServer = null;
            _proxyday = null;
            SysSuppProxy = null;
            ctxtFile.DefaultButtonClick -= new RoutedEventHandler(ctxtFile_DefaultButtonClick);
            dtTransDt.LostFocus -= new RoutedEventHandler(dtTransDt_LostFocus);
            grdPoBenImpFail.ItemsSource = grdPoBenImpSucces.ItemsSource = null;
            _Depository = null;
            _DPID = null;
            _mGrid1 = _mGrid2 = null;
            // Once these fields are null, the control is not meant to be used again; most methods
            // would then dereference null fields.
            strOptionName = strNSDLBackOffice = strCDSlBackOffice = tcMailFileName = tcFileName = lcSpanInterestOnFile = null;
            CurrCRUDState = null;
            mSearchBox = null;
            lcOptionName = null;
            lstStlemntMstr = null;
            listFirm = null;
            ccboFiltercrit = ccboDepository = cboPOAFileType = null;
            ccboDpid = null;
            ctxtFile = null;
            Curdbtn = null;
            dtTransDt = dtTransaction = dtHoldingDate = dtTransitDate = null;
            grdClsReason = grdClsDpCode = grColumnScriptname = grColumnIsin = grColumn2 = grColumn1 = grClsStatus = grClsReason = grClsDpCode = null;
            grdColumnScriptname = grdColumnIsin = grdColumn2 = grdColumn1 = grdClsStatus = null;
            grdPoBenImpFail = grdPoBenImpSucces = null;
            grdScriptCode = gridClsDpCode = null;
            griPldgQuantityF = griPldgQuantity = gridColClientName = gridColClientcode = gridClsStatusF = gridClsStatus = gridClsReasonF = gridClsReason = gridClsQuantityF = gridClsQuantity = gridClsDpCodeF = null;
            grScriptCode = gridScriptCodeF = gridScriptCode = gridColumnScriptnameF = gridColumnScriptname = gridColumnIsinF = gridColumnIsin = gridColumn2 = gridColumn1 = null;
            layoutGroup1 = LayoutRoot = null;
            leFirm = null;
            liPOAFileType = layoutItem6 = layoutItem5 = layoutItem4 = layoutItem3 = layoutItem2 = layoutItem1 = null;
            lyitemPOAStock = lyitemSelectionCriteria = null;
            lytSelection = null;
            myFlipper = null;
            tblPoaFailImport = tblPoaSuccImport = null;
            lstShortcutInfo = null;
            MainMenu = MenuName = null;
        }
        /// <summary>
        /// Row type for ccboDepository. Depos serves as both its display member and its value
        /// member, so the combo text is "NSDL" or "CDSL".
        /// </summary>
        public class DepositorySC
        {
            public string Depos { get; set; }
        }
    }
}
