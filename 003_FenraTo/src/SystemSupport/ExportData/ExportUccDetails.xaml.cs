/*
 * Builds and exports client registration files in one of three modes, chosen by the option string
 * passed to the constructor: plain UCC, KRA UCC and FATCA, flagged by isKRAUCC and isFatca.
 * Refresh asks the SystemSupport service for client rows and binds them once the tnTotalrecord
 * countdown reaches zero. In plain mode that is one getUccClientAsync call per ticked exchange;
 * the other modes make a single call. Ok serializes and compresses the chosen rows, uploads them
 * with Uploader, and on completion asks the service to build the file, whose zip bytes are then
 * offered for saving. The firm, exchange, branch and client lists, the 0/1 option flags and the
 * mUccdet proxy are fields shared by all these handlers.
 */
#region Using
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Net.Security;
using System.IO;
using System.Collections.ObjectModel;
using FenraTo.SystemSupportProxy;
using FenraTo.LDErrorWriter;
using AppControls;
using DevExpress.Xpf.Grid;
using System.Globalization;
using DevExpress.Xpf.Printing;
using Microsoft.Win32;
using System.Reflection;
using Model;
using DevExpress.Xpf.Editors;
using TalteTra;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Core;
using System.IO.Compression;

#endregion
namespace FenraTo.SystemSupport.ExportData
{
    public partial class ExportUccDetails : BaseControl, IBaseControl
    {
        #region Declarations
        /// <summary>
        /// Menu option string from the constructor. Almost every mode decision in the class
        /// compares it with one of three literal values. If it matches none of them, the
        /// constructor skips all setup except the final button state.
        /// </summary>
        string OptionName = string.Empty;
        /// <summary>
        /// Set only when an upload completes in the KRA option: "I" when the category combo reads
        /// "Individual", otherwise "N". It is passed on to CreateKraUccfileAsync.
        /// </summary>
        private string tcClientCategory = string.Empty;
        /// <summary>
        /// Each tn flag is 0 or 1. GetOtherSelectionCriteria sets it from whether the
        /// selection-criteria combo text contains the matching label. PageLoad also presets
        /// tnSelectiveCl to 1, so row marking works before the combo is first read.
        /// </summary>
        private int tnBankBranchAddressreplc, tnCompulsoryBank, tnOnlyUnexportedCl, tnSelectiveCl,
                    tnClearExportedCl, tnIgnoreInactiveCl, tnExportPAN, tnBulkModification, tnBulkEmailmobilemodification, tnCommodityItemsTradingstatus,
                    tnUIDUpdation, tnBulkIncome, tnAccountclosure, tnBseCustodian;
        
        string lcBSEFileName = string.Empty;
        /// <summary>
        /// tccashOrDerivative is "Cash" from PageLoad. Service calls compare it in upper case with
        /// "CASH" to send true or 1. tcXmlfile holds the upload name that the later service call is
        /// told to read.
        /// </summary>
        string tcFirmnumber = string.Empty, tccashOrDerivative = string.Empty, lcFilepath = string.Empty, tcXmlfile = string.Empty;
        /// <summary>
        /// Used only for its Generate method, which turns pipe-separated column descriptors into
        /// grid columns. It is reassigned by each using block in gridColumngenerator.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// True only in the KRA option. Together with isFatca it sends Refresh and Ok down the
        /// firm-level path instead of the per-exchange path.
        /// </summary>
        bool isKRAUCC = false;
        bool isFatca = false;
        /// <summary>
        /// Set by Import and cleared by Refresh. While it is true, CreateUccfile uploads
        /// _Importlist instead of the refreshed client rows, and Ok skips the blank-grid message.
        /// </summary>
        bool lbimporthrucc = false;
        /// <summary>
        /// True only while the Link command is running the Ok flow. Both file-completion handlers
        /// then show the response tab instead of offering to save the zip.
        /// </summary>
        bool lbApilink = false;
        DateTime ldttranxdt, ldtstrtdt, ldtenddt;
        /// <summary>
        /// Rows from the latest Refresh, bound to the main grid. Each service reply replaces this
        /// with a new collection holding the old rows plus the new ones.
        /// </summary>
        ObservableCollection<UccRegistration> _Clientlist = null;
        /// <summary>
        /// _Exchlist holds every exchange/firm pair from the service. _SelectedExch is the subset
        /// for the currently selected firms; it is bound to the exchange lookup, whose NSelect
        /// ticks decide which exchanges are processed.
        /// </summary>
        List<UccExchwithFirm> _Exchlist = null, _SelectedExch = null;
        /// <summary>
        /// _RejectedClient receives the rows the service reports as rejected and feeds the
        /// rejection grid and the "check Rejection Details" wording.
        /// </summary>
        List<UccRegistration> _RejectedClient = null, _SelectedClient = null;
        List<UccBranchwithFirm> _Branchlist = null;
        /// <summary>
        /// Firms from GetfirmDetAsync; NSelect marks the ticked ones. It stays empty until
        /// Getfirm's reply arrives, and Import refuses to run while it is empty.
        /// </summary>
        List<GetFirmMaster> _Firmlist = null;
        /// <summary>
        /// One search window serves both the From and To client boxes. lbStartClientcode decides
        /// which box receives the picked code.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Single proxy field. Most calls first replace it with a new client, so a handler that
        /// unsubscribes through mUccdet acts on whichever client was created last.
        /// </summary>
        SystemSupportServiceClient mUccdet = null;
        /// <summary>
        /// Records button clicks through OptionHistoryAsync. callOptionHistory creates a new client
        /// for each click.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        string[] mRowData = null;
        /// <summary>
        /// Number of async replies still outstanding. It is set before the calls are fired and
        /// decremented in getUccClientCompleted and UpdateUccresponceCompleted; reaching zero
        /// triggers the final step.
        /// </summary>
        int tnTotalrecord;
        /// <summary>
        /// Exchange text saved before the search window loads clients, because SetSelectedFirm
        /// clears it; SearchDone writes it back.
        /// </summary>
        string lcExchTxt = string.Empty;
        /// <summary>
        /// True when the last search was opened from the From box and false for the To box. If the
        /// clicked box is disabled, the flag keeps its previous value.
        /// </summary>
        bool lbStartClientcode = false;
        /// <summary>
        /// True while the client search is active. It makes PopulateExchanges return at once, so
        /// SetSelectedFirm inside the search does not rebuild the exchange lookup. SearchDone
        /// clears it.
        /// </summary>
        bool llRadioClk = false;
        StreamReader streamReader = null;
        List<UccRegistration> _Importlist = null;
        /// <summary>
        /// MenuName and nAspUniqueid are filled per mode in callOptionHistory just before each
        /// history call.
        /// </summary>
        string MenuName = string.Empty;
        int nAspUniqueid = 0;
        #endregion

        #region Constructor
        /// <summary>
        /// Sets up the screen for the option string: plain UCC, KRA UCC or FATCA. It wires the
        /// toolbar, fills the combos, starts the async exchange load and builds the grid columns.
        /// </summary>
        public ExportUccDetails(string lcOptionName)
        {
            // Stored before anything else, because Actionfunction, gridColumngenerator and
            // EnableDisableButtons all test OptionName.
            OptionName = lcOptionName;
            this.InitializeComponent();
            _CurrActionControl = btnBasic;
            lbApilink = false;
            // Plain UCC is the only mode that shows and wires the Link button. Getfirm is not
            // called here, so the firm list loads only when the entire-firm box is first unticked.
            if (OptionName == "brexpindfl2349")
            {
                btnBasic.ShowLink = true;
                // Actionfunction binds the toolbar delegates, ShortCutBind fills the shortcut
                // list, and FillData fills the criteria combos and starts GetExchanges.
                Actionfunction();
                ShortCutBind();
                FillData();
                // PageLoad allocates the shared lists and sets default ticks. Passing "Cash" makes
                // later service calls send the cash flag as true or 1.
                PageLoad("Cash");
                NavControl.Width = 580;
                // Builds the main, rejection and response grid columns; the column sets differ by
                // option.
                gridColumngenerator();
                itemExportType.Visibility = System.Windows.Visibility.Collapsed;
                navExpDetails.Header = "Export UCC Details";
                tbItmPage.Header = "UCC Client Details";
                // Closed and SearchDone are wired once here. RadioButtonChecked is added each time
                // Searchrecord opens the window and removed in mSearchBox_Closed.
                mSearchBox.Closed += new EventHandler(mSearchBox_Closed); mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                // PageLoad set IsLoading true. This mode clears it here, while the other two modes
                // clear it when Getfirm's reply arrives.
                IsLoading = false;
                
            }
            else if (OptionName == "brexpindfl2351")
            {
                // KRA mode loads firms at once, because firm ticks drive the KRA export. The
                // exchange, batch, transaction date and opening-date controls are collapsed.
                isKRAUCC = true;
                Actionfunction();
                ShortCutBind();
                FillData();
                PageLoad("Cash");
                Getfirm();
                gridColumngenerator();
                itemExportType.Visibility = System.Windows.Visibility.Visible;
                itemClientCategory.Visibility = System.Windows.Visibility.Visible;
                // Client category stays disabled until the export type loses focus reading
                // "CentralKRA".
                cboClientCategory.IsEnabled = false;
                lblExchange.IsEnabled = false;
                navExpDetails.Header = "Export KRA UCC Details";
                tbItmPage.Header = "KRA UCC Client Details";
                lblExchange.Visibility =
                lblbatchno.Visibility = lblTransactiondt.Visibility = lblOpeningDtCriteria.Visibility = System.Windows.Visibility.Collapsed;
                NavControl.Width = 580;
                NavControl.Height = 500;
                grpGrid.Height = 410;
                tbCntlMain.Height = 388;
                mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);

            }
            else if (OptionName == "brexpindfl2426")
            {
                // FATCA mode works like KRA mode but hides the export type.
                // chkentireFirm_EditValueChanged ignores changes in this mode.
                isFatca = true;
                Actionfunction();
                ShortCutBind();
                FillData();
                PageLoad("Cash");
                Getfirm();
                gridColumngenerator();
                itemExportType.Visibility = System.Windows.Visibility.Collapsed;
                lblExchange.IsEnabled = false;
                navExpDetails.Header = "Export FATCA Details";
                tbItmPage.Header = "FATCA Client Details";
                lblExchange.Visibility =
                lblbatchno.Visibility = lblTransactiondt.Visibility = lblOpeningDtCriteria.Visibility = System.Windows.Visibility.Collapsed;
                NavControl.Width = 550;
                grpGrid.Height = 410;
                tbCntlMain.Height = 388;
                mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);

            }
            // Every mode leaves the constructor with only Refresh enabled. This overrides the
            // enabled Link that Actionfunction set earlier.
            EnableDisableButtons(true, false, false,false);
        }
        /// <summary>
        /// Binds btnBasic's toolbar callbacks to the local handlers; each delegate returns true. Ok
        /// clears lbApilink before running the shared Ok flow, so a plain Ok always ends with the
        /// save prompt.
        /// </summary>
        void Actionfunction()
        {
            btnBasic.OkFunc = delegate
            {
                lbApilink = false;
                btnBasic_Okclick();
                return true;
            };
            btnBasic.RefreshFunc = delegate
            {
                btnBasic_Refreshclick();
                return true;
            };
            btnBasic.ExportToExcelFunc = delegate
            {
                btnBasic_Excelclick();
                return true;
            };
            btnBasic.ClearDataFunc = delegate
            {
                btnBasic_Clearclick();
                return true;
            };
            btnBasic.ImportFunc = delegate
            {
                btnBasic_ImportClick();
                return true;
            };
            btnBasic.InfoFunc = delegate
            {
                InfoClick();
                return true;
            };
            // Link is bound only in plain UCC mode; EnableDisableButtons also touches the Link
            // button only in that mode.
            if (OptionName == "brexpindfl2349")
            {
                btnBasic.LinkFunc = CommandLink;
            }
            // Temporary state; the constructor's final EnableDisableButtons call replaces it.
            EnableDisableButtons(true, false, false, true);
        }
        /// <summary>
        /// Runs the same flow as Ok, but with lbApilink true. The completion handler then shows the
        /// URL response tab instead of asking where to save the zip.
        /// </summary>
        private bool CommandLink()
        {
            lbApilink = true;
            btnBasic_Okclick();
            return true;
        }
        /// <summary>
        /// Sets the base-class flag that shows the shortcut list filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Fills the shortcut help grid. Each row is a button label, its key combination and a
        /// description; the Ok row carries "UCCFILE" in a fourth column.
        /// </summary>
        void ShortCutBind()
        {
            var mn = new List<tbllds>();
            mn.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            mn.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            mn.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Export Data", STr4 = "UCCFILE" });
            mn.Add(new tbllds() { STr1 = "Clear Data", STr2 = "Alt + D", STr3 = "Clear Data" });
            ShortcutKeyInfo.FillGrid(mn,true);
            mn = null;
        }
        #endregion
        #region User Defined Function
        /// <summary>
        /// Resets the shared lists and the screen to defaults: entire firm, client and branch
        /// ticked, batch "1", dates today, selective marking on. The argument is stored as
        /// tccashOrDerivative.
        /// </summary>
        void PageLoad(string lccashorder)
        {
            // Stays true until the constructor (plain mode) or the firm reply (other modes) clears
            // it.
            IsLoading = true;
            rbEntire.IsChecked = true;
            _Branchlist = new List<UccBranchwithFirm>();
            _Firmlist = new List<GetFirmMaster>();
            _SelectedClient = new List<UccRegistration>();
            _Clientlist = new ObservableCollection<UccRegistration>();
            _SelectedExch = new List<UccExchwithFirm>();
            _Exchlist = new List<UccExchwithFirm>();
            _RejectedClient = new List<UccRegistration>();
            // Each entire box is ticked and its own picker disabled. The change handlers enable
            // the picker again when the box is unticked.
            chkentireFirm.IsChecked = true;
            cboFirm.IsEnabled = false;
            chkentireClient.IsChecked = true;
            ctxtEndClient.IsEnabled = false;
            ctxtFromClient.IsEnabled = false;
            chkentireBranch.IsChecked = true;
            leBranch.IsEnabled = false;
            tccashOrDerivative = lccashorder;
            // Later sent through Convert.ToInt16 in objUploader_FileUploadCompleted, so the box
            // must hold a whole number from -32768 to 32767.
            ntxtBatchnumber.Text = "1";
            // Disabled until a Refresh reply binds rows; getUccClientCompleted enables it.
            chkSelectAll.IsEnabled = false;
            chkSelectAll.IsChecked = false;
            dtpTransactiondate.DateTime = System.DateTime.Now;
            dtpStartdate.DateTime = System.DateTime.Now;
            dtpEnddate.DateTime = System.DateTime.Now;
            // Matches FillData selecting index 2, the "Selective Client List" entry.
            tnSelectiveCl = 1;
        }
        /// <summary>
        /// Marks or unmarks every loaded row: "U" when ticked, "A" when unticked. CreateUccfile and
        /// CreateKraUccfile send only "U" rows while selective marking is on, and send all rows
        /// when none are marked.
        /// </summary>
        void chkSelectAll_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Does nothing before a Refresh has bound rows, or when the selective flag is 0.
            if (grConUccClient.ItemsSource != null && tnSelectiveCl.Equals(1))
            {
                foreach (UccRegistration loitem in _Clientlist)
                {
                    loitem.RowState = Convert.ToBoolean(e.NewValue) == true ? "U" : "A";
                }
            }
        }
        /// <summary>
        /// The start and end pickers are usable only while the "entire" radio is not ticked.
        /// </summary>
        void rbEntiredt_Editvaluechanged(object sender, EditValueChangedEventArgs e)
        {
            dtpStartdate.IsEnabled = !rbEntire.IsChecked.GetValueOrDefault();
            dtpEnddate.IsEnabled = !rbEntire.IsChecked.GetValueOrDefault();
        }
        /// <summary>
        /// The pickers are enabled only when this radio is ticked and "entire" is not, so both
        /// radio handlers agree on the state.
        /// </summary>
        void rbModified_Editvaluechanged(object sender, EditValueChangedEventArgs e)
        {
            dtpStartdate.IsEnabled = Convert.ToBoolean(e.NewValue) == true && !rbEntire.IsChecked.GetValueOrDefault();
            dtpEnddate.IsEnabled = Convert.ToBoolean(e.NewValue) == true && !rbEntire.IsChecked.GetValueOrDefault();
        }
        /// <summary>
        /// Unticking enables the firm combo. On the first untick it also loads the firm list and
        /// moves focus to the combo. Ticking ticks every firm, writes their codes into the combo
        /// and rebuilds the exchange lookup. FATCA mode ignores the box.
        /// </summary>
        void chkentireFirm_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!isFatca)
            {
                cboFirm.IsEnabled = !Convert.ToBoolean(e.NewValue);
                if (!Convert.ToBoolean(e.NewValue))
                {
                    // The list is empty only before Getfirm's first reply, so the service is asked
                    // once.
                    if (_Firmlist.Count == 0)
                    {
                        Getfirm();
                        // Focus is set through the dispatcher, so it runs after this handler
                        // returns.
                        AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, new System.Action(() =>
                            {
                                cboFirm.Focus();
                            }));
                    }
                }
                if (Convert.ToBoolean(e.NewValue) == true)
                {
                    if (_Firmlist.Count > 0)
                    {
                        _Firmlist.ForEach(x => x.NSelect = true);
                        // With firms F1 and F2, all now ticked, the combo text becomes "F1,F2".
                        string lcfirmcode = string.Join(",", _Firmlist.Where(x => x.NSelect.Equals(true)).Select(y => y.CUSERFIRMCODE));
                        cboFirm.Text = lcfirmcode;
                        lcfirmcode = null;
                        PopulateExchanges();
                    }
                }
            }
        }
        /// <summary>
        /// Ticking the box clears both client codes, so no old range is sent to the service.
        /// </summary>
        void chkentireClient_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            ctxtFromClient.IsEnabled = !Convert.ToBoolean(e.NewValue);
            ctxtEndClient.IsEnabled = !Convert.ToBoolean(e.NewValue);
            if (Convert.ToBoolean(e.NewValue) == true)
            {
                ctxtFromClient.Text = string.Empty; ctxtEndClient.Text = string.Empty;
            }
        }
        /// <summary>
        /// Unticking enables the branch lookup; the branch list is loaded only the first time.
        /// </summary>
        void chkentireBranch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            leBranch.IsEnabled = !Convert.ToBoolean(e.NewValue);
            if (!Convert.ToBoolean(e.NewValue) == true)
            {
                if (_Branchlist.Count == 0)
                {
                    GetBranch();
                    AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, new System.Action(() =>
                    {
                        leBranch.Focus();
                    }));
                }
            }
        }
        /// <summary>
        /// Notes that the From box asked for the search, then opens the shared search window.
        /// </summary>
        void ctxtFromClient_SearchClicked(object sender, AppControls.SimpleSearchEditArgs e)
            {if(ctxtFromClient.IsEnabled ){lbStartClientcode = true;}
                Searchrecord();
            }

      
        /// <summary>
        /// Same as the From search, but the pick goes to the To box.
        /// </summary>
        void ctxtEndClient_SearchClicked(object sender, AppControls.SimpleSearchEditArgs e)
        {
            if( ctxtEndClient.IsEnabled){lbStartClientcode = false;}
            Searchrecord();
        }
        /// <summary>
        /// After confirmation, restores the just-opened state: controls enabled, only Refresh on,
        /// both grids empty, and fresh client and rejection lists.
        /// </summary>
        void btnBasic_Clearclick()
        {
            ErrorWindow.Result result = MessageHelper.Show("Do you want to Clear the Details? ", "Ucc Registration", MsgBoxBtnType.OkCancel);
            if (result == ErrorWindow.Result.Ok)
            {
                EnableDisableControls(true);
                EnableDisableButtons(true, false, false,false);
                grConUccClient.ItemsSource = null;
                grConRejection.ItemsSource = null;
                _RejectedClient = new List<UccRegistration>();
                _Clientlist = new System.Collections.ObjectModel.ObservableCollection<UccRegistration>();
                _SelectedClient = new List<Model.UccRegistration>();
            }
        }
        /// <summary>
        /// Ok and Link. After re-reading the option flags, it either builds the file directly or
        /// first sends one response file per exchange or per firm to UpdateUccresponceAsync. With
        /// "Clear Exported Clients" chosen, the build happens after the last reply.
        /// </summary>
        void btnBasic_Okclick()
        {
            try
            {
                // Logs the click in every mode except KRA.
                if (OptionName != "brexpindfl2351")
                {
                    callOptionHistory("Ok Click");
                }
                if (!lbimporthrucc &&  grConUccClient.ItemsSource == null)
                {
                    MessageHelper.Show("Client list cannot be blank",
                                        "ok", cboFirm);
                }
                string lcUploadPath = string.Empty;
                // Everything is locked while the service works. The upload and completion handlers
                // enable buttons again.
                IsLoading = true;
                EnableDisableButtons(false, false, false,false);
                EnableDisableControls(false);
                // The flags are read again here, because the criteria combo may have changed since
                // Refresh.
                GetOtherSelectionCriteria();
                tnTotalrecord = 0;
                mUccdet = ServiceFactory.CreateSystemSupportClient();
                if (!isKRAUCC && !isFatca)
                {
                    // Only exchanges ticked in the lookup take part.
                    List<UccExchwithFirm> Selectedexch = _SelectedExch.Where(p => p.NSelect).ToList<UccExchwithFirm>();
                    if (Selectedexch.Count > 0)
                    {
                        if (tnClearExportedCl == 1)
                        {
                            // The count is set before any call, so UpdateUccresponceCompleted can
                            // tell when the last reply is in. With three ticked exchanges it
                            // starts at 3 and calls CreateUccfile on reaching 0.
                            tnTotalrecord = Selectedexch.Count;
                            foreach (UccExchwithFirm lcexch in Selectedexch)
                            {
                                Microsoft.Win32.OpenFileDialog openPSPICSVDialog = new Microsoft.Win32.OpenFileDialog();
                                AppControls.UploadControl UploadIncome = new AppControls.UploadControl();
                                openPSPICSVDialog.Filter = "(*.*)|*.*";
                                openPSPICSVDialog.Multiselect = false;
                                // The user picks one response file for each exchange in turn.
                                bool? isfileselect = openPSPICSVDialog.ShowDialog();
                                if (isfileselect == true)
                                {
                                    // UploadFile starts the upload and returns only the file name,
                                    // which is what the service receives as the path.
                                    lcUploadPath = this.UploadFile(new FileInfo(openPSPICSVDialog.FileName), openPSPICSVDialog.FileName, UploadIncome, "btnPath1");
                                    // Removing and adding the handler keeps exactly one
                                    // subscription on the current client, even though the loop
                                    // repeats this for each exchange.
                                    mUccdet.UpdateUccresponceCompleted -= new EventHandler<UpdateUccresponceCompletedEventArgs>(mUccdet_UpdateUccresponceCompleted);
                                    mUccdet.UpdateUccresponceCompleted += new EventHandler<UpdateUccresponceCompletedEventArgs>(mUccdet_UpdateUccresponceCompleted);
                                    mUccdet.UpdateUccresponceAsync(lcexch.FIRM_CODE,lcexch.OPERATION,lcUploadPath,isKRAUCC);
                                    openPSPICSVDialog = null;
                                    UploadIncome = null;
                                }
                                else
                                {
                                    // Cancelling any dialog ends the whole Ok flow with Ok, Excel
                                    // and Link enabled.
                                    MessageHelper.Show("No Download File Selected by You",
                                                        "Download File Selection", cboFirm);
                                    IsLoading = false;
                                    EnableDisableButtons(false, true, true,true);
                                    EnableDisableControls(true);
                                    return;
                                }
                            }
                        }
                        else
                        {
                            // Without the clear option the file is built straight away from the
                            // current rows.
                            CreateUccfile();
                        }
                    }
                    Selectedexch = null;
                }
                else
                {
                    //Save the Response//
                    if (tnClearExportedCl == 1)
                    {
                        // Firm-level version for KRA and FATCA: one response file and one
                        // UpdateUccresponceAsync call for each ticked firm, with an empty
                        // operation.
                        foreach (GetFirmMaster firm in _Firmlist)
                        {
                            if (firm.NSelect)
                            {
                                Microsoft.Win32.OpenFileDialog openPSPICSVDialog = new Microsoft.Win32.OpenFileDialog();
                                AppControls.UploadControl UploadIncome = new AppControls.UploadControl();
                                openPSPICSVDialog.Filter = "(*.*)|*.*";
                                openPSPICSVDialog.Multiselect = false;
                                bool? isfileselect = openPSPICSVDialog.ShowDialog();
                                if (isfileselect == true)
                                {
                                    lcUploadPath = this.UploadFile(new FileInfo(openPSPICSVDialog.FileName), openPSPICSVDialog.FileName, UploadIncome, "btnPath1");
                                }
                                mUccdet.UpdateUccresponceCompleted -= new EventHandler<UpdateUccresponceCompletedEventArgs>(mUccdet_UpdateUccresponceCompleted);
                                mUccdet.UpdateUccresponceCompleted += new EventHandler<UpdateUccresponceCompletedEventArgs>(mUccdet_UpdateUccresponceCompleted);
                                mUccdet.UpdateUccresponceAsync(firm.CUSERFIRMCODE,"", lcUploadPath, isKRAUCC);
                                openPSPICSVDialog = null;
                                UploadIncome = null;
                            }
                        }
                    }
                    else
                    {
                        // Both KRA and FATCA go through CreateKraUccfile, which uploads the rows
                        // as "CentralKra.zip".
                        CreateKraUccfile();
                    }
                    lcUploadPath = null;
                }
            }
            catch (Exception ex)
            {
                // Any exception is logged and only Ok is enabled again.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableButtons(false, true, false,false);
            }
        }
        /// <summary>
        /// Refresh. It validates the exchange and date choices, clears both grids, then requests
        /// client rows. getUccClientCompleted gathers the replies and binds them.
        /// </summary>
        void btnBasic_Refreshclick()
        {
            try
            {
                if (OptionName != "brexpindfl2351")
                {
                    callOptionHistory("Refresh Click");
                }
                // Validatecontrol checks the tn flags as last stored.
                // cboSelectionCriteria_PopupClosed refreshes them whenever the criteria popup
                // closes.
                if (Validatecontrol())
                {
                    // A Refresh switches Ok back to using the refreshed rows instead of an
                    // imported list.
                    lbimporthrucc = false;
                    EnableDisableButtons(false, false, false,false);
                    EnableDisableControls(false);
                    GetOtherSelectionCriteria();
                    grConUccClient.ItemsSource = null;
                    grConRejection.ItemsSource = null;
                    // Brings the client tab to the front so the incoming rows are visible.
                    tbCntlMain.SelectedTabItem = tbItmPage;
                    _RejectedClient = new List<UccRegistration>();
                    _Clientlist = new System.Collections.ObjectModel.ObservableCollection<UccRegistration>();
                    // Takes the first ten characters of the date's current-culture string and
                    // parses them as dd/MM/yyyy, which drops the time. For example, "DD/MM/YYYY
                    // HH:MM:SS" keeps only "DD/MM/YYYY". With another short-date layout ParseExact
                    // throws, and the catch below logs it.
                    DateTime startdt = DateTime.ParseExact(Convert.ToString(dtpStartdate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime enddate = DateTime.ParseExact(Convert.ToString(dtpEnddate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (!isKRAUCC && !isFatca)
                    {
                        // Plain mode sends one request for each ticked exchange, each on a new
                        // client. All the requests share one completion handler, which counts down
                        // tnTotalrecord.
                        List<UccExchwithFirm> Selectedexch = _SelectedExch.Where(p => p.NSelect).ToList<UccExchwithFirm>();
                        if (Selectedexch.Count > 0)
                        {
                            IsLoading = true;
                            tnTotalrecord = Selectedexch.Count;
                            foreach (UccExchwithFirm lcexch in Selectedexch)
                            {
                                mUccdet = ServiceFactory.CreateSystemSupportClient();
                                mUccdet.getUccClientCompleted += new EventHandler<getUccClientCompletedEventArgs>(mUccdet_getUccClientCompleted);
                                // Sends the exchange's firm and operation. The entire boxes are
                                // sent as 1 or 0 and the radios as bools; the client range and
                                // branch text are sent as typed.
                                mUccdet.getUccClientAsync(lcexch.EXCHANGE, tnCompulsoryBank, tnOnlyUnexportedCl, tnIgnoreInactiveCl, tnExportPAN,
                                                          chkentireClient.IsChecked == true ? 1 : 0, ctxtFromClient.Text,
                                                          ctxtEndClient.Text,
                                                          chkentireBranch.IsChecked == true ? 1 : 0, leBranch.Text, cboOpeningDtCriteria.Text,
                                                          rbEntire.IsChecked == true, rbModified.IsChecked == true,
                                                          startdt, enddate, lcexch.FIRM_CODE, lcexch.OPERATION, tccashOrDerivative.ToUpperInvariant() == "CASH" ? true : false,
                                                          isKRAUCC, tnBulkEmailmobilemodification,tnCommodityItemsTradingstatus, tnBulkIncome, tnAccountclosure);
                            }
                            Selectedexch = null;
                        }
                        else
                        {
                            EnableDisableButtons(true, false, false,false);
                            EnableDisableControls(true);
                            // No exchange is ticked, so nothing is sent and the screen is unlocked
                            // again.
                            MessageHelper.Show("Select atleast one Exchange",
                                                "Refresh", leExchange);
                        }
                    }
                    else
                    {
                        IsLoading = true;
                        // KRA and FATCA make a single request, so the countdown starts at 1. The
                        // exchange is empty, the firm is the current company's, and the KRA flag
                        // is true for both modes.
                        tnTotalrecord = 1;
                        mUccdet = ServiceFactory.CreateSystemSupportClient();
                        mUccdet.getUccClientCompleted += new EventHandler<getUccClientCompletedEventArgs>(mUccdet_getUccClientCompleted);
                        mUccdet.getUccClientAsync("", tnCompulsoryBank, tnOnlyUnexportedCl, tnIgnoreInactiveCl,
                                                  tnExportPAN, chkentireClient.IsChecked == true ? 1 : 0,
                                                  ctxtFromClient.Text,
                                                  ctxtEndClient.Text, chkentireBranch.IsChecked == true ? 1 : 0,
                                                  leBranch.Text, cboOpeningDtCriteria.Text,
                                                  rbEntire.IsChecked == true, rbModified.IsChecked == true,
                                                  startdt, enddate, CurrentCompany.Firmnumber, "",
                                                  tccashOrDerivative.ToUpperInvariant() == "CASH" ? true : false,
                                                  isKRAUCC||isFatca,tnBulkEmailmobilemodification,tnCommodityItemsTradingstatus, tnBulkIncome, tnAccountclosure);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableButtons(true, false, false,false);
            }
        }


        /// <summary>
        /// Exports the main grid to Excel, and the rejection grid too when it has been bound. Sheet
        /// and file names depend on the mode. The path returned by the exporter is shown when it is
        /// not blank.
        /// </summary>
        void btnBasic_Excelclick()
        {
            try
            {
                // Logs the click in all three modes.
                callOptionHistory("Excel Click");
                if (grConUccClient.ItemsSource != null)
                {
					string lcsheetname = string.Empty;
					string lcExcel = string.Empty;
					string lcHeaderName = string.Empty;
					string lcdetailsheet = string.Empty;
					string lcdetailsheetname = string.Empty;
					string lcpath = string.Empty;
                    IsLoading = true;
                    // When a rejection list exists, both grids go into one workbook, with the
                    // client list first and "Rejection" second.
                    if (grConRejection.ItemsSource != null)
                    {

                        if (isKRAUCC)
                        {
                            lcdetailsheetname = "KRA Registration Details ";
                            lcsheetname = "KRA Client Details";
                            lcExcel = "KRARegistrationDet";
                            lcdetailsheet = "KRA Client List";
                        }
                        else if (isFatca)
                        {
                            lcdetailsheetname = "FATCA Registration Details ";
                            lcsheetname = "FATCA Client Details";
                            lcExcel = "FATCARegistrationDet";
                            lcdetailsheet = "FATCA Client List";
                        }
                        else
                        {
                            lcdetailsheetname = "UCC Registration Details ";
                            lcsheetname = "UCC Client Details";
                            lcExcel = "UCCRegistrationDet";
                            lcdetailsheet = "UCC Client List";
                        }
                        // Clears the grid filter, so the multi-grid export includes every row, not
                        // only the filtered ones.
                        grConUccClient.FilterString = null;
                        List<GridControl> grd = new List<GridControl>();
                        grd.Add(grConUccClient);
                        List<string> lcsheet = new List<string>();
                        lcsheet.Add(lcdetailsheet);

                        grd.Add(grConRejection);
                        lcsheet.Add("Rejection");
                        lcpath = TalteTra.ExportToExcel.ExportDataGrids(grd, lcExcel, lcsheet, lcdetailsheetname, CurrentCompany.Telnofen, "CCLIENTNAME", "Cyan", AppResources.XLVersion);
                        grd = null;
                        lcsheet = null;
                    }
                    else
                    {
                        if (isKRAUCC)
                        {
                            lcdetailsheetname = "KRA Registration Details ";
                            lcsheetname = "KRA Client Details";
                            lcExcel = "KRARegistrationDet";
                            lcdetailsheet = "KRA Client List";
                        }
                        else if (isFatca)
                        {
                            lcdetailsheetname = "FATCA Registration Details ";
                            lcsheetname = "FATCA Client Details";
                            lcExcel = "FATCARegistrationDet";
                            lcdetailsheet = "FATCA Client List";
                        }
                        else
                        {
                            lcdetailsheetname = "UCC Registration Details ";
                            lcsheetname = "UCC Client Details";
                            lcExcel = "UCCRegistrationDet";
                            lcdetailsheet = "UCC Client List";
                        }
                        // Without rejections, only the client grid is exported, to a single sheet.
                        lcpath = TalteTra.ExportToExcel.ExportDataGrid(grConUccClient, lcExcel, lcdetailsheet, lcdetailsheetname, CurrentCompany.Telnofen, "CCLIENTNAME", "Cyan", AppResources.XLVersion);
                    }
                    if (!string.IsNullOrWhiteSpace(lcpath))
                        MessageHelper.Show(lcpath, "Export Done","");
                    IsLoading = false;
                    lcsheetname = null; lcExcel = null; lcHeaderName = null; lcdetailsheet = null; lcdetailsheetname = null;
                   lcpath = null;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }
        /// <summary>
        /// Builds _Importlist from a user-chosen text file instead of a Refresh. Each data line
        /// whose first comma field is a client code becomes one row for every ticked firm and every
        /// exchange in the lookup text. The rows are bound to the main grid and Ok is enabled.
        /// </summary>
        void btnBasic_ImportClick()
        {
            // Set first; Refresh is the only place that clears it.
            lbimporthrucc = true;
            _Importlist = new List<UccRegistration>();
            callOptionHistory("Import Click");
            // The firm list is empty until Getfirm's reply fills it. In plain mode that happens
            // only after the entire-firm box is first unticked.
            if(  _Firmlist.Count == 0)
            {
                MessageHelper.Show("Select atleast one firm",
               "Import", cboFirm);
                return;
            }
            // Only plain mode needs exchange names, because it looks up each exchange's operation.
            if (OptionName == "brexpindfl2349")
            {
                if (string.IsNullOrWhiteSpace(leExchange.Text))
                {
                    MessageHelper.Show("Select atleast one Exchange",
                    "Import", leExchange);
                    return;
                }
            }
            {
                ErrorWindow.Result result = MessageHelper.Show("Would you like to Import File?", "File Import", MsgBoxBtnType.OkCancel);
                if (result == ErrorWindow.Result.Ok)
                {
                    Microsoft.Win32.OpenFileDialog openPSPICSVDialog = new Microsoft.Win32.OpenFileDialog { Filter = "(*.*)|*.*", Multiselect = false };
                              
                    if (openPSPICSVDialog.ShowDialog() == true)
                    {
                        streamReader = new StreamReader(openPSPICSVDialog.OpenFile());
                        // Splitting on the individual CR and LF characters, with empty entries
                        // removed, yields one entry per non-blank line whether the file uses CRLF
                        // or LF.
                        mRowData = streamReader.ReadToEnd().Split((Environment.NewLine).ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
                        streamReader.Close();


                        // Starts at 1, so the first line is always skipped as a header.
                        for (int lnrow = 1; lnrow < mRowData.Count(); lnrow++)
                        {

                            // Lines with three or more comma fields are ignored; only one- or
                            // two-field lines are imported.
                            if (mRowData[lnrow].Split(',').Count() > 2 )
                            {
                                //Skip Loop
                            }
                            else
                            {
                                string[] lcrowdata = mRowData[lnrow].Split(',');
                                foreach (GetFirmMaster loitem in _Firmlist)
                                {
                                    if (loitem.NSelect.Equals(true))
                                    {
                                        string operation = string.Empty;


                                        // The lookup text is split on commas. With 2 data lines, 2
                                        // ticked firms and "A,B" as exchanges, the loops add 2 × 2
                                        // × 2 = 8 rows.
                                        string[] lcstr = (leExchange.Text).Split(',');
                                        

                                        if (lcstr.Count() > 0)
                                        {
                                            for (int z = 0; z <= lcstr.Count() - 1; z++)
                                            {
                                                operation = string.Empty;
                                                 if (OptionName == "brexpindfl2349")
                                                {
                                                    // Takes the operation of the first exchange/firm
                                                    // pair whose trimmed exchange name and firm code
                                                    // match.
                                                    List<UccExchwithFirm> _Exchswithfirm = _Exchlist.Where(p => p.EXCHANGE.Trim().Equals(lcstr[z].Trim()) && p.FIRM_CODE.Equals(loitem.CUSERFIRMCODE)).ToList();
                                                    operation = _Exchswithfirm[0].OPERATION;
                                                 }
                                                 // Only the first field is used, trimmed and
                                                 // upper-cased. The name is a single space, and
                                                 // branch, dates and the other columns stay unset.
                                                 _Importlist.Add(new Model.UccRegistration()
                                                {
                                                    ClientCode = (lcrowdata[0] == "" ? "" : Convert.ToString(lcrowdata[0].Trim()).ToUpperInvariant()),
                                                    ClientName = " ",
                                                    Firmnumber = loitem.CUSERFIRMCODE,
                                                    Exchcode = lcstr[z] ,
                                                    Exchoperation = operation,
                                                   
                                                });
                                            }
                                        }
                                    }
                                }


                            }
                        }

                    }


                    // Covers both a cancelled file dialog and a file with no usable lines; all
                    // buttons are disabled in that case.
                    if (_Importlist.Count == 0)
                    {
                        MessageHelper.Show("Invalid File selected for Import", "");
                        EnableDisableButtons(false, false, false, false);
                    }
                    else
                    {
                        // Only Ok is enabled, so the imported rows go straight to CreateUccfile.
                        grConUccClient.ItemsSource = _Importlist;
                        EnableDisableButtons(false, true, false, false);
                    }
                }
            }
        }
        /// <summary>
        /// Records a button click with the add-on service. The option string selects the menu label
        /// and the numeric id 2349, 2351 or 2426. Any unrecognised option gets the FATCA label. The
        /// call is fire-and-forget, with no completion handler.
        /// </summary>
        void callOptionHistory(string _Click)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (OptionName == "brexpindfl2349")
            {
                MenuName = "Export Data Files-Cash Segment-UCC Registration -"+_Click;
                nAspUniqueid = 2349;
            }
            else if (OptionName == "brexpindfl2351")
            {
                MenuName = "Export Data Files-Cash Segment-KRA UCC Registration -"+_Click;
                nAspUniqueid = 2351;
            }
            else
            {
                MenuName = "Export Data Files-Cash Segment-Export FATCA Details -"+_Click;
                nAspUniqueid = 2426;
            }
            mOptionHistory.OptionHistoryAsync("System Support", MenuName, nAspUniqueid);
        }
        #endregion
        /// <summary>
        /// Space flips the focused row between "U" (marked for export) and "A", the same states
        /// chkSelectAll sets. It acts only when rows are bound and the selective flag is 1.
        /// </summary>
        void grVwUccClient_keydown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                if (grConUccClient.ItemsSource != null)
                {
                    if (tnSelectiveCl == 1)
                    {
                        if (e.Key == Key.Space)
                        {
                            UccRegistration temp = new Model.UccRegistration();
                            temp = grVwUccClient.FocusedRowData.Row as UccRegistration;
                            if (temp != null)
                            {
                                if (temp.RowState == "U")
                                {
                                    temp.RowState = "A";
                                }
                                else
                                {
                                    temp.RowState = "U";
                                }
                            }
                            temp = null;
                        }
                    }
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Space opens the exchange lookup popup from the keyboard.
        /// </summary>
        void leExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space) ((MyLookUp)sender).ShowPopup();
        }

        /// <summary>
        /// Space opens the popup. Dispose also detaches this handler from leBranch, so the sender
        /// may be either editor.
        /// </summary>
        void cboFirm_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space) ((ComboBoxEdit)sender).ShowPopup();
        }
        /// <summary>
        /// Re-reads all option flags, and shows their exchange warnings, each time the criteria
        /// popup closes.
        /// </summary>
        void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            GetOtherSelectionCriteria();
        }
        void ctxtFromClient_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
        }
        void ctxtEndClient_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
        }
        /// <summary>
        /// Loads the search grid for the letter radio the user clicked. "All" sends an empty
        /// filter, "0-9" is sent as is, and any other letter gets "%" appended, so "A" becomes
        /// "A%". Firm and branch filters are empty when their entire boxes are ticked.
        /// </summary>
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Set before SetSelectedFirm, so PopulateExchanges leaves the exchange lookup
                // untouched during the search.
                llRadioClk = true;
                // Saved because SetSelectedFirm clears the exchange text; SearchDone restores it.
                lcExchTxt = leExchange.Text;
                mSearchBox.GridControl.ShowLoadingPanel = true;
                mUccdet = ServiceFactory.CreateSystemSupportClient();
                mSearchBox.GridControl.ItemsSource = null;
                string lcSelectedLetter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                if (lcSelectedLetter.Equals("All"))
                    lcSelectedLetter = string.Empty;
                else if (!lcSelectedLetter.Equals("0-9"))
                {
                    lcSelectedLetter = lcSelectedLetter + "%";
                }
                {
                    SetSelectedFirm();
                    mUccdet.GetSearchClientforUccCompleted += new EventHandler<GetSearchClientforUccCompletedEventArgs>(mUccdet_GetSearchClientforUccCompleted);
                    mUccdet.GetSearchClientforUccAsync(chkentireFirm.IsChecked == true ? "" : cboFirm.DisplayText, lcSelectedLetter, chkentireBranch.IsChecked == true ? "" : leBranch.DisplayText, "");
                    lcSelectedLetter = null;
                }
            }
            catch (Exception ex)
            {
                // Hides the loading panel, which would otherwise stay up after a failed call.
                mSearchBox.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void cboFirm_Lostfocus(object sender, System.Windows.RoutedEventArgs e)
        {

        }
        /// <summary>
        /// Writes the ticked exchange names into the lookup text, joined by commas; ticking A and B
        /// gives "A,B". Import and the validation checks parse this text.
        /// </summary>
        void leExchange_Popupclosed(object sender, ClosePopupEventArgs e)
        {
            leExchange.Text = string.Join(",", _SelectedExch.Where(x => x.NSelect.Equals(true)).Select(y => y.EXCHANGE));
        }
        /// <summary>
        /// Runs as a validate handler, but acts only when validation comes from losing focus. The
        /// client category is enabled only for the "CentralKRA" export type.
        /// </summary>
        void cboExportType_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                if (cboExportType.Text == "CentralKRA")
                {
                    cboClientCategory.IsEnabled = true;
                }
                else
                    cboClientCategory.IsEnabled = false;
            }
        }
        /// <summary>
        /// Checks the exchange and date choices before Refresh. It shows a message on the offending
        /// control and returns false at the first failure; true means every check passed.
        /// </summary>
        bool Validatecontrol()
        {
            // Account closure needs every code in the exchange text to be one of the two accepted
            // codes. The loop stops at the first other code, so "A,X" fails if X is not accepted.
            if (tnAccountclosure == 1)
            {
                string[] exch = (leExchange.Text).Split(',');
                bool lbacc = false;
                for (int z = 0; z <= exch.Count() - 1; z++)
                {
                    if ((exch[z].Trim() == "BSE") || (exch[z].Trim() == "NSE")) { lbacc = true; }
                    else
                    { lbacc = false; break; }
                }
                if (!lbacc)
                {
                    MessageHelper.Show("Select BSE or NSE for Account Closure file.", "", leExchange);
                    return false;
                }
            }

            // The date checks apply only when "entire" is not ticked. A future date is cleared as
            // well as reported.
            if (rbEntire.IsChecked == false)
            {
                // TimeSpan.Days truncates toward zero, so a start date less than 24 hours ahead
                // gives 0 and passes.
                if ((dtpStartdate.DateTime - System.DateTime.Now).Days > 0)
                {
                    MessageHelper.Show("Start date cannot be greater than Today's date",
                    "Date problem", dtpStartdate);
                    dtpStartdate.Clear();
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(dtpStartdate.Text))
                {
                    MessageHelper.Show("Start Date cannot be blank",
                    "Date problem", dtpStartdate);
                    return false;
                }
                else if (dtpEnddate.DateTime < dtpStartdate.DateTime)
                {
                    MessageHelper.Show("End date has to be Less than Start Date",
                    "Date problem", dtpEnddate);
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(dtpEnddate.Text))
                {
                    MessageHelper.Show("End Date cannot be blank",
                    "Date problem", dtpEnddate);
                    return false;
                }
                else if ((dtpEnddate.DateTime - System.DateTime.Now).Days > 0)
                {
                    MessageHelper.Show("End date cannot be greater than Today's date",
                    "Date problem", dtpEnddate);
                    dtpEnddate.Clear();
                    return false;
                }
            }
                // lbBSE is overwritten on each pass, so it ends with the result for the last code
                // in the exchange text.
                if (tnBseCustodian == 1)
                {
                    string[] exch = (leExchange.Text).Split(',');
                    bool lbBSE = false;
                    for (int z = 0; z <= exch.Count() - 1; z++)
                    {
                        if (exch[z].Trim() == "BSE") { lbBSE = true; }
                        else
                        { lbBSE = false; }
                    }
                    if (!lbBSE)
                    {
                        MessageHelper.Show("Select only BSE or Custodian file.", "", leExchange);
                        return false;
                    }
                }

                // Accepts six exchange codes. As above, the result comes from the last code in the
                // list.
                if (tnBulkEmailmobilemodification == 1)
                {
                    string[] exch = (leExchange.Text).Split(',');
                    bool lbBSE = false;
                    for (int z = 0; z <= exch.Count() - 1; z++)
                    {
                        if (exch[z].Trim() == "BSE" || exch[z].Trim() == "NSE" || exch[z].Trim() == "CALTATRA" || exch[z].Trim() == "NCDX" || exch[z].Trim() == "NSEF" || exch[z].Trim() == "NSEC") { lbBSE = true; }
                        else
                        { lbBSE = false; }
                    }
                    if (!lbBSE)
                    {
                        MessageHelper.Show("Select BSE or NSE or CALTATRA or NCDX or NSEF or NSEC Exchange for Email and Mobile Bulk Modification", "", leExchange);
                        return false;
                    }
                }

                // Getting past the previous check with the flag set means the last code is in the
                // accepted set. This check therefore rejects whenever the modified-date radio is
                // off.
                if (tnBulkEmailmobilemodification == 1 && rbModified.IsChecked == false)
                {
                    string[] exch = (leExchange.Text).Split(',');
                    bool lbBSE = false;
                    for (int z = 0; z <= exch.Count() - 1; z++)
                    {
                        if (exch[z].Trim() == "BSE" || exch[z].Trim() == "NSE" || exch[z].Trim() == "CALTATRA" || exch[z].Trim() == "NCDX" || exch[z].Trim() == "NSEF" || exch[z].Trim() == "NSEC") { lbBSE = true; }
                        else
                        { lbBSE = false; }
                    }
                    if (lbBSE)
                    {
                        MessageHelper.Show("Modified Date option must be Selected for Email and Mobile Bulk Modification", "", leExchange);
                        return false;
                    }
                }
                // Contains tests the whole comma-joined text, so one matching code anywhere in the
                // list is enough.
                if (tnUIDUpdation == 1 && !leExchange.Text.Contains("BSE"))
                {
                    MessageHelper.Show("Select BSE Exchange for UID updation ", "", leExchange);
                    return false;
                }
                // Passes when any of the three commodity codes appears as a substring of the
                // exchange text.
                if (tnCommodityItemsTradingstatus == 1)
                {
                    if (!leExchange.Text.Contains("CALTATRA") && !leExchange.Text.Contains("NCDX") && !leExchange.Text.Contains("BCX"))
                    {
                        MessageHelper.Show("Select CALTATRA or NCDX or BCX Exchange for Commodity  ", "", leExchange);
                        return false;
                    }
                }
                    
            return true;
        }

        /// <summary>
        /// Joins the exchange pairs with the ticked firms, orders them by firm and then exchange,
        /// and binds new unticked items (exchange and operation only) to the lookup, showing the
        /// first exchange name.
        /// </summary>
        void GetExchfilter()
        {
            if (_Exchlist.Count > 0)
            {
                List<GetFirmMaster> lstfirm = _Firmlist.Where(p => p.NSelect.Equals(true)).ToList();
                List<UccExchwithFirm> _Exchswithfirm = _Exchlist.Join(lstfirm, Exchselec => Exchselec.FIRM_CODE, _Firmsel => _Firmsel.CUSERFIRMCODE, (Exchselec, _Firmsel) => new { Exchselec, _Firmsel })
                                                                .OrderBy(a => a.Exchselec.FIRM_CODE)
                                                                .ThenBy(a => a.Exchselec.EXCHANGE).Select(a => new UccExchwithFirm { EXCHANGE = a.Exchselec.EXCHANGE, OPERATION = a.Exchselec.OPERATION, NSelect = false }).ToList();
                if (_Exchswithfirm.Count > 0)
                {
                    leExchange.ItemsSource = null;
                    leExchange.SelectedIndex = 0;
                    leExchange.ItemsSource = _Exchswithfirm;
                    leExchange.Text = _Exchswithfirm.FirstOrDefault().EXCHANGE;
                }
                lstfirm = null;
                _Exchswithfirm = null;
            }
        }

        /// <summary>
        /// Chooses the rows to send in KRA and FATCA modes: the "U" rows when selective marking is
        /// on, otherwise all rows, and also all rows when none are marked. They are serialized,
        /// compressed and uploaded as "CentralKra.zip".
        /// </summary>
        void CreateKraUccfile()
        {
            // This local list hides the field of the same name; the field is not changed here.
            List<UccRegistration> _SelectedClient = new List<UccRegistration>();
            if (tnSelectiveCl.Equals(1)) //Selective Records
            {
                _SelectedClient = _Clientlist.Where(p => p.RowState.Equals("U")).ToList();
            }
            if (_SelectedClient.Count.Equals(0))
            {
                _SelectedClient = new List<UccRegistration>(_Clientlist);
            }

            tcXmlfile = "CentralKra.zip";
            Uploader objUploader;
            byte[] bSerialized = ServerSerialization.Client.Serialize(_SelectedClient);
            byte[] biSerialized = DeCompressor.GetCompressedByteArray(bSerialized);
            objUploader = new Uploader(tcXmlfile, biSerialized);
            // The upload runs asynchronously. objUploader_FileUploadCompleted continues the flow,
            // and objUploader_UploadError unlocks the screen.
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
        }

        /// <summary>
        /// Plain-mode counterpart of CreateKraUccfile. It uses the imported list when Import ran
        /// last, and otherwise the same "U"-or-all rule. The upload name is "CustMarkup.zip".
        /// </summary>
        void CreateUccfile()
        {
            try
            {
                List<UccRegistration> lsttemp = new List<UccRegistration>();
                if (!lbimporthrucc)
                {
                    if (tnSelectiveCl.Equals(1)) //Selective Records
                    {
                        lsttemp = _Clientlist.Where(p => p.RowState.Equals("U")).ToList();
                    }
                    // An empty selection falls back to every loaded row, so Ok never uploads an
                    // empty selective list while rows exist.
                    if (lsttemp.Count.Equals(0))
                    {
                        lsttemp = new List<UccRegistration>(_Clientlist);
                    }
                }
                else
                {
                    lsttemp = new List<UccRegistration>(_Importlist);
                }
                tcXmlfile = "CustMarkup.zip";
                Uploader objUploader;
                byte[] bSerialized = ServerSerialization.Client.Serialize(lsttemp);
                byte[] biSerialized = DeCompressor.GetCompressedByteArray(bSerialized);
                objUploader = new Uploader(tcXmlfile, biSerialized);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
                lsttemp = null;
                objUploader = null;
                bSerialized = null;
                biSerialized = null;
            }
            catch (Exception ex)
            {
                IsLoading = true;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Unlocks the controls and enables Ok, Excel and Link so the user can retry, then shows
        /// the uploader's message.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            EnableDisableButtons(false, true, true,true);
            EnableDisableControls(true);
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Runs once the rows are on the server and asks the service to build the file from
        /// tcXmlfile. Only the KRA option takes the first branch. Every other option, FATCA
        /// included, reaches ExcecuteprocAsync.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (OptionName == "brexpindfl2351")
            {
                mUccdet = ServiceFactory.CreateSystemSupportClient();
                List<GetFirmMaster> _Firmslist = new List<GetFirmMaster>();
                // Only ticked firms are sent, so the KRA file covers exactly the firms chosen in
                // the combo.
                _Firmslist = _Firmlist.Where(x => x.NSelect).ToList();
                // "Individual" maps to "I"; any other text, empty included, maps to "N".
                tcClientCategory = cboClientCategory.Text == "Individual" ? "I" : "N";
                mUccdet.CreateKraUccfileCompleted += new EventHandler<CreateKraUccfileCompletedEventArgs>(mUccdet_CreateKraUccfileCompleted);
                mUccdet.CreateKraUccfileAsync(_Firmslist, tcXmlfile, cboExportType.Text, tnSelectiveCl, tnOnlyUnexportedCl,
                                       chkentireBranch.IsChecked == true ? 1 : 0, leBranch.Text,
                                       ctxtFromClient.Text, ctxtEndClient.Text, tnIgnoreInactiveCl, rbModified.IsChecked == true ? 1 : 0, isKRAUCC, isFatca, tcClientCategory);
                _Firmslist = null;
            }
            else
            {
                var rejectarlist = new List<Model.tblld>();
                // Same ten-character dd/MM/yyyy conversion as in Refresh, dropping the time part.
                DateTime startdt = DateTime.ParseExact(Convert.ToString(dtpStartdate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime enddate = DateTime.ParseExact(Convert.ToString(dtpEnddate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                mUccdet = ServiceFactory.CreateSystemSupportClient();
                mUccdet.ExcecuteprocCompleted += new EventHandler<ExcecuteprocCompletedEventArgs>(mUccdet_ExcecuteprocCompleted);
                // Passes every option flag, the batch number through Convert.ToInt16, the cash
                // flag as 1 or 0, lbApilink, and an empty rejection list.
                // mUccdet_ExcecuteprocCompleted handles the reply.
                mUccdet.ExcecuteprocAsync(tcXmlfile, tnSelectiveCl, tnOnlyUnexportedCl, tnExportPAN,
                                            chkentireBranch.IsChecked == true ? 1 : 0, leBranch.Text,
                                            ctxtFromClient.Text, ctxtEndClient.Text, Convert.ToInt16(ntxtBatchnumber.Text),
                                            tnIgnoreInactiveCl, tnCompulsoryBank, tnBulkModification, tnClearExportedCl,
                                            tccashOrDerivative.ToUpperInvariant() == "CASH" ? 1 : 0, rbModified.IsChecked == true ? 1 : 0, tnBankBranchAddressreplc, startdt, enddate,tnBulkEmailmobilemodification,tnUIDUpdation,tnCommodityItemsTradingstatus,lbApilink, rejectarlist,tnBulkIncome,tnAccountclosure,tnBseCustodian);

            }
    }
        #region Function Assigning criteria
        /// <summary>
        /// Rebuilds _SelectedExch from _Exchlist. With the entire-firm box ticked it takes every
        /// pair; otherwise it takes the pairs whose FIRM_CODE exactly equals one of the
        /// comma-separated codes in the firm combo, in combo order. A combo text of "F1,F2" gives
        /// F1's pairs, then F2's.
        /// </summary>
        void SetSelectedExch()
        {
            List<UccExchwithFirm> _Exchswithfirm = new List<UccExchwithFirm>();
            {
                _SelectedExch = new List<UccExchwithFirm>();
            }
            if (_Exchlist.Count > 0)
            {
                if (chkentireFirm.IsChecked == true)
                {
                    _SelectedExch.AddRange(_Exchlist);
                }
                else
                {
                    string[] firmnumbers = cboFirm.Text.Split(',');
                    for (int lncount = 0; lncount <= firmnumbers.Count() - 1; lncount++)
                    {
                        _Exchswithfirm = _Exchlist.Where(p => p.FIRM_CODE.Equals(firmnumbers[lncount])).ToList();
                        if (_Exchswithfirm.Count > 0)
                        {
                            _SelectedExch.AddRange(_Exchswithfirm);
                        }
                    }
                    _Exchswithfirm = null;
                    firmnumbers = null;
                }
            }
            if (_SelectedExch.Count > 0)
            {
                // The lookup shows only the ticked names, joined by commas.
                leExchange.ItemsSource = _SelectedExch;
               
                string lcExchgs = string.Join(",", _SelectedExch.Where(x => x.NSelect.Equals(true)).Select(y => y.EXCHANGE));
                leExchange.Text = lcExchgs;
                _SelectedExch = null;
            }
            else
            {                
                _SelectedExch.AddRange(_Exchlist);
                leExchange.Text = string.Empty;
                leExchange.Text = _SelectedExch.FirstOrDefault().EXCHANGE;
                leExchange.SelectedIndex = 0;
            }
        }
        /// <summary>
        /// Copies the ticked firm codes into the combo as "F1,F2" and clears the exchange text.
        /// tcFirmnumber keeps the last non-empty code list. PopulateExchanges then rebuilds the
        /// lookup for those firms.
        /// </summary>
        void SetSelectedFirm()
        {
            string lcfirmcode = string.Join(",", _Firmlist.Where(x => x.NSelect.Equals(true)).Select(y => y.CUSERFIRMCODE));
            cboFirm.Text = lcfirmcode;
            leExchange.Text = string.Empty;
            if (!string.IsNullOrEmpty(lcfirmcode))
                tcFirmnumber = lcfirmcode;
            lcfirmcode = null;
            PopulateExchanges();
        }
        /// <summary>
        /// Converts the criteria combo text into the 0/1 tn flags, then shows non-blocking warnings
        /// when a chosen option does not suit the exchange text. Validatecontrol repeats the checks
        /// and blocks Refresh.
        /// </summary>
        void GetOtherSelectionCriteria()
        {
            // Each label must match the FillData entry exactly, because SelectedItem uses
            // substring matching.
            tnBankBranchAddressreplc = SelectedItem("Bank Branch Address Replacement");
            tnClearExportedCl = SelectedItem("Clear Exported Clients");
            tnCompulsoryBank = SelectedItem("Compulsory Send Bank Details");
            tnExportPAN = SelectedItem("Export Only PAN");
            tnIgnoreInactiveCl = SelectedItem("Ignore Inactive Clients");
            tnBulkModification = SelectedItem("Bulk Modification");
            tnBulkEmailmobilemodification = SelectedItem("Bulk Email/Mobile Modification");
            tnUIDUpdation = SelectedItem("Bulk UID Updation");
            tnOnlyUnexportedCl = SelectedItem("Only Unexported Clients");
            tnSelectiveCl = SelectedItem("Selective Client List");
            tnCommodityItemsTradingstatus = SelectedItem("Commodity Items Trading Status");
            tnBulkIncome = SelectedItem("Bulk Income Details");
            tnAccountclosure = SelectedItem("Account Closure File");
            tnBseCustodian = SelectedItem("BSE Custodian File");

            if (tnAccountclosure == 1)
            {
                string[] exch = (leExchange.Text).Split(',');
                bool lbacc = false;
                // Unlike the Validatecontrol version, this loop does not stop early, so only the
                // last code decides whether the warning appears.
                for (int z = 0; z <= exch.Count() - 1; z++)
                {
                    if ((exch[z].Trim() == "BSE") || (exch[z].Trim() == "NSE")) { lbacc = true; }
                    else
                    { lbacc = false; }
                }
                if (!lbacc)
                {
                    MessageHelper.Show("Select BSE or NSE for Account Closure file.", "", leExchange);
                }
                // Shows the Status column, when the grid has one, for the account closure option.
                if (grConUccClient.Columns["Status"] != null)
                    grConUccClient.Columns["Status"].Visible = true;
            }

            if (tnBseCustodian == 1)
            {
                string[] exch = (leExchange.Text).Split(',');
                bool lbBSE = false;
                for (int z = 0; z <= exch.Count() - 1; z++)
                {
                    if (exch[z].Trim() == "BSE") { lbBSE = true; }
                    else
                    { lbBSE = false; }
                }
                if (!lbBSE)
                {
                    MessageHelper.Show("Select only BSE or Custodian file.", "", leExchange);
                }
            }

            if (tnBulkEmailmobilemodification == 1)
            {
                string[] exch = (leExchange.Text).Split(',');
                bool lbBSE = false;
                for (int z = 0; z <= exch.Count() - 1; z++)
                {
                    if (exch[z].Trim() == "BSE" || exch[z].Trim() == "NSE" || exch[z].Trim() == "CALTATRA" || exch[z].Trim() == "NCDX" || exch[z].Trim() == "NSEF" || exch[z].Trim() == "NSEC") { lbBSE = true; }
                    else
                    { lbBSE = false; }
                }
                if (!lbBSE)
                {
                    MessageHelper.Show("Select BSE or NSE or CALTATRA or NCDX or NSEF or NSEC Exchange for Email and Mobile Bulk Modification", "", leExchange);
                }
            }
            // Warns when none of the three commodity codes appears in the exchange text.
            if(tnCommodityItemsTradingstatus == 1)
            {
                if (!leExchange.Text.Contains("CALTATRA") && !leExchange.Text.Contains("NCDX") && !leExchange.Text.Contains("BCX"))
                {
                    MessageHelper.Show("Select CALTATRA or NCDX or BCX Exchange for Commodity Items Trading Status");                    
                }
            }
        }
        /// <summary>
        /// Returns 1 when the criteria combo text contains the label and 0 otherwise.
        /// </summary>
        int SelectedItem(string _selected)
        {
            if (((DevExpress.Xpf.Editors.TextEditBase)(cboSelectionCriteria)).Text.Contains(_selected))
            {
                return 1;
            }
            else
            {
                return 0;
            }
        }
        #endregion
        #region GetData

        /// <summary>
        /// Starts the firm load. mUccdet_GetfirmDetCompleted ticks the firms, binds the combo and
        /// clears IsLoading.
        /// </summary>
        void Getfirm()
        {
            IsLoading = true;
            mUccdet = ServiceFactory.CreateSystemSupportClient();
            mUccdet.GetfirmDetCompleted += new EventHandler<GetfirmDetCompletedEventArgs>(mUccdet_GetfirmDetCompleted);
            mUccdet.GetfirmDetAsync(null);

        }
        /// <summary>
        /// Starts the branch load; mUccdet_GetBranchCompleted binds the lookup.
        /// </summary>
        void GetBranch()
        {
            mUccdet = ServiceFactory.CreateSystemSupportClient();
            mUccdet.GetBranchCompleted += new EventHandler<GetBranchCompletedEventArgs>(mUccdet_GetBranchCompleted);
            mUccdet.GetBranchAsync(null);
        }
        /// <summary>
        /// Starts the exchange/firm load; mUccdet_GetExchforUCCCompleted stores _Exchlist and fills
        /// the lookup.
        /// </summary>
        void GetExchanges()
        {
            mUccdet = ServiceFactory.CreateSystemSupportClient();
            mUccdet.GetExchforUCCCompleted += new EventHandler<GetExchforUCCCompletedEventArgs>(mUccdet_GetExchforUCCCompleted);
            mUccdet.GetExchforUCCAsync(null);
        }
        /// <summary>
        /// Detaches RadioButtonChecked, so the next Searchrecord adds exactly one. SearchDone is
        /// removed and added back, so it stays subscribed exactly once.
        /// </summary>
        void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }
        #endregion

        #region GridColumnGenerator
        /// <summary>
        /// Builds the columns of the three grids from pipe-separated strings, which must have the
        /// same number of entries, matched by position. Plain mode gets eight client columns, with
        /// exchange and status; the other modes get six. The response grid uses its own set only in
        /// plain mode; elsewhere it reuses the rejection strings.
        /// </summary>
        void gridColumngenerator()
        {
            string headername = string.Empty, showcolumn = string.Empty, headeralign = string.Empty,
                   bindingcolumn = string.Empty, readonly_columns = string.Empty, isnumeric="";
            if (OptionName == "brexpindfl2349")
            {
                 headername = "Firm|Client Code|Client Name|Exchcode|Branch|Opening Date|Terminal code|Client Status";
            // headeralign goes in the position where SearchColumnGenerator passes colWidth, and
            // showcolumn where it passes alignment.
            headeralign = "95|100|170|100|60|100|90|90";
            showcolumn = "C|C|C|C|C|D|C|C";
            bindingcolumn = "Firmnumber|ClientCode|ClientName|Exchcode|Branchcode|Openingdate|TerminalID|Status";
            readonly_columns = "Y|Y|Y|Y|Y|Y|N|N";
            isnumeric = "N|N|N|N|N|N|N|N";
            }
            else
            {
                 headername = "Firm|Client Code|Client Name|Branch|Opening Date|Terminal code";
                 headeralign = "95|100|170|60|100|90";
                 showcolumn = "C|C|C|C|D|C";
                 bindingcolumn = "Firmnumber|ClientCode|ClientName|Branchcode|Openingdate|TerminalID";
                 readonly_columns = "Y|Y|Y|Y|Y|N";
                 isnumeric = "N|N|N|N|N|N";
            }
                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(headername, bindingcolumn, readonly_columns, headeralign, showcolumn, isnumeric, grConUccClient);
                }
                // Rejection grid columns. The first, nRectify, is hidden below in every mode.
                headername = "Rect-ify|Firm|Exch|Client Code|Client Name|Error Description";
                headeralign = "45|90|50|80|120|310";
                showcolumn = "K|C|C|C|C|C";
                bindingcolumn = "nRectify|Firmnumber|Exchcode|ClientCode|ClientName|ErrorDescription";
                readonly_columns = "Y|Y|Y|Y|Y|Y";
                isnumeric = "N|N|N|N|N|N";
                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(headername, bindingcolumn, readonly_columns, headeralign, showcolumn, isnumeric, grConRejection);

                }
                if (OptionName == "brexpindfl2349")
                {
                    headername = "Exchange|Client code|Segment|Status|Returncode|Responcedesc";
                    headeralign = "95|100|60|70|60|300";
                    showcolumn = "C|C|C|C|N|C";
                    bindingcolumn = "Exchange|cClientcode|cSegment|cStatus|nReturncode|cResponcedesc";
                    readonly_columns = "Y|Y|N|Y|N|Y";
                    isnumeric = "N|N|N|N|N|N";
                }
                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(headername, bindingcolumn, readonly_columns, headeralign, showcolumn, isnumeric, grConUrlResponce);
                }
                grConRejection.Columns["nRectify"].Visible = false;
                if (isKRAUCC)
                {
                    // In KRA mode the third rejection column, bound to Exchcode, is hidden too.
                    grConRejection.Columns[2].Visible = false;
                }
                headername = null; showcolumn = null; headeralign = null; bindingcolumn = null; readonly_columns = null; isnumeric = null;
           
        }
        /// <summary>
        /// Rebuilds the five account columns of the search window each time it opens. Clear
        /// prevents columns from piling up over repeated searches.
        /// </summary>
        void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                string column = "Account Code|Account Name|Terminal Code|Branch Code|Pan number";
                string bindingColumnList = "CCLIENTCODE|CCLIENTNAME|CTERMINALID|CCOMMONBRANCHCODE|CPANNUMBER";
                string readonly_Columns = "Y|Y|Y|Y|Y";
                string colWidth = "100|250|120|100|120";
                string alignment = "C|C|C|C|C";
                string isNumeric = "N|N|N|N|N";
                grdColumnGenerate.Generate(column, bindingColumnList, readonly_Columns, colWidth, alignment, isNumeric, mSearchBox.GridControl);
                column = null; colWidth = null; alignment = null; bindingColumnList = null; readonly_Columns = null; isNumeric = null;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        #region Enable Disable
        /// <summary>
        /// Arguments in order: Refresh, Ok, Excel, Link. Link exists only in plain mode, so that
        /// flag is ignored elsewhere.
        /// </summary>
        void EnableDisableButtons(bool lbRefresh, bool lbOk, bool lbExcel, bool lblink)
        {
            btnBasic.EnableButton(AppControls.ButtonType.Refresh, lbRefresh);
            btnBasic.EnableButton(ButtonType.Ok, lbOk);
            btnBasic.EnableButton(ButtonType.ExportToExcel, lbExcel);
            if (OptionName == "brexpindfl2349")
            {
                btnBasic.EnableButton(ButtonType.Link, lblink);
            }
        }
        /// <summary>
        /// Most controls follow lbEnable. The firm, branch and client-range pickers follow their
        /// entire boxes instead, and the date pickers follow the "entire" radio.
        /// </summary>
        void EnableDisableControls(bool lbEnable)
        {
            chkentireBranch.IsEnabled = lbEnable;
            chkentireClient.IsEnabled = lbEnable;
            chkentireFirm.IsEnabled = lbEnable;
            lblEntiredt.IsEnabled = lbEnable;
            lblModifieddate.IsEnabled = lbEnable;
            rbEntire.IsEnabled = lbEnable;
            rbModified.IsEnabled = lbEnable;
            cboFirm.IsEnabled = !chkentireFirm.IsChecked.GetValueOrDefault();
            leBranch.IsEnabled = !chkentireBranch.IsChecked.GetValueOrDefault();
            ctxtFromClient.IsEnabled = !chkentireClient.IsChecked.GetValueOrDefault();
            ctxtEndClient.IsEnabled = !chkentireClient.IsChecked.GetValueOrDefault();
            cboOpeningDtCriteria.IsEnabled = lbEnable;
            cboSelectionCriteria.IsEnabled = lbEnable;
            leExchange.IsEnabled = lbEnable;
            ntxtBatchnumber.IsEnabled = lbEnable;
            dtpTransactiondate.IsEnabled = lbEnable;
            dtpStartdate.IsEnabled = !rbEntire.IsChecked.GetValueOrDefault();
            dtpEnddate.IsEnabled = !rbEntire.IsChecked.GetValueOrDefault();
        }
        #endregion
        #region FillCombobox and Getdata
        /// <summary>
        /// populate combobox for modulewise option selection
        /// </summary>
        void FillData()
        {
            // These labels are exactly the strings GetOtherSelectionCriteria looks for in the
            // combo text.
            List<Model.tblld> cboSelectionCriteriaLDS = new List<Model.tblld>();
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Bank Branch Address Replacement" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Clear Exported Clients" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Selective Client List" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Compulsory Send Bank Details" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Export Only PAN" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Ignore Inactive Clients" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Only Unexported Clients" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Bulk Modification" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Bulk Email/Mobile Modification" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Bulk UID Updation" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Commodity Items Trading Status" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Bulk Income Details" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "Account Closure File" });
            cboSelectionCriteriaLDS.Add(new Model.tblld() { Str1 = "BSE Custodian File" });
            cboSelectionCriteria.DisplayMember = "Str1";
            cboSelectionCriteria.ValueMember = "Str1";
            // Index 2 is "Selective Client List", in line with tnSelectiveCl = 1 from PageLoad.
            cboSelectionCriteria.SelectedIndex = 2;
            cboSelectionCriteria.ItemsSource = cboSelectionCriteriaLDS;

            List<Model.tblld> cboOpeningDtCriteriaLDS = new List<Model.tblld>();
            cboOpeningDtCriteriaLDS.Add(new Model.tblld() { Str1 = "Account Opening" });
            cboOpeningDtCriteriaLDS.Add(new Model.tblld() { Str1 = "Segment Activation" });
            cboOpeningDtCriteria.DisplayMember = "Str1";
            cboOpeningDtCriteria.ValueMember = "Str1";
            cboOpeningDtCriteria.ItemsSource = cboOpeningDtCriteriaLDS;
            // "Account Opening" is the default; the chosen text is sent to getUccClientAsync.
            cboOpeningDtCriteria.SelectedIndex = 0;
            // The exchange list loads asynchronously, so the lookup fills later in
            // mUccdet_GetExchforUCCCompleted.
            GetExchanges();
            cboSelectionCriteriaLDS = null;
            cboOpeningDtCriteriaLDS = null;
        }

        /// <summary>
        /// Opens the account search modally. The grid stays empty until a letter radio is clicked,
        /// which triggers mSearchBox_RadioButtonChecked.
        /// </summary>
        void Searchrecord()
        {
            {
                SearchColumnGenerator();
                mSearchBox.ItemsSource = null;
                mSearchBox.Title = "Account Search";
                mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.ShowDialog();
            }
        }
        /// <summary>
        /// Fills the exchange lookup when the exchange reply arrives. With the entire-firm box
        /// ticked it appends every pair to _SelectedExch; otherwise it rebuilds the list from the
        /// firm codes in the combo.
        /// </summary>
        void setExchanges()
        {
            if (_Exchlist.Count > 0)
            {
                if (chkentireFirm.IsChecked == true)
                {
                    _SelectedExch.AddRange(_Exchlist);
                }
                else
                {
                    string[] firmnumbers = cboFirm.Text.Split(',');
                    List<UccExchwithFirm> _Exchswithfirm = new List<UccExchwithFirm>();
                    _SelectedExch = new List<UccExchwithFirm>();
                    for (int lncount = 0; lncount <= firmnumbers.Count() - 1; lncount++)
                    {
                        _Exchswithfirm = _Exchlist.Where(p => p.FIRM_CODE.Equals(firmnumbers[lncount])).ToList();
                        if (_Exchswithfirm.Count > 0)
                        {
                            _SelectedExch.AddRange(_Exchswithfirm);
                        }
                    }
                    _Exchswithfirm = null;
                }
            }
            if (_SelectedExch.Count > 0)
            {
                // Shows only the names already ticked, joined by commas.
                leExchange.ItemsSource = _SelectedExch;
                string lcExchgs = string.Join(",", _SelectedExch.Where(x => x.NSelect).Select(y => y.EXCHANGE));
                leExchange.Text = lcExchgs;
            }
            else
            {
                leExchange.Text = string.Empty;
                if (_SelectedExch != null && _SelectedExch.Count > 0)
                    leExchange.Text = _SelectedExch.FirstOrDefault().EXCHANGE;
                leExchange.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Opens the chosen file and starts its upload to a handler. The handler URL comes from the
        /// application's service URL, with the service segment swapped for the handler path. It
        /// returns the file's bare name as soon as the upload has started, or null if anything
        /// throws.
        /// </summary>
        string UploadFile(System.IO.FileInfo vFileInfo, string FileName, AppControls.UploadControl UploadProgressBar, string tcButton)
        {
            try
            {
                UploadProgressBar.Items.Clear();
                Stream stream = null;
                stream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(FileName, stream));
            
                // The handler address comes from the running application's Current_Url, so it
                // follows whatever server the app is connected to.
                UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
                IsLoading = true;
                UploadProgressBar.StartUpload();
                stream = null;
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Clears the busy state once the response file has reached the server.
        /// </summary>
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            IsLoading = false;
        }

        /// <summary>
        /// Shows the upload error and clears the busy state.
        /// </summary>
        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }

        /// <summary>
        /// Window title per option; any unrecognised option gets the FATCA title.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brexpindfl2349") return "UCC Registration";
            else if (OptionName == "brexpindfl2351") return "KRA UCC Registration";
            else return "Export FATCA Details";
        }

        /// <summary>
        /// The entire-firm checkbox takes focus first, since firm choice drives the exchange list.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return chkentireFirm; }
        }
        /// <summary>
        /// Applies the firm ticks made in the popup to the combo text and the exchange lookup.
        /// </summary>
        void cboFirm_PopupClosed(object sender, ClosePopupEventArgs e)
        {            
            SetSelectedFirm();
        }
        /// <summary>
        /// Rebuilds the exchange lookup from the pairs of each ticked firm, in plain mode only.
        /// Because the list is new, earlier exchange ticks are dropped. It does nothing during a
        /// client search.
        /// </summary>
        void PopulateExchanges()
        {
            try
            {
                if (llRadioClk) return;
                if (!isKRAUCC && !isFatca)
                {
                    _SelectedExch = new List<UccExchwithFirm>();
                    List<GetFirmMaster> lstfirms = _Firmlist.Where(f => f.NSelect).ToList();
                    if (lstfirms.Count > 0)
                    {
                        foreach (GetFirmMaster firm in lstfirms)
                        {
                            // Takes each ticked firm's pairs through MyExtensions.copy before
                            // adding them. A firm with no pairs adds nothing.
                            List<UccExchwithFirm> lstexchfirm = AppControls.MyExtensions.copy<UccExchwithFirm>(_Exchlist.Where(p => p.FIRM_CODE == firm.CUSERFIRMCODE).ToList());
                            if (lstexchfirm.Count > 0)
                            {
                                _SelectedExch.AddRange(lstexchfirm);
                            }
                        }
                    }
                    leExchange.ItemsSource = _SelectedExch;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Events
        /// <summary>
        /// Handles the KRA file reply. Container 0 holds the rejected clients, container 1 the zip
        /// (name and bytes) and container 2 the Ckyc details. Outside Link mode it offers to save
        /// the zip; with Link it shows the response tab. On failure, Refresh and Excel are enabled.
        /// </summary>
        void mUccdet_CreateKraUccfileCompleted(object sender, CreateKraUccfileCompletedEventArgs e)
        {
            try
            {
                List<ListContainer> obj = new List<ListContainer>();
                List<CkycUCCdet> Ccklist = new List<CkycUCCdet>();
                IsLoading = false;
                mUccdet.ExcecuteprocCompleted -= new EventHandler<ExcecuteprocCompletedEventArgs>(mUccdet_ExcecuteprocCompleted);
                // Excel is enabled at once, so the rejection list can be exported whatever the
                // user does next.
                btnBasic.EnableButton(ButtonType.ExportToExcel, true);
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out obj))
                {
                    if (obj != null && obj.Count > 0)
                        _RejectedClient = DeCompressor.Execute<List<UccRegistration>>(obj[0].ListItem, string.Empty);
                    grConRejection.ItemsSource = _RejectedClient;
                    clsZipFile zip = new clsZipFile();
                    if (obj != null && obj.Count >= 1)
                    {
                        Ccklist = DeCompressor.Execute<List<CkycUCCdet>>(obj[2].ListItem, string.Empty);
                        zip = DeCompressor.Execute<clsZipFile>(obj[1].ListItem, string.Empty);}
                    // KRA keeps the server's zip name. FATCA builds "FATCA_" plus day, month, year
                    // and a 12-hour hhmmss time.
                    string filename = isKRAUCC ? zip.ZipName : "FATCA_" + System.DateTime.Now.ToString("ddMMyyyyhhmmss");
                    if (!lbApilink)
                    {
                        if (zip.ZipName != null)
                        {
                            ErrorWindow.Result result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNo, string.Empty);
                            if (result == ErrorWindow.Result.Ok)
                            {
                                SaveFileDialog saveFileDialog = new SaveFileDialog();
                                saveFileDialog.DefaultExt = "*.zip";
                                saveFileDialog.Filter = "All files (*.zip)|*.zip";
                                // The extension is stripped because DefaultExt adds it back when
                                // saving.
                                saveFileDialog.FileName = filename.Replace(".zip","");
                                if (File.Exists(saveFileDialog.FileName))
                                {
                                    File.Delete(saveFileDialog.FileName);
                                }
                                if (saveFileDialog.ShowDialog() == true)
                                {
                                    BinaryWriter writer = new BinaryWriter(saveFileDialog.OpenFile());
                                    writer.Write(zip.ZipStream);
                                    writer.Close();
                                    // Mentions the rejection tab only when at least one row was
                                    // rejected. A Help answer opens the saved zip.
                                    ErrorWindow.Result lsHelp = MessageHelper.Show((isKRAUCC ? "KRA" : "FATCA") +" File " + (filename) + " Downloaded Successfully " + (_RejectedClient.Count > 0 ? "and check Rejection Details " : ""), "Saved Completed", MsgBoxBtnType.Ok);
                                    if (lsHelp == AppControls.ErrorWindow.Result.Help)
                                        DeCompressor.UnZipFileOpen(saveFileDialog.FileName);
                                    writer = null;
                                }
                                saveFileDialog = null;
                            }
                        }
                        else
                        {
                            // A zip without a name means no file was produced; the user is pointed
                            // to the rejections when there are any.
                            MessageHelper.Show((isKRAUCC?"KRA" : "FATCA") +" File cannot be generated "+(_RejectedClient.Count>0?"and check Rejection Details ":""), "", MsgBoxBtnType.Ok);
                        }
                    }
                    else
                    {
                        tbItmPage2.Visibility = System.Windows.Visibility.Visible;
                    }
                }
                else
                {
                    EnableDisableButtons(true, false, true,false);
                    EnableDisableControls(true);
                    IsLoading = false;
                }
                obj = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                EnableDisableButtons(false, true, false,false);
                EnableDisableControls(true);
                IsLoading = false;
            }
        }
        /// <summary>
        /// Counts down one response-file update. It shows the error unless the service returned
        /// "99". When the last reply arrives it unsubscribes and calls CreateUccfile to build the
        /// UCC file.
        /// </summary>
        void mUccdet_UpdateUccresponceCompleted(object sender, UpdateUccresponceCompletedEventArgs e)
        {
            try
            {
                tnTotalrecord--;
                if (!DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && !e.Result.Equals("99"))
                {
                    MessageHelper.Show(e.Error);
                }
                if (tnTotalrecord.Equals(0))
                {
                    mUccdet.UpdateUccresponceCompleted -= new EventHandler<UpdateUccresponceCompletedEventArgs>(mUccdet_UpdateUccresponceCompleted);
                    CreateUccfile();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                EnableDisableButtons(false, true, false,true);
                EnableDisableControls(true);
                IsLoading = false;
            }
        }
        /// <summary>
        /// Handles the plain file reply. Zip 0 carries the UCC file bytes; zip 1 packs two
        /// containers, rejected clients and URL responses. Outside Link mode it offers to save
        /// "UCC_" plus a timestamp; with Link it shows the response grid.
        /// </summary>
        void mUccdet_ExcecuteprocCompleted(object sender, ExcecuteprocCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mUccdet.ExcecuteprocCompleted -= new EventHandler<ExcecuteprocCompletedEventArgs>(mUccdet_ExcecuteprocCompleted);
                List<clsZipFile> zips = null;
                List<ListContainer> obj = new List<ListContainer>();
                string filename = string.Empty;
                if (e.Error == null)
                {
                    zips = e.Result;
                }
                // The && short-circuits, so zips[1] is read only after ErrorHandle returns true.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(zips[1], out obj,true))
                {
                    _RejectedClient = DeCompressor.Execute<List<UccRegistration>>(obj[0].ListItem, string.Empty);
                    grConRejection.ItemsSource = _RejectedClient;
                    List<UrlUccResponce> _responce = new List<UrlUccResponce>();
                    _responce = DeCompressor.Execute<List<UrlUccResponce>>(obj[1].ListItem, string.Empty);
                    if (!lbApilink)
                    {
                        // hh in the format is the 12-hour clock, for example "UCC_" + "ddMMyyyy" +
                        // "hhmmss".
                        string lcfilename = "UCC_" + System.DateTime.Now.ToString("ddMMyyyyhhmmss");
                        ErrorWindow.Result result = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo, string.Empty);
                        if (result == ErrorWindow.Result.Ok)
                        {
                            SaveFileDialog saveFileDialog = new SaveFileDialog();
                            saveFileDialog.DefaultExt = "*.zip";
                            saveFileDialog.Filter = "All files (*.zip)|*.zip";
                            saveFileDialog.FileName = lcfilename;
                            saveFileDialog.FilterIndex = 1;
                            if (saveFileDialog.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(saveFileDialog.OpenFile());
                                writer.Write(e.Result[0].ZipStream);
                                writer.Close();
                                writer = null;
                                if (lbApilink && leExchange.Text.Trim() == "BSE")
                                {
                                    filename = "UCC File " + (lcfilename) + " direct uplaod is started " + (_RejectedClient.Count > 0 ? "and check Rejection Details " : "");
                                }
                                else
                                {
                                    filename = "UCC File " + (lcfilename) + " Downloaded Successfully " + (_RejectedClient.Count > 0 ? "and check Rejection Details " : "");
                                }
                                ErrorWindow.Result lsHelp = MessageHelper.Show("UCC File " + (lcfilename) + " Downloaded Successfully "+(_RejectedClient.Count>0? "and check Rejection Details ":""), "Saved Completed", MsgBoxBtnType.Ok);
                                if (lsHelp == AppControls.ErrorWindow.Result.Help)
                                    DeCompressor.UnZipFileOpen(saveFileDialog.FileName);
                                // After a successful save only Excel stays on, for exporting the
                                // rows and rejections.
                                EnableDisableButtons(false, false, true,false);
                            }
                            saveFileDialog = null;
                        }
                    }
                    else
                    {
                        tbItmPage2.Visibility = System.Windows.Visibility.Visible;
                        // Link mode shows the service's URL responses instead of a save prompt.
                        grConUrlResponce.ItemsSource = _responce;
                    }
                }
                else
                {
                    EnableDisableButtons(false, true, false,false);
                    EnableDisableControls(true);
                    IsLoading = false;
                }
                obj = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                EnableDisableButtons(false, true, false,false);
                EnableDisableControls(true);
                IsLoading = false;
            }
        }
        /// <summary>
        /// Stores the exchange/firm pairs and fills the lookup through setExchanges. When the first
        /// RoleButton value converts to false, the Refresh, Ok, Excel, Import and Clear buttons are
        /// disabled.
        /// </summary>
        void mUccdet_GetExchforUCCCompleted(object sender, GetExchforUCCCompletedEventArgs e)
        {
            // Unsubscribes before anything else, so a later GetExchanges on the same client does
            // not add a second call.
            mUccdet.GetExchforUCCCompleted -= new EventHandler<GetExchforUCCCompletedEventArgs>(mUccdet_GetExchforUCCCompleted);
            try
            {

                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out _Exchlist))
                {
                    setExchanges();

                    if (e.RoleButton != null)
                    {
                        if (e.RoleButton.Count > 0)
                        {
                            bool lbbutton = Convert.ToBoolean(e.RoleButton[0]);
                            if (!lbbutton)
                            {
                                btnBasic.EnableButton(AppControls.ButtonType.Refresh, lbbutton);
                                btnBasic.EnableButton(ButtonType.Ok, lbbutton);
                                btnBasic.EnableButton(ButtonType.ExportToExcel, lbbutton);
                                btnBasic.EnableButton(ButtonType.Import, lbbutton);
                                btnBasic.EnableButton(ButtonType.Clear, lbbutton);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Stores the firm list and ticks firms. With the entire box ticked, every firm is ticked;
        /// otherwise only the current company's firm. It then binds the combo and calls
        /// SetSelectedFirm, which rebuilds the exchange lookup.
        /// </summary>
        void mUccdet_GetfirmDetCompleted(object sender, GetfirmDetCompletedEventArgs e)
        {
            mUccdet.GetfirmDetCompleted -= new EventHandler<GetfirmDetCompletedEventArgs>(mUccdet_GetfirmDetCompleted);
            // Clears the busy state that Getfirm and PageLoad set, even if the reply failed.
            IsLoading = false;
            try
            {

                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out _Firmlist))
                {
                    foreach (GetFirmMaster loitem in _Firmlist)
                    {
                        if (chkentireFirm.IsChecked == true) loitem.NSelect = true;
                        else if (loitem.CUSERFIRMCODE == CurrentCompany.Firmnumber) loitem.NSelect = true;
                    }
                    cboFirm.ItemsSource = _Firmlist;
                    SetSelectedFirm();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Binds the branch list and shows the first branch code when there is one.
        /// </summary>
        void mUccdet_GetBranchCompleted(object sender, GetBranchCompletedEventArgs e)
        {
            
            try
            {
                mUccdet.GetBranchCompleted -= new EventHandler<GetBranchCompletedEventArgs>(mUccdet_GetBranchCompleted);

                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out _Branchlist))
                {
                    leBranch.ItemsSource = _Branchlist;
                    if (_Branchlist.Count > 0)
                    {
                        leBranch.Text = _Branchlist.FirstOrDefault().BranchCode;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Gathers one reply per request. Rows are appended by building a new collection from the
        /// old rows plus the new ones. A failed reply still counts down, so the grid is bound after
        /// the last reply even if some failed. With 3 exchanges and one failure, the rows of two
        /// are shown.
        /// </summary>
        void mUccdet_getUccClientCompleted(object sender, getUccClientCompletedEventArgs e)
        {
            try
            {
                tnTotalrecord--;
                List<Model.UccRegistration> Clientlist = new List<Model.UccRegistration>();
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out Clientlist))
                {
                    List<UccRegistration> Clientsworkinglist = new List<UccRegistration>(_Clientlist);
                    Clientsworkinglist.AddRange(Clientlist);
                    _Clientlist = null;
                    _Clientlist = new System.Collections.ObjectModel.ObservableCollection<UccRegistration>(Clientsworkinglist);
                    Clientsworkinglist = null;
                }
                // Only the last reply binds the grid, enables select-all and sets the buttons.
                if (tnTotalrecord == 0)
                {
                    IsLoading = false;
                    mUccdet.getUccClientCompleted -= new EventHandler<getUccClientCompletedEventArgs>(mUccdet_getUccClientCompleted);
                    if (_Clientlist != null && _Clientlist.Count > 0)
                        _Clientlist.OrderBy(p => p.Firmnumber);
                    grConUccClient.ItemsSource = _Clientlist;
                    chkSelectAll.IsEnabled = true;
                    // With rows, Ok, Excel and Link are enabled; with none, the screen unlocks for
                    // a new Refresh.
                    if (_Clientlist != null && _Clientlist.Count > 0)
                        EnableDisableButtons(false, true, true,true);
                    else
                    {
                        EnableDisableButtons(true, false, false,false);
                        EnableDisableControls(true);
                        MessageHelper.Show("No Details exists for Selected Criteria",
                        "Data Loading", chkentireFirm);
                    }
                }
                Clientlist = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                EnableDisableButtons(true, false, false,false);
                EnableDisableControls(true);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Fills the search window with the matching accounts, sorted by name. This local
        /// _Clientlist hides the field; only search data is handled here.
        /// </summary>
        void mUccdet_GetSearchClientforUccCompleted(object sender, GetSearchClientforUccCompletedEventArgs e)
        {
           
            try
            {
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                List<getSearchData> _Clientlist = new List<getSearchData>();
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out _Clientlist))
                {
                    // With no matches, a message is shown and the list stays empty.
                    if (_Clientlist.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        mSearchBox.ItemsSource = null;
                        return;
                    }
                    else
                        mSearchBox.ItemsSource = _Clientlist.OrderBy(x=>x.CCLIENTNAME).ToList();
                    ;                   
                }
                _Clientlist = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// When the user confirms a pick, the account code goes into the From or To box according
        /// to lbStartClientcode. It then clears llRadioClk, hides the window and restores the saved
        /// exchange text.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    // The selected row comes from the search grid built by SearchColumnGenerator.
                    getSearchData temp = mSearchBox.GridControl.SelectedItem as getSearchData;
                    if (lbStartClientcode)
                    {
                        ctxtFromClient.Text = temp.CCLIENTCODE;
                    }
                    else
                    {
                        ctxtEndClient.Text = temp.CCLIENTCODE;
                    }
                    llRadioClk = false;
                    mSearchBox.Hide();
                    completedWork = false;
                    temp = null;
                    leExchange.Text = lcExchTxt;
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Tears the control down. Both service clients are aborted and their handlers detached,
        /// control events are unhooked, and lists and named controls are set to null. Any handler
        /// running afterwards would meet null controls.
        /// </summary>
        public void Dispose()
        {
            chkSelectAll.EditValueChanged -= new EditValueChangedEventHandler(chkSelectAll_EditValueChanged);
            rbEntire.EditValueChanged -= new EditValueChangedEventHandler(rbEntiredt_Editvaluechanged);
            rbModified.EditValueChanged -= new EditValueChangedEventHandler(rbModified_Editvaluechanged);
            leExchange.PopupClosed -= new ClosePopupEventHandler(leExchange_Popupclosed);
            leExchange.ItemsSource = null;
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            tcFirmnumber = null;
            tccashOrDerivative = null;
            tcXmlfile = null;
            OptionName = null;
            _CurrActionControl = null;
            if (mUccdet != null)
            {
                // Aborted first, so no reply arrives while the handlers are being removed.
                mUccdet.Abort();
                mUccdet.UpdateUccresponceCompleted -= new EventHandler<UpdateUccresponceCompletedEventArgs>(mUccdet_UpdateUccresponceCompleted);
                mUccdet.ExcecuteprocCompleted -= new EventHandler<ExcecuteprocCompletedEventArgs>(mUccdet_ExcecuteprocCompleted);
                mUccdet.GetBranchCompleted -= new EventHandler<GetBranchCompletedEventArgs>(mUccdet_GetBranchCompleted);
                mUccdet.getUccClientCompleted -= new EventHandler<getUccClientCompletedEventArgs>(mUccdet_getUccClientCompleted);
                mUccdet.GetSearchClientforUccCompleted -= new EventHandler<GetSearchClientforUccCompletedEventArgs>(mUccdet_GetSearchClientforUccCompleted);
                mUccdet.GetfirmDetCompleted -= new EventHandler<GetfirmDetCompletedEventArgs>(mUccdet_GetfirmDetCompleted);
                mUccdet.GetExchforUCCCompleted -= new EventHandler<GetExchforUCCCompletedEventArgs>(mUccdet_GetExchforUCCCompleted);
                mUccdet.CreateKraUccfileCompleted -= new EventHandler<CreateKraUccfileCompletedEventArgs>(mUccdet_CreateKraUccfileCompleted);

                mUccdet = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            grVwUccClient.KeyDown -= new KeyEventHandler(grVwUccClient_keydown);
            leBranch.KeyDown -= new KeyEventHandler(cboFirm_KeyDown);
            chkentireFirm.EditValueChanged -= new EditValueChangedEventHandler(chkentireFirm_EditValueChanged);
            chkentireClient.EditValueChanged -= new EditValueChangedEventHandler(chkentireClient_EditValueChanged);
            chkentireBranch.EditValueChanged -= new EditValueChangedEventHandler(chkentireBranch_EditValueChanged);
            // Every handler is detached from the search window before the reference is dropped.
            if (mSearchBox != null)
            {
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox = null;
            }
            leExchange.KeyDown -= new KeyEventHandler(leExchange_KeyDown);
            cboSelectionCriteria.PopupClosed -= new ClosePopupEventHandler(cboSelectionCriteria_PopupClosed);
            cboSelectionCriteria.ItemsSource = null;
            ctxtFromClient.Validate -= new ValidateEventHandler(ctxtFromClient_Validate);
            ctxtEndClient.Validate -= new ValidateEventHandler(ctxtEndClient_Validate);
            ctxtFromClient.SearchClicked -= new EventHandler<AppControls.SimpleSearchEditArgs>(ctxtFromClient_SearchClicked);
            ctxtEndClient.SearchClicked -= new EventHandler<AppControls.SimpleSearchEditArgs>(ctxtEndClient_SearchClicked);
            cboFirm.KeyDown -= new KeyEventHandler(cboFirm_KeyDown);
            cboFirm.ItemsSource = null;
            cboOpeningDtCriteria.ItemsSource = null;
            grConUccClient.ItemsSource = null;
            grdColumnGenerate = null;
            _Exchlist = null;
            _Clientlist = null;
            _Branchlist = null;
            _SelectedExch = null;
            _RejectedClient = null;
            _SelectedClient = null;
            _Firmlist = null;
            this.DataContext = null;
            this.Content = null;
            loMainlayout = null;
            // Each grid's items and columns are cleared before its reference is set to null.
            if (grConUccClient != null)
            {
                grConUccClient.ItemsSource = null;
                grConUccClient.Columns.Clear();
                grConUccClient = null;
            }
            if (grConRejection != null)
            {
                grConRejection.ItemsSource = null;
                grConRejection.Columns.Clear();
                grConRejection = null;
            }
            if (grConUrlResponce != null)
            {
                grConUrlResponce.ItemsSource = null;
                grConUrlResponce.Columns.Clear();
                grConUrlResponce = null;
            }
            // Sets every named layout element to null, so no control reference outlives Dispose.
            this.loMainlayout = null; this.NavControl = null; UCCDetails = null; this.navExpDetails = null;
            this.grpFirmdetails = null; this.chkentireFirm = null; this.cboFirm = null; this.lblExchange = null;
            this.leExchange = null; this.lblbatchno = null; this.ntxtBatchnumber = null; this.lblOpeningDtCriteria = null; this.cboOpeningDtCriteria = null;
            this.lblTransactiondt = null; this.dtpTransactiondate = null; this.lblEntireBranch = null; this.chkentireBranch = null;
            this.leBranch = null; this.itemExportType = null; this.cboExportType = null; this.cboSelectionCriteria = null; this.grpClientdetails = null;
            this.chkentireClient = null; this.ctxtFromClient = null; this.ctxtEndClient = null; this.grpDateOptionbox = null;
            this.lblEntiredt = null; rbEntire = null;
            this.lblModifieddate = null; rbModified = null;
            this.lblstartdt = null; this.dtpStartdate = null; this.lblenddt = null; this.dtpEnddate = null; this.grpGrid = null;
            this.btnBasic = null; this.lblEntireRec = null; this.chkSelectAll = null; this.GridGroup = null;
            this.tbCntlMain = null;
            this.tbItmPage = null;
            this.grVwUccClient = null;
            grVwUrlResponce = null;
            this.tbItmPage1 = null; tbItmPage2 = null;
            MenuName = null;
            this.grVwRejection = null;
        }

       
    }
}
