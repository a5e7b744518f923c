/*
 * Runs a twelve-bucket debtor or creditor ageing report screen. The constructor asks the MIS
 * report service for exchange, branch, product and firm lists, plus an optional saved-settings
 * dictionary, and fills the filter editors with them. RefreshClick turns the filter editors into a
 * string of " and ..." conditions, adds the twelve day thresholds taken from the spin editors, and
 * sends them to getDebtCredtAnalysisAsync. Its completion handler binds the returned rows to the
 * grid and copies the bucket labels and day numbers into _GrdHeader, which the grid uses as its
 * DataContext for column headers. Save posts the codes of rows flagged NINACTIVE = 1, Excel
 * downloads the zip named by the last reply, and lRefreshedClicked blocks all three toolbar
 * actions while a report request is outstanding.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Markup;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using Model;
using FenraTo.AddonProxy;
using FenraTo.Common;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using DevExpress.Xpf.Grid.LookUp;
using TalteTra;

namespace FenraTo
{
    public partial class DebtCredtAgeing : BaseControl, IDisposable,IBaseControl
    {
        #region Properties
        /// <summary>
        /// Report-service client. The constructor, each Refresh and each confirmed Save replace it
        /// with a new client, and Dispose aborts whichever one is current.
        /// </summary>
        MISReportsServiceClient loWebSrv = null;            
        /// <summary>
        /// Add-on service client, created afresh on each Excel export to download the zipped CSV
        /// produced by the last report.
        /// </summary>
        AddonServiceClient loWeb = null;
        /// <summary>
        /// Passed unchanged as an argument of getDebtCredtAnalysisAsync. Apart from Dispose,
        /// nothing here assigns it.
        /// </summary>
        string p_Error = string.Empty;
        /// <summary>
        /// Zip name from the last report reply. It goes back with the next request, except that a
        /// "Screen" refresh clears it first.
        /// </summary>
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// Base name of the server-side CSV from the last report. ExcelClick appends ".zip" to it
        /// to request the download.
        /// </summary>
        string CsvFileName = string.Empty;
        /// <summary>
        /// Day thresholds for the twelve buckets, sent with every report request. nSpn_Loaded and
        /// nSpn_EditValueChanged overwrite them from the spin editors, so these starting values
        /// only hold until those handlers run. The first three are short and the rest int, but both
        /// handlers convert through Convert.ToInt16, and the 365 limit keeps values inside that
        /// range.
        /// </summary>
        short tnTotaldays1 = 7;       //-----------------------------------------for spin
        short tnTotaldays2 = 15;
        short tnTotaldays3 = 45;
        int tnTotaldays4 = 60;
        int tnTotaldays5 = 75;
        int tnTotaldays6 = 90;
        int tnTotaldays7 = 105;
        int tnTotaldays8 = 120;
        int tnTotaldays9 = 135;
        int tnTotaldays10 = 150;
        int tnTotaldays11 = 165;
        int tnTotaldays12 = 180;

        /// <summary>
        /// Header text "T - n" for each bucket, built from the spin values. RefreshClick joins them
        /// into tcColHeader for the server.
        /// </summary>
        string lcSpinHead1 = string.Empty;    //--------------------for header
        string lcSpinHead2 = string.Empty;
        string lcSpinHead3 = string.Empty;
        string lcSpinHead4 = string.Empty;
        string lcSpinHead5 = string.Empty;
        string lcSpinHead6 = string.Empty;
        string lcSpinHead7 = string.Empty;
        string lcSpinHead8 = string.Empty;
        string lcSpinHead9 = string.Empty;
        string lcSpinHead10 = string.Empty;
        string lcSpinHead11 = string.Empty;
        string lcSpinHead12 = string.Empty;      //-----------------------

        /// <summary>
        /// Pipe-separated list of all report column captions, rebuilt on every Refresh and sent
        /// with the request.
        /// </summary>
        string tcColHeader = string.Empty;
        /// <summary>
        /// Raised only while the grid's DataContext is set to null. While it is true,
        /// nSpn_EditValueChanged lets values below 1 through instead of forcing them to 1.
        /// </summary>
        bool ChangeHeaderTL = false;

        //built for bank
        bool lbnchkEntireExchange = true;
        /// <summary>
        /// Values the three "entire" check boxes should take. Assignsetting writes here when the
        /// check edit has not been captured yet, and the matching Loaded handler applies the value
        /// once it has.
        /// </summary>
        bool lbnchkEntireBr = true;
        bool lbnchkProd = true;
        /// <summary>
        /// Exchange and product clause fragments. RefreshClick resets them to empty at the start of
        /// each run.
        /// </summary>
        string lcExchFilter = string.Empty;
        string lcExchangecode = string.Empty;
        string lcProdFilter = string.Empty;

        /// <summary>
        /// Shared header model and DataContext of the grid. It holds the twelve day numbers and the
        /// server's bucket labels that the column headers bind to.
        /// </summary>
        GrdHeader _GrdHeader = new GrdHeader();

        /// <summary>
        /// Data criteria text captured at Refresh; "Debtors" selects the non-negative amount rule.
        /// tcDbfalias is always sent empty.
        /// </summary>
        string tcDatacriteria = string.Empty;
        string tcDbfalias = string.Empty;

        /// <summary>
        /// Accumulates the branch, exchange, margin, segment, product and entry-type clauses, each
        /// starting with " and". tcSubString is always sent empty.
        /// </summary>
        string tcMainString = string.Empty;
        string tcSubString = string.Empty;
        /// <summary>
        /// Fixed literal assigned in RefreshClick and passed to the service as is.
        /// </summary>
        string tcBackend = string.Empty;
        /// <summary>
        /// Comma-separated codes of the selected firms. RefreshClick refuses to send a request when
        /// this is empty.
        /// </summary>
        String tcFirmFilter = string.Empty;
        /// <summary>
        /// Raw text of the active-clients amount, passed to the service without parsing.
        /// </summary>
        string tcActiveClients = string.Empty;

        /// <summary>
        /// The grid's current item list, fetched again by the select-all handlers before they
        /// change NINACTIVE flags.
        /// </summary>
        List<tblDebtCredtAgeing> AgeingAcrossYearlst = null;
        /// <summary>
        /// Branch master list. Assignsetting sets NSelect on restored branches, and the
        /// popup-closed handler works against this list.
        /// </summary>
        List<GetBranchMaster> _listBranch = null;
        /// <summary>
        /// Rows shown in the shortcut-key help grid.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Check edits captured in their Loaded handlers. They stay null until those run, which is
        /// why Assignsetting tests them before use.
        /// </summary>
        CheckEdit nchkEntireExch = null, nchkEntireBr = null, nchkProd = null;
        /// <summary>
        /// Set from the branch editor's item list during Refresh. Apart from that, only Dispose
        /// touches it.
        /// </summary>
        List<GetBranchMaster> _BranchCode = null;
        /// <summary>
        /// Comma-separated branch codes read from leBranch after its popup closes. It drives the
        /// branch clause and the saved branch setting, and an empty value blocks a branch-filtered
        /// refresh.
        /// </summary>
        string _BranchName = string.Empty;
        /// <summary>
        /// Firm item list captured during Refresh. Apart from that, only Dispose touches it.
        /// </summary>
        List<GetFirmMaster> cboFirmSc = null;
        /// <summary>
        /// File dialog of the current Excel export; it is kept so the saved file name can be read
        /// after writing.
        /// </summary>
        SaveFileDialog objSFD = null;

        /// <summary>
        /// True from the moment a report request is sent until its completion handler runs. While
        /// it is true, Refresh, Excel and Save do nothing.
        /// </summary>
        bool lRefreshedClicked = false;
        /// <summary>
        /// Save-button permission taken from the first role-button value of the last report reply.
        /// BtnEnableDisable always receives it as the Save flag.
        /// </summary>
        bool lIsSaveEnabled = false;

        /// <summary>
        /// Snapshot of the rows visible in the grid, rebuilt by each select-all handler to decide
        /// which rows to flag.
        /// </summary>
        List<tblDebtCredtAgeing> AgeingAcrossYearTemp = null;
        /// <summary>
        /// Client codes chosen for marking, each followed by "~", built in SaveClick.
        /// </summary>
        string lcString = string.Empty;

        /// <summary>
        /// Decompressed master payload. Index 0 holds exchanges, 1 branches, 2 products, 3 firms,
        /// and index 6, when present, the saved settings.
        /// </summary>
        private List<ListContainer> mContainer = null;
        private List<getExchangemaster> _listExchange = null;
        private List<GetProductMaster> _listProduct = null;
        private List<GetFirmMaster> _listFirm = null;
        /// <summary>
        /// Rows returned by the last report; the grid's ItemsSource after a non-empty result.
        /// </summary>
        List<tblDebtCredtAgeing> FillDebtCredt = null;
        #endregion

        #region Constructor
        /// <summary>
        /// Builds the screen, wires the editors and toolbar, and starts the asynchronous
        /// master-data request whose completion fills the filters. Any exception is logged and the
        /// control is left as far as it got.
        /// </summary>
        public DebtCredtAgeing()
        {
            try
            {
                // Only one instance of this screen may be open at a time.
                AllowMultipleInstance = false;
                InitializeComponent();
                ShortCutBind();
                _CurrActionControl = navCrud;
                // Formatting today as dd/MM/yyyy in en-GB and parsing it back yields today's date
                // with no time part.
                dtxtFinDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ccboExchange.KeyDown += new KeyEventHandler(ccboExchange_KeyDown);
                leBranch.KeyDown += new KeyEventHandler(leBranch_KeyDown);
                ccboProdCat.KeyDown += new KeyEventHandler(ccboProdCat_KeyDown);

                // The completion handler detaches itself, so one master request fills the combos
                // once. The same key is used to save and delete default settings.
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                loWebSrv.getMasterDetailsCompleted += new EventHandler<MISReportProxy.getMasterDetailsCompletedEventArgs>(loWebSrv_getMasterDetailsCompleted);
                loWebSrv.getMasterDetailsAsync("DebtorsCre2125", null);

                Width = Width * 3;
                Height = Height * 3;

                // Header days shown before any report has run: 7, 15, 30, then steps of 15 up to
                // 165. They differ from the field defaults from the third bucket on, until a reply
                // or saved settings replace them.
                _GrdHeader.tnTotaldays1 = 7;
                _GrdHeader.tnTotaldays2 = 15;
                _GrdHeader.tnTotaldays3 = 30;
                _GrdHeader.tnTotaldays4 = 45;
                _GrdHeader.tnTotaldays5 = 60;
                _GrdHeader.tnTotaldays6 = 75;
                _GrdHeader.tnTotaldays7 = 90;
                _GrdHeader.tnTotaldays8 = 105;
                _GrdHeader.tnTotaldays9 = 120;
                _GrdHeader.tnTotaldays10 = 135;
                _GrdHeader.tnTotaldays11 = 150;
                _GrdHeader.tnTotaldays12 = 165;
                //---- to not disrupt the grid header ----
                ChangeHeaderTL = true;
                grdDebtCredtAnalysisNORBENO.DataContext = null;
                ChangeHeaderTL = false;
                grdDebtCredtAnalysisNORBENO.DataContext = _GrdHeader;

                //---datatemplate of grid is stored in column while doing header to fatch day values
                navCrud.ShowSettings = true;
                // Wires the toolbar delegates before buttons are enabled.
                ButtonFuncCall();
                // The Print button serves as the Excel export (see BtnEnableDisable), so export
                // stays off until a report returns rows.
                navCrud.EnableButton(ButtonType.Print, false);
                // Refresh on, Excel off, Save following lIsSaveEnabled, which is false until a
                // report reply grants it.
                BtnEnableDisable(true, false, lIsSaveEnabled);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region for service calls

        /// <summary>
        /// Fills the exchange, branch, product and firm editors from the decompressed master
        /// payload, then applies saved settings when the payload carries them.
        /// </summary>
        void loWebSrv_getMasterDetailsCompleted(object sender, MISReportProxy.getMasterDetailsCompletedEventArgs e)
        {
            // Detaches itself so the handler runs only for this first master request.
            loWebSrv.getMasterDetailsCompleted -= loWebSrv_getMasterDetailsCompleted;
            mContainer = new List<ListContainer>();
            // Proceeds only when the reply decompresses without error; otherwise the editors stay
            // empty.
            if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                // By default every exchange is selected; saved settings may narrow this below.
                _listExchange = DeCompressor.Execute<List<getExchangemaster>>(mContainer[0].ListItem);
                ccboExchange.ItemsSource = _listExchange;
                ccboExchange.DisplayMember = "CODE";
                ccboExchange.ValueMember = "CODE";
                ccboExchange.SelectAllItems();
                _listBranch = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[1].ListItem);
                leBranch.ItemsSource = _listBranch;
                // Shows the first branch code as text before selecting every branch.
                leBranch.Text = _listBranch.FirstOrDefault().BRANCHCODE;
                leBranch.SelectAllItems();

                _listProduct = DeCompressor.Execute<List<GetProductMaster>>(mContainer[2].ListItem);
                ccboProdCat.ItemsSource = _listProduct;
                ccboProdCat.DisplayMember = "CPRODUCTDESCRIPTION";
                ccboProdCat.ValueMember = "CPRODUCTDESCRIPTION";
                ccboProdCat.SelectAllItems();
                _listFirm = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[3].ListItem);
                ccboFirm.ItemsSource = _listFirm;
                ccboFirm.ValueMember = "CUSERFIRMCODE";
                ccboFirm.DisplayMember = "CUSERFIRMCODE";
                // Selects the firm whose trimmed code equals the current company's firm number. If
                // several match, the last one wins.
                for (int a = 0; a <= _listFirm.Count - 1; a++)
                {
                    if (_listFirm[a].CUSERFIRMCODE.ToString().Trim() == CurrentCompany.Firmnumber)
                        ccboFirm.SelectedIndex = a;
                }
                //Last row
                if (mContainer != null && mContainer.Count > 6
                    && mContainer[6] != null && mContainer[6].ListItem != null)
                {
                    // The payload deserializes to the key/value map written by CommandSaveSetting.
                    IDictionary<string, string> lstFlip =
                           ServerSerialization.Client.Deserialize(mContainer[6].ListItem) as Dictionary<string, string>;
                    Assignsetting(lstFlip);
                }
            }
        }
        #endregion

        #region For service Completed calls

        /// <summary>
        /// Handles the report reply. It clears the busy state, updates the Save permission, binds
        /// rows when there are any, and refreshes the bucket headers from the server labels.
        /// </summary>
        void loWebSrv_getDebtCredtAnalysisCompleted(object sender, getDebtCredtAnalysisCompletedEventArgs e)
        {
            loWebSrv.getDebtCredtAnalysisCompleted += new EventHandler<getDebtCredtAnalysisCompletedEventArgs>(loWebSrv_getDebtCredtAnalysisCompleted);
            try
            {
                // The Save permission changes only on a reply without error that carries role
                // buttons; otherwise the previous value is kept.
                if (e.Error == null && e.RoleButton != null && e.RoleButton.Count > 0)
                    lIsSaveEnabled = Convert.ToBoolean(e.RoleButton[0]);

                // Stops the busy animation and clears lRefreshedClicked, so the toolbar actions
                // work again whatever the outcome.
                myFlipper.StopTimer();
                lRefreshedClicked = false;
                IsLoading = false;
                // Enables Excel at once; the failure branch below turns it off again.
                BtnEnableDisable(true, true, lIsSaveEnabled);
                EnableDisable(true);
                // Cleared so a failed decompression leaves no rows from an earlier report.
                FillDebtCredt = null;
                if (DeCompressor.ErrorHandle(e.Error) &&
                    DeCompressor.Execute(e.Result, out FillDebtCredt))
                {
                    // Records the file names Excel export and the next request use. This happens
                    // before the row-count check, so an empty result still updates them.
                    CsvFileName = e.lcXmlFileName;
                    lcXmlFileName = e.Result.ZipName;
                    // An empty result leaves the grid as it was; a "Screen" refresh has already
                    // cleared it.
                    if (FillDebtCredt.Count == 0)
                    {
                        MessageHelper.Show("Data does not exist for Criteria Specified", "Invalid Data", dtxtFinDate);
                        return;
                    }
                    // The grid binds directly to the decompressed list, so select-all and Save
                    // read and change these same row objects.
                    grdDebtCredtAnalysisNORBENO.ItemsSource = FillDebtCredt;

                    //-----------------------------
                    if (!string.IsNullOrWhiteSpace(e.tcSebiageingdate) && e.tcSebiageingdate.Contains("|"))
                    {
                        string[] tcTotdays = e.tcSebiageingdate.Split('|');     //-----------
                        _GrdHeader.tcTotaldays1 = tcTotdays[0];
                        _GrdHeader.tcTotaldays2 = tcTotdays[1];
                        _GrdHeader.tcTotaldays3 = tcTotdays[2];
                        _GrdHeader.tcTotaldays4 = tcTotdays[3];
                        _GrdHeader.tcTotaldays5 = tcTotdays[4];
                        _GrdHeader.tcTotaldays6 = tcTotdays[5];
                        _GrdHeader.tcTotaldays7 = tcTotdays[6];
                        _GrdHeader.tcTotaldays8 = tcTotdays[7];
                        _GrdHeader.tcTotaldays9 = tcTotdays[8];
                        _GrdHeader.tcTotaldays10 = tcTotdays[9];
                        _GrdHeader.tcTotaldays11 = tcTotdays[10];
                        _GrdHeader.tcTotaldays12 = tcTotdays[11];
                        // Pairs each server label with the current local day threshold.
                        _GrdHeader.tnTotaldays1 = tnTotaldays1;
                        _GrdHeader.tnTotaldays2 = tnTotaldays2;
                        _GrdHeader.tnTotaldays3 = tnTotaldays3;
                        _GrdHeader.tnTotaldays4 = tnTotaldays4;
                        _GrdHeader.tnTotaldays5 = tnTotaldays5;
                        _GrdHeader.tnTotaldays6 = tnTotaldays6;
                        _GrdHeader.tnTotaldays7 = tnTotaldays7;
                        _GrdHeader.tnTotaldays8 = tnTotaldays8;
                        _GrdHeader.tnTotaldays9 = tnTotaldays9;
                        _GrdHeader.tnTotaldays10 = tnTotaldays10;
                        _GrdHeader.tnTotaldays11 = tnTotaldays11;
                        _GrdHeader.tnTotaldays12 = tnTotaldays12;
                        //---- to not disrupt the grid header ----
                        ChangeHeaderTL = true;
                        grdDebtCredtAnalysisNORBENO.DataContext = null;
                        ChangeHeaderTL = false;
                        grdDebtCredtAnalysisNORBENO.DataContext = _GrdHeader;
                    };
                    // Collapses the filter area once results are shown.
                    lyoutTop.IsCollapsed = true;
                }
                else
                {
                    // Failure path: re-enables the filters and leaves Excel off.
                    IsLoading = false;
                    EnableDisable(true);
                    BtnEnableDisable(true, false, lIsSaveEnabled);
                }
            }
            catch (Exception ex)
            {
                // Logs the exception and re-enables the filters so the screen stays usable.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
            }
        }

        /// <summary>
        /// Detaches itself, clears the busy state, and reports the save outcome, using the service
        /// error text on failure.
        /// </summary>
        void loWebSrv_DebtCrdtSaveCompleted(object sender, DebtCrdtSaveCompletedEventArgs e)
        {
            loWebSrv.DebtCrdtSaveCompleted -= loWebSrv_DebtCrdtSaveCompleted;
            IsLoading = false;
            EnableDisable(true);
            BtnEnableDisable(true, true, lIsSaveEnabled);
            if (e.Error == null)
                MessageHelper.Show("Data Saved Successfully", "Save Data", dtxtFinDate);
            else
                MessageHelper.Show(e.Error.Message, "Save Data", dtxtFinDate);
        }
        #endregion

        #region Function

        /// <summary>
        /// Assigns the toolbar delegates. Each returns true; Refresh, Excel and Save do nothing
        /// while a report request is outstanding, and Excel and Save also need at least one visible
        /// grid row.
        /// </summary>
        void ButtonFuncCall()
        {
            //================================= For header Button ================================//
            navCrud.RefreshFunc = () =>
            {
                if (!lRefreshedClicked)
                {
                    // "Screen" tells RefreshClick to clear the previous grid rows and zip name
                    // before sending.
                    RefreshClick("Screen");
                }
                return true;
            };
            navCrud.ExportToExcelFunc = () =>
            {
                if (!lRefreshedClicked)
                {
                    if (grdDebtCredtAnalysisNORBENO.VisibleRowCount > 0)
                    {
                        ExcelClick();
                    }
                }
                return true;
            };
            navCrud.SaveFunc = () =>
            {
                if (!lRefreshedClicked)
                {
                    if (grdDebtCredtAnalysisNORBENO.VisibleRowCount > 0)
                    {
                        SaveClick();
                    }
                }
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // The settings button opens the save, delete or cancel dialog.
            navCrud.SettingsFunc = CommandSaveSetting;
        }

        /// <summary>
        /// Yes serializes the current filter state and stores it as the default under the screen's
        /// key, No deletes the stored default, and Cancel does nothing. It always returns false.
        /// </summary>
        bool CommandSaveSetting()
        {
            ErrorWindow.Result lsmsg = MessageHelper.Show("Do you want to Save ?", "",
                MsgBoxBtnType.YesNoCancel);
            if (lsmsg == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
                // The keys written here are the ones Assignsetting reads back.
                IDictionary<string, string> lstFlip = new Dictionary<string, string>();
                lstFlip.Add("nchkEntireExch", Helper.ChktoString(nchkEntireExch));
                lstFlip.Add("ccboExchange", ccboExchange.Text);
                lstFlip.Add("nchkMergeMarginAccount", Helper.ChktoString(nchkMergeMarginAccount));
                lstFlip.Add("nchkEntireBr", Helper.ChktoString(nchkEntireBr));
                // Branches are stored as the comma-separated _BranchName. Exchange and product
                // store the editor text, which Assignsetting splits on ';'.
                lstFlip.Add("leBranch", _BranchName);
                lstFlip.Add("nchkIgnoreSpanMargin", Helper.ChktoString(nchkIgnoreSpanMargin));
                lstFlip.Add("nchkIgnoreOffsetEntries", Helper.ChktoString(nchkIgnoreOffsetEntries));
                lstFlip.Add("nchkAgingasperLD", Helper.ChktoString(nchkAgingasperLD));
                lstFlip.Add("nchkProd", Helper.ChktoString(nchkProd));
                lstFlip.Add("ccboProdCat", ccboProdCat.Text);
                // Amount and active-clients entries are written only when their text is not blank.
                if(!string.IsNullOrWhiteSpace(ntxtAmount.Text))
                {
                    lstFlip.Add("ntxtAmount", ntxtAmount.Text);
                }
                lstFlip.Add("ccboDataCriteria", (ccboDataCriteria.Text));
                lstFlip.Add("ccboSegmentSelect", ccboSegmentSelect.Text);
                if (!string.IsNullOrWhiteSpace(ntxtActiveClients.Text))
                {
                    lstFlip.Add("ntxtActiveClients", ntxtActiveClients.Text);
                }
                    lstFlip.Add("ccboFirm", ccboFirm.Text);
                // Saves the local thresholds, which track the spin editors; Assignsetting restores
                // them into _GrdHeader.
                lstFlip.Add("tntotaldays1", Convert.ToString(tnTotaldays1));
                lstFlip.Add("tntotaldays2", Convert.ToString(tnTotaldays2));
                lstFlip.Add("tntotaldays3", Convert.ToString(tnTotaldays3));
                lstFlip.Add("tntotaldays4", Convert.ToString(tnTotaldays4));
                lstFlip.Add("tntotaldays5", Convert.ToString(tnTotaldays5));
                lstFlip.Add("tntotaldays6", Convert.ToString(tnTotaldays6));
                lstFlip.Add("tntotaldays7", Convert.ToString(tnTotaldays7));
                lstFlip.Add("tntotaldays8", Convert.ToString(tnTotaldays8));
                lstFlip.Add("tntotaldays9", Convert.ToString(tnTotaldays9));
                lstFlip.Add("tntotaldays10", Convert.ToString(tnTotaldays10));
                lstFlip.Add("tntotaldays11", Convert.ToString(tnTotaldays11));
                lstFlip.Add("tntotaldays12", Convert.ToString(tnTotaldays12));
               
                lstFlip.Add("savesetting", Convert.ToString(true));
                // Serializes the map and sends it under the same key the constructor uses to load
                // master details.
                byte[] loResult = ServerSerialization.Client.Serialize(lstFlip);
                CommonAsyncMethods obj = new CommonAsyncMethods();
                obj.SaveDefSetting("DebtorsCre2125", loResult);
                IsLoading = false;

            }
            else if (lsmsg == ErrorWindow.Result.No)
            {
                CommonAsyncMethods obj = new CommonAsyncMethods();
                obj.DeleteeDefSetting("DebtorsCre2125");
            }
            return false;
        }
        /// <summary>
        /// Restores a saved filter state. Check-box values either go to the loaded editors or wait
        /// in flags, the multi-select editors are cleared and re-selected by code, and the
        /// thresholds go into the grid header.
        /// </summary>
        void Assignsetting(IDictionary<string, string> loDic)
        {
            string lccboExchange = Helper.getDicVal(loDic, "ccboExchange");
            var values = lccboExchange.Split(';');

            // A null check edit means its Loaded handler has not run yet, so the value is parked
            // in lbnchkEntireExchange for that handler to apply.
            if (nchkEntireExch!=null)
                   Helper.getDicCheckEdit(loDic, "nchkEntireExch", nchkEntireExch);
            else
                lbnchkEntireExchange = Convert.ToBoolean(Helper.getDicVal(loDic, "nchkEntireExch").ToLower());

            // For a saved "A;B", every exchange is first unselected, then the items whose trimmed
            // CODE equals "A" or "B" are selected. Codes with no matching item are ignored.
            string lccboExchange1 = Helper.getDicVal(loDic, "ccboExchange");
            values = lccboExchange1.Split(';');
            // Split always returns at least one element, so this clearing step always runs.
            if (values != null && values.Length > 0)

            {

                foreach (getExchangemaster item in ccboExchange.ItemsSource as List<getExchangemaster>)

                    ccboExchange.SelectedItems.Remove(item);

            }

            foreach (string item in values)

            {

                getExchangemaster emp = (ccboExchange.ItemsSource as List<getExchangemaster>).Where(x => x.CODE.Trim() == item.Trim()).FirstOrDefault();

                if (emp != null)

                    ccboExchange.SelectedItems.Add(emp);

            }


            // Branch codes are stored comma-separated, unlike the ';' used for the other editors.
            string lccboBranch = Helper.getDicVal(loDic, "leBranch");
            values = lccboBranch.Split(',');

            if (nchkEntireBr != null)
                Helper.getDicCheckEdit(loDic, "nchkEntireBr", nchkEntireBr);
            else
                lbnchkEntireBr = Convert.ToBoolean(Helper.getDicVal(loDic, "nchkEntireBr").ToLower());



            string lccboBranch1 = Helper.getDicVal(loDic, "leBranch");
            values = lccboBranch1.Split(',');
            if (values != null && values.Length > 0)

            {

                foreach (GetBranchMaster item in leBranch.ItemsSource as List<GetBranchMaster>)

                    leBranch.SelectedItems.Remove(item);

            }

            foreach (string item in values)

            {

                // Looks the code up in _listBranch and sets NSelect on the match, which feeds the
                // editor text built below.
                GetBranchMaster emp = _listBranch.Where(x => x.BRANCHCODE.Trim() == item.Trim()).FirstOrDefault();

                if (emp != null)
                    emp.NSelect = true;

                if (emp != null)
                    leBranch.SelectedItems.Add(emp);

            }

            // The displayed text lists every branch with NSelect set. For example, NSelect on B1
            // and B3 gives "B1,B3".
            leBranch.Text = string.Join(",", (leBranch.ItemsSource as List<GetBranchMaster>).Where(x => x.NSelect).Select(y => y.BRANCHCODE));

            // Products follow the same pattern as exchanges, matched on trimmed
            // CPRODUCTDESCRIPTION.
            string lccboProd = Helper.getDicVal(loDic, "ccboProdCat");
            values = lccboProd.Split(';');

            if (nchkProd != null)
                Helper.getDicCheckEdit(loDic, "nchkProd", nchkProd);
            else
                lbnchkProd = Convert.ToBoolean(Helper.getDicVal(loDic, "nchkProd").ToLower());
           
            

            string lccboProd1 = Helper.getDicVal(loDic, "ccboProdCat");
            values = lccboProd1.Split(';');
            if (values != null && values.Length > 0)

            {

                foreach (GetProductMaster item in ccboProdCat.ItemsSource as List<GetProductMaster>)

                    ccboProdCat.SelectedItems.Remove(item);

            }

            foreach (string item in values)

            {

                GetProductMaster emp = (ccboProdCat.ItemsSource as List<GetProductMaster>).Where(x => x.CPRODUCTDESCRIPTION.Trim() == item.Trim()).FirstOrDefault();

                if (emp != null)

                    ccboProdCat.SelectedItems.Add(emp);
            }

            // The remaining check boxes and text editors are restored directly, since they exist
            // from InitializeComponent.
            Helper.getDicCheckEdit(loDic, "nchkMergeMarginAccount", nchkMergeMarginAccount);
            Helper.getDicCheckEdit(loDic, "nchkIgnoreSpanMargin", nchkIgnoreSpanMargin);
            Helper.getDicCheckEdit(loDic, "nchkIgnoreOffsetEntries", nchkIgnoreOffsetEntries);
            Helper.getDicCheckEdit(loDic, "nchkAgingasperLD", nchkAgingasperLD);
            Helper.getDicTextEdit(loDic, "ntxtAmount", ntxtAmount);
            Helper.getDicTextEdit(loDic, "ntxtActiveClients", ntxtActiveClients);

            // Firms are split on ';' and matched on trimmed CUSERFIRMCODE after all firms are
            // unselected.
            string lccboFirm = Helper.getDicVal(loDic, "ccboFirm");
            values = lccboFirm.Split(';');
            if (values != null && values.Length > 0)

            {

                foreach (GetFirmMaster item in ccboFirm.ItemsSource as List<GetFirmMaster>)

                    ccboFirm.SelectedItems.Remove(item);

            }

            foreach (string item in values)

            {

                GetFirmMaster emp = (ccboFirm.ItemsSource as List<GetFirmMaster>).Where(x => x.CUSERFIRMCODE.Trim() == item.Trim()).FirstOrDefault();

                if (emp != null)
                    ccboFirm.SelectedItems.Add(emp);
            }
            
            Helper.getDicTextEdit(loDic, "ccboDataCriteria", ccboDataCriteria);
            Helper.getDicTextEdit(loDic, "ccboSegmentSelect", ccboSegmentSelect);
            // Thresholds are written to _GrdHeader for display only; the local tnTotaldays fields
            // used in requests keep following the spin editors.
            _GrdHeader.tnTotaldays1 = Convert.ToInt16(Helper.getDicVal(loDic, "tntotaldays1"));
            _GrdHeader.tnTotaldays2 = Convert.ToInt16(Helper.getDicVal(loDic, "tntotaldays2"));
            _GrdHeader.tnTotaldays3 = Convert.ToInt16(Helper.getDicVal(loDic, "tntotaldays3"));
            _GrdHeader.tnTotaldays4 = Convert.ToInt32(Helper.getDicVal(loDic, "tntotaldays4"));
            _GrdHeader.tnTotaldays5 = Convert.ToInt32(Helper.getDicVal(loDic, "tntotaldays5"));
            _GrdHeader.tnTotaldays6 = Convert.ToInt32(Helper.getDicVal(loDic, "tntotaldays6"));
            _GrdHeader.tnTotaldays7 = Convert.ToInt32(Helper.getDicVal(loDic, "tntotaldays7"));
            _GrdHeader.tnTotaldays8 = Convert.ToInt32(Helper.getDicVal(loDic, "tntotaldays8"));
            _GrdHeader.tnTotaldays9 = Convert.ToInt32(Helper.getDicVal(loDic, "tntotaldays9"));
            _GrdHeader.tnTotaldays10 = Convert.ToInt32(Helper.getDicVal(loDic, "tntotaldays10"));
            _GrdHeader.tnTotaldays11 = Convert.ToInt32(Helper.getDicVal(loDic, "tntotaldays11"));
            _GrdHeader.tnTotaldays12 = Convert.ToInt32(Helper.getDicVal(loDic, "tntotaldays12"));
            //---- to not disrupt the grid header ----
            ChangeHeaderTL = true;
            grdDebtCredtAnalysisNORBENO.DataContext = null;
            ChangeHeaderTL = false;
            grdDebtCredtAnalysisNORBENO.DataContext = _GrdHeader;
            // The DisableCtrl entry is not among the keys CommandSaveSetting writes. When it
            // converts to true, controls are disabled except the date, data criteria and segment
            // editors, and the exchange, branch and product editors are turned off explicitly.
            var isChecked = Convert.ToBoolean(Helper.getDicVal(loDic, "DisableCtrl"));
            BaseControl.DisableCtrl(this, isChecked, "brDebtorsCre2125", "dtxtFinDate,ccboDataCriteria,ccboSegmentSelect");
            ccboExchange.IsEnabled = leBranch.IsEnabled = ccboProdCat.IsEnabled = !isChecked;

        }
        #endregion

        #region common

        /// <summary>
        /// Opens the shortcut-key help panel.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with the three toolbar actions and their key combinations.
        /// </summary>
        void ShortCutBind()
        {
            //--- shortcutkeys ---
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "BULKINTERESTRATEUPDATION" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Maps the three flags to toolbar buttons; the Excel flag drives ButtonType.Print.
        /// </summary>
        void BtnEnableDisable(Boolean Refresh, Boolean Excel, Boolean Save)
        {
            navCrud.EnableButton(ButtonType.Refresh, Refresh);
            navCrud.EnableButton(ButtonType.Print, Excel);
            navCrud.EnableButton(ButtonType.SaveChanges, Save);
        }
        #endregion

        #region Refresh Button Click

        /// <summary>
        /// Validates the filters, builds the condition string and thresholds, and sends the report
        /// request. Any validation failure shows a message and returns before the busy state
        /// starts. "Screen" also clears the grid and the previous zip name.
        /// </summary>
        void RefreshClick(string p_Opt)
        {
            //-----------------
            lcExchFilter = string.Empty;
            lcExchangecode = string.Empty;
            lcProdFilter = string.Empty;
            //-----------------
            int lcProdCode = 0;
            DateTime ldttoDate = DateTime.Now;
            try
            {
                // Reset first, so an early validation return leaves the toolbar actions available.
                lRefreshedClicked = false;
                //----------------------------
                short tnRepoptions = 0;
                //--------------------------------
                if (dtxtFinDate.DisplayText.Length == 8)
                {
                    ldttoDate = DateTime.ParseExact(Helper.year4Dig(dtxtFinDate.DisplayText), "dd/MM/yy", new CultureInfo("en-GB"));
                }
                else
                {
                    ldttoDate = DateTime.ParseExact(Helper.year4Dig(dtxtFinDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                // Financial-year bounds come from the current company's start and end dates,
                // parsed as dd/MM/yyyy.
                DateTime ldtFromDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime ldtToDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                tcDatacriteria = ccboDataCriteria.Text;
                tcDbfalias = string.Empty;
                // Set to 3 when margin accounts are merged, otherwise 1.
                Int16 tcFirm = 0;//BUILT FOR Exchange shared Firm
                int tnOptDate = 0;
                double tnAmount = 0;
                //------------------------added for bank
                if (ntxtActiveClients.DisplayText != "")
                {
                    if (Convert.ToDecimal(ntxtActiveClients.DisplayText) < 0)
                    {
                        MessageHelper.Show("Marking of Clients for Inactive should be above Particular Amount", "Active Client Problem", ntxtActiveClients);
                        return;
                    }
                }
                // A blank amount means 0.
                if (ntxtAmount.DisplayText != "")
                {
                    tnAmount = Convert.ToDouble(ntxtAmount.Text.ToString());
                }
                else
                {
                    tnAmount = 0.0;
                }

                tcBackend = "Oracleyn";
                //-------------Amount filter
                int zeroflagRequired = 0;
                tcMainString = string.Empty;
                tcSubString = string.Empty;
                // The sign rule depends on the criteria. For "Debtors" the amount must be zero or
                // more; for any other criteria it must be zero or less, so another criteria with
                // 500 is rejected.
                if (ccboDataCriteria.Text == "Debtors")
                {
                    if (tnAmount < 0)
                    {
                        MessageHelper.Show("Amount to be Specified should be greater than or Equal to Zero", "Amount Problem", ccboDataCriteria);
                        return;
                    }
                }
                else
                {
                    if (tnAmount > 0)
                    {
                        MessageHelper.Show("Amount to be Specified should be Less than or Equal to Zero", "Amount Problem", ccboDataCriteria);
                        return;
                    }
                }
                //------------------------------------
                if (nchkMergeMarginAccount.IsChecked == true)
                {
                    tcFirm = 3;
                }
                else
                {
                    tcFirm = 1;
                }
                //--------------------------------branch filter
                if (nchkEntireBr.IsChecked == false)
                {
                    if (string.IsNullOrEmpty(_BranchName))
                    {
                        MessageHelper.Show("Please Select Branch to Retrieve Data", "Branch Problem", leBranch);
                        return;
                    }
                    _BranchCode = leBranch.ItemsSource as List<GetBranchMaster>;
                    tcMainString = " and ( Ledger.Branchcode= '";
                    tcMainString += _BranchName.Replace("'", "''").Replace(",", "' or Ledger.Branchcode= '");
                    tcMainString += "' )";
                }
                //-----------------------------
                if (nchkEntireExch.IsChecked == false)
                {
                    if (ccboExchange.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Exchange to Retrieve Data", "Exchange Problem", ccboExchange);
                        return;
                    }
                    //-------------------------------------
                    lcExchFilter = " and ( ";

                    IList values1 = ccboExchange.SelectedItems;
                    for (int i = 0; i <= values1.Count - 1; i++)
                    {
                        getExchangemaster item = (getExchangemaster)values1[i];
                        lcExchangecode = (item).CODE.ToString().Trim();
                        lcExchFilter = lcExchFilter + " Ledger.Exchange='" + lcExchangecode.Replace("'", "''") + "' or";

                    }
                    //------------to remove last or in exch filter
                    if (lcExchFilter.Length > 2) lcExchFilter = lcExchFilter.Substring(0, lcExchFilter.Length - 3);
                    lcExchFilter = lcExchFilter + ")";
                    //--------------------------
                    tcMainString = tcMainString + lcExchFilter;
                    //-----------------------------
                }
                //-------------------------------
                if (nchkIgnoreSpanMargin.IsChecked == true)
                {
                    tcMainString = tcMainString + " and Ledger.Vcnumber>=0 and Ledger.Vcnumber<1000 ";
                }
                //--------------------------------segment filter
                string lcBShr = "FU";
                if (ccboSegmentSelect.Text != "Both Segment")
                {

                    if (ccboSegmentSelect.Text == "Cash Segment")
                    {

                        tcMainString = tcMainString + " and Ledger.Booktype!= '" + lcBShr + "'";
                    }
                    else
                    {
                        tcMainString = tcMainString + " and Ledger.Booktype='" + lcBShr + "'";
                    }
                }

                // Unlike the exchange and branch boxes, a checked product box means "filter by the
                // chosen products". Product codes are numeric and go in unquoted, with the
                // trailing " or" cut as for exchanges.
                if (nchkProd.IsChecked == true)
                {
                    if (ccboProdCat.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Product to Retrieve Data", "Product Problem", ccboProdCat);
                        return;
                    }
                    lcProdFilter = " and ( ";
                    IList values = ccboProdCat.SelectedItems;
                    for (int i = 0; i <= values.Count - 1; i++)
                    {
                        GetProductMaster item = (GetProductMaster)values[i];
                        lcProdCode = (item).NPRODUCTCODE;
                        lcProdFilter = lcProdFilter + " Ledger.nProductcode=" + lcProdCode + " or";

                    }
                    //------------to remove last or in Prod filter
                    if (lcProdFilter.Length > 2) lcProdFilter = lcProdFilter.Substring(0, lcProdFilter.Length - 3);
                    lcProdFilter = lcProdFilter + ")";
                    //--------------------------
                    tcMainString = tcMainString + lcProdFilter;
                    //-----------------------------
                }
                // Excludes entries whose nEntrytype is 3.
                if (nchkIgnoreOffsetEntries.IsChecked == true)
                {
                    tnOptDate = 3;
                    tcMainString = tcMainString + " and Ledger.nEntrytype!=" + tnOptDate + "";
                }
                //-----------------------------------
                short zero = 0;//added for 12 buckets
                // Sent as the bucket flag: 1 when the aging box is checked, 0 otherwise.
                if (nchkAgingasperLD.IsChecked == true)
                {
                    zero = 1;
                }
                else
                {
                    zero = 0;
                }
                //----------------------
                cboFirmSc = ccboFirm.ItemsSource as List<GetFirmMaster>;
                IList values2 = ccboFirm.SelectedItems;
                tcFirmFilter = string.Empty;
                foreach (object item in values2)
                    tcFirmFilter += ((GetFirmMaster)item).CUSERFIRMCODE + ",";

                if (tcFirmFilter != "")
                    tcFirmFilter = tcFirmFilter.Substring(0, tcFirmFilter.Length - 1);
                if (string.IsNullOrWhiteSpace(tcFirmFilter))
                {
                    MessageHelper.Show("Firm Filter cannot left empty", "Firm Problem", ccboFirm);
                    return;
                }
                //--------------
                myFlipper.StartTimer();
                if (p_Opt == "Screen")
                {
                    lcXmlFileName = "";
                    grdDebtCredtAnalysisNORBENO.ItemsSource = null;
                }
                IsLoading = true;
                // Disables the filters and all toolbar buttons while the request runs. Save stays
                // tied to lIsSaveEnabled.
                EnableDisable(false);
                BtnEnableDisable(false, false, lIsSaveEnabled);
                tcActiveClients = ntxtActiveClients.Text;
                // 1 when the include-previous-year box is checked, 0 when it is cleared or unset.
                int lIncludePrevYear = nchkIncPreYear.IsChecked.GetValueOrDefault() ? 1 : 0;
                //--------for colHeader
                tcColHeader = "Client Code|Client Name|Branch Code|Family|Sub Family|Current Balance|Todays Balance|"
                    + lcSpinHead1 + "|" + lcSpinHead2 + "|" + lcSpinHead3 + "|" + lcSpinHead4 + "|" + lcSpinHead5 + "|" + lcSpinHead6 + "| "
                    + lcSpinHead7 + "|" + lcSpinHead8 + "|" + lcSpinHead9 + "|" + lcSpinHead10 + "|" + lcSpinHead11 + "|" + lcSpinHead12 + "|";

                // A new client per request; the completion handler is attached to it before the
                // call.
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                loWebSrv.getDebtCredtAnalysisCompleted += new EventHandler<getDebtCredtAnalysisCompletedEventArgs>(loWebSrv_getDebtCredtAnalysisCompleted);
                loWebSrv.getDebtCredtAnalysisAsync(tnRepoptions, ldttoDate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tcFirm, tnAmount,
                    tcBackend, zeroflagRequired, tcMainString, tcSubString, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8,
                    tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, ldtFromDate,
                    ldtToDate, zero, tcFirmFilter, tcActiveClients, p_Error, tcColHeader, lIncludePrevYear, lcXmlFileName);
                // Set after the async call is issued, and cleared by the completion handler.
                lRefreshedClicked = true;
                //--------------------------
            }
            catch(Exception ex)
            {
                // Re-enables the filters when building or sending the request throws.
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Save Button Click

        /// <summary>
        /// Asks for confirmation, then sends the codes of all visible rows whose NINACTIVE is 1.
        /// The collecting and sending run later in the WorkDone callback, not inside this try
        /// block.
        /// </summary>
        void SaveClick()
        {
            try
            {
                if (!lRefreshedClicked)
                {
                    if (grdDebtCredtAnalysisNORBENO.VisibleRowCount > 0)
                    {
                        // Commits any pending cell edit, so a just-toggled NINACTIVE is in the row
                        // before the cells are read.
                        grvwDebtCredtAgeingNORBENO.CommitEditing();
                        lcString = string.Empty;
                        ConfirmationWindow lw = new ConfirmationWindow("Mark Client Inactive on the basis of Financial Balance ?", "Confirmation Window");
                        lw.WorkDone += (paraFlag) =>
                        {
                            if (paraFlag)
                            {
                                // Only visible rows are read, so rows hidden by a grid filter are
                                // never sent even when flagged.
                                for (int i = 0; i <= grdDebtCredtAnalysisNORBENO.VisibleRowCount - 1; i++)
                                {
                                    if ((grdDebtCredtAnalysisNORBENO.GetCellValue(i, grdDebtCredtAnalysisNORBENO.Columns["NINACTIVE"])).ToString().Trim() == "1")
                                    {
                                        // Rows C1 and C3 flagged give "C1~C3~", upper-cased before
                                        // sending.
                                        lcString = lcString + grdDebtCredtAnalysisNORBENO.GetCellValue(i, grdDebtCredtAnalysisNORBENO.Columns["CCLIENTCODE"])
                                                       + "~";
                                    }
                                }
                                if (!string.IsNullOrEmpty(lcString))
                                {
                                    lcString = lcString.ToUpper();
                                    IsLoading = true;
                                    loWebSrv = ServiceFactory.CreateMISReportsClient();
                                    loWebSrv.DebtCrdtSaveCompleted += new EventHandler<DebtCrdtSaveCompletedEventArgs>(loWebSrv_DebtCrdtSaveCompleted);
                                    // Sends the code list with an empty second argument and no
                                    // user state; the busy state ends in
                                    // loWebSrv_DebtCrdtSaveCompleted.
                                    loWebSrv.DebtCrdtSaveAsync(lcString, "",null);
                                    EnableDisable(false);
                                }
                                else
                                    MessageHelper.Show("Please Select atleast Record to Save Data", "Invalid Data", dtxtFinDate);
                            }
                        };
                        lw.Show();
                    }
                    else
                    {
                        MessageHelper.Show("Data does not exist for the Criteria Specified", "Invalid Data", dtxtFinDate);
                        return;
                    }
                }
            }
            catch(Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region Excel Button Click

        /// <summary>
        /// Downloads the zip named after the last report's CSV, then asks the user to save it.
        /// After the file is written and confirmed, it is opened through
        /// DeCompressor.UnZipFileOpen.
        /// </summary>
        void ExcelClick()
        {
            if (!lRefreshedClicked)
            {
                // Each export makes a new add-on client and attaches a new handler to it.
                loWeb = ServiceFactory.CreateAddonServiceClient();
                loWeb.DownloadFileCompleted += new EventHandler<FenraTo.AddonProxy.DownloadFileCompletedEventArgs>((srv, e) =>
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        ErrorWindow.Result ErrMsg = MessageHelper.Show("Would you Wish To Download the Csv file ?", "Confirmation Window", MsgBoxBtnType.YesNo);
                        if (ErrMsg == ErrorWindow.Result.Yes)
                        {
                            // The dialog proposes the zip name the server returned.
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.Zip";
                            objSFD.Filter = "All files (*.Zip)|*.Zip";
                            objSFD.DefaultFileName = e.Result.ZipName;
                            if (objSFD.ShowDialog() == true)
                            {
                                // Writes the zip bytes to the chosen file; closing the writer also
                                // closes the stream the dialog opened.
                                BinaryWriter bw = new BinaryWriter(objSFD.OpenFile());
                                bw.Write(e.Result.ZipStream);
                                bw.Close();
                                ErrorWindow.Result ErrMsg1 = MessageHelper.Show("Csv file Downloaded Successfully", "Export Done", MsgBoxBtnType.Ok);
                                if (ErrMsg1 == ErrorWindow.Result.Ok)
                                    DeCompressor.UnZipFileOpen(objSFD.FileName);
                            }
                        }
                    }
                });
                loWeb.DownloadFileAsync(CsvFileName + ".zip", null);
            }
        }

        #endregion

        #region Enable Disable

        /// <summary>
        /// Turns the filter editors on or off together. The exchange and branch lists follow only
        /// when their "entire" box is cleared, and the product list only when its box is checked,
        /// so a list locked by its check box stays disabled when the rest are re-enabled.
        /// </summary>
        void EnableDisable(bool p_Opt)
        {
            try
            {
                dtxtFinDate.IsEnabled = p_Opt;
                ntxtAmount.IsEnabled = p_Opt;
                nchkEntireExch.IsEnabled = p_Opt;
                nchkEntireBr.IsEnabled = p_Opt;
                nchkProd.IsEnabled = p_Opt;
                nchkIgnoreSpanMargin.IsEnabled = p_Opt;
                nchkMergeMarginAccount.IsEnabled = p_Opt;
                ccboFirm.IsEnabled = p_Opt;
                nchkIgnoreOffsetEntries.IsEnabled = p_Opt;
                ntxtActiveClients.IsEnabled = p_Opt;
                nchkAgingasperLD.IsEnabled = p_Opt;
                ccboDataCriteria.IsEnabled = p_Opt;
                ccboSegmentSelect.IsEnabled = p_Opt;
                if (nchkEntireExch.IsChecked == false)
                {
                    ccboExchange.IsEnabled = p_Opt;
                }
                if (nchkEntireBr.IsChecked == false)
                {
                    leBranch.IsEnabled = p_Opt;
                }
                if (nchkProd.IsChecked == true)
                {
                    ccboProdCat.IsEnabled = p_Opt;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Events, Spin Header

        /// <summary>
        /// Sets NINACTIVE to 1 on every row of the bound list that is currently visible; rows
        /// hidden by a grid filter keep their value. Resetting ItemsSource to null and back makes
        /// the grid show the changed values.
        /// </summary>
        void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                AgeingAcrossYearlst = grdDebtCredtAnalysisNORBENO.ItemsSource as List<tblDebtCredtAgeing>;
                if (AgeingAcrossYearlst != null)
                {
                    AgeingAcrossYearTemp = new List<tblDebtCredtAgeing>();
                    for (int i = 0; i < grdDebtCredtAnalysisNORBENO.VisibleRowCount; i++)
                    {
                        tblDebtCredtAgeing myObject = grdDebtCredtAnalysisNORBENO.GetRow(i) as tblDebtCredtAgeing;
                        AgeingAcrossYearTemp.Add(myObject);
                    }
                    // Membership is tested with Contains against the snapshot of visible rows.
                    AgeingAcrossYearlst.Select(x => x).ToList().ForEach(y => y.NINACTIVE = AgeingAcrossYearTemp.Contains(y) ? 1 : y.NINACTIVE);
                    grdDebtCredtAnalysisNORBENO.ItemsSource = null;
                    grdDebtCredtAnalysisNORBENO.ItemsSource = AgeingAcrossYearlst;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same as chkSelectAll_Checked, but it clears NINACTIVE to 0 on visible rows only.
        /// </summary>
        void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                AgeingAcrossYearlst = grdDebtCredtAnalysisNORBENO.ItemsSource as List<tblDebtCredtAgeing>;
                if (AgeingAcrossYearlst != null)
                {
                    AgeingAcrossYearTemp = new List<tblDebtCredtAgeing>();
                    for (int i = 0; i < grdDebtCredtAnalysisNORBENO.VisibleRowCount; i++)
                    {
                        tblDebtCredtAgeing myObject = grdDebtCredtAnalysisNORBENO.GetRow(i) as tblDebtCredtAgeing;
                        AgeingAcrossYearTemp.Add(myObject);
                    }
                    AgeingAcrossYearlst.Select(x => x).ToList().ForEach(y => y.NINACTIVE = AgeingAcrossYearTemp.Contains(y) ? 0 : y.NINACTIVE);
                    grdDebtCredtAnalysisNORBENO.ItemsSource = null;
                    grdDebtCredtAnalysisNORBENO.ItemsSource = AgeingAcrossYearlst;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On first load of each spin editor, copies its value into the matching threshold field
        /// and sets the tooltip of the matching column. nSpn1 to nSpn12 map to ColNORBENO13 to
        /// ColNORBENO24; the headers themselves are left to the bound templates.
        /// </summary>
        void nSpn_Loaded(object sender, RoutedEventArgs e)
        {
            try
            {
                MySpin nlse = sender as MySpin;

                // Sets IsTabStop on this control each time a spin editor loads.
                IsTabStop = true;
                switch (nlse.Name)
                {
                    case "nSpn1":
                        tnTotaldays1 = Convert.ToInt16(nlse.Value);
                        lcSpinHead1 = "T - " + nlse.Value.ToString();
                        ColNORBENO13.HeaderToolTip = lcSpinHead1;
                        break;

                    case "nSpn2":
                        tnTotaldays2 = Convert.ToInt16(nlse.Value);
                        lcSpinHead2 = "T - " + nlse.Value.ToString();
                        ColNORBENO14.HeaderToolTip = lcSpinHead2;
                        break;

                    case "nSpn3":
                        tnTotaldays3 = Convert.ToInt16(nlse.Value);
                        lcSpinHead3 = "T - " + nlse.Value.ToString();
                        ColNORBENO15.HeaderToolTip = lcSpinHead3;
                        break;

                    case "nSpn4":
                        tnTotaldays4 = Convert.ToInt16(nlse.Value);
                        lcSpinHead4 = "T - " + nlse.Value.ToString();
                        ColNORBENO16.HeaderToolTip = lcSpinHead4;
                        break;

                    case "nSpn5":
                        tnTotaldays5 = Convert.ToInt16(nlse.Value);
                        lcSpinHead5 = "T - " + nlse.Value.ToString();
                        ColNORBENO17.HeaderToolTip = lcSpinHead5;
                        break;

                    case "nSpn6":
                        tnTotaldays6 = Convert.ToInt16(nlse.Value);
                        lcSpinHead6 = "T - " + nlse.Value.ToString();
                        ColNORBENO18.HeaderToolTip = lcSpinHead6;
                        break;

                    case "nSpn7":
                        tnTotaldays7 = Convert.ToInt16(nlse.Value);
                        lcSpinHead7 = "T - " + nlse.Value.ToString();
                        ColNORBENO19.HeaderToolTip = lcSpinHead7;
                        break;

                    case "nSpn8":
                        tnTotaldays8 = Convert.ToInt16(nlse.Value);
                        lcSpinHead8 = "T - " + nlse.Value.ToString();
                        ColNORBENO20.HeaderToolTip = lcSpinHead8;
                        break;

                    case "nSpn9":
                        tnTotaldays9 = Convert.ToInt16(nlse.Value);
                        lcSpinHead9 = "T - " + nlse.Value.ToString();
                        ColNORBENO21.HeaderToolTip = lcSpinHead9;
                        break;

                    case "nSpn10":
                        tnTotaldays10 = Convert.ToInt16(nlse.Value);
                        lcSpinHead10 = "T - " + nlse.Value.ToString();
                        ColNORBENO22.HeaderToolTip = lcSpinHead10;
                        break;

                    case "nSpn11":
                        tnTotaldays11 = Convert.ToInt16(nlse.Value);
                        lcSpinHead11 = "T - " + nlse.Value.ToString();
                        ColNORBENO23.HeaderToolTip = lcSpinHead11;
                        break;

                    case "nSpn12":
                        tnTotaldays12 = Convert.ToInt16(nlse.Value);
                        lcSpinHead12 = "T - " + nlse.Value.ToString();
                        ColNORBENO24.HeaderToolTip = lcSpinHead12;
                        break;

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Keeps a spin value between 1 and 365, then updates the matching threshold, column header
        /// and tooltip. While closing it does nothing. A value below 1 is set to 1 silently, except
        /// while ChangeHeaderTL is raised.
        /// </summary>
        void nSpn_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            try
            {
                if (isClosing)
                    return;
                MySpin nlse = sender as MySpin;
                if (!ChangeHeaderTL && Convert.ToInt16(e.NewValue) < 1)
                {
                    nlse.EditValue = 1;
                    e.Handled = true;
                    return;
                }
                // For example, 400 is replaced by 365 and a message is shown; this call then
                // returns without updating the threshold fields.
                if (Convert.ToInt16(e.NewValue) > 365)
                {
                    nlse.EditValue = 365;
                    e.Handled = true;
                    MessageHelper.Show("You cannot enter more than 365 Days", "Days Problem", nlse);
                    return;
                }
                switch (nlse.Name)
                {
                    // Unlike nSpn_Loaded, this also sets the column Header text directly.
                    case "nSpn1":
                        tnTotaldays1 = Convert.ToInt16(nlse.Value);
                        ColNORBENO13.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead1 = "T - " + nlse.Value.ToString();
                        ColNORBENO13.HeaderToolTip = lcSpinHead1;
                        break;

                    case "nSpn2":
                        tnTotaldays2 = Convert.ToInt16(nlse.Value);
                        ColNORBENO14.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead2 = "T - " + nlse.Value.ToString();
                        ColNORBENO14.HeaderToolTip = lcSpinHead2;
                        break;

                    case "nSpn3":
                        tnTotaldays3 = Convert.ToInt16(nlse.Value);
                        ColNORBENO15.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead3 = "T - " + nlse.Value.ToString();
                        ColNORBENO15.HeaderToolTip = lcSpinHead3;
                        break;

                    case "nSpn4":
                        tnTotaldays4 = Convert.ToInt16(nlse.Value);
                        ColNORBENO16.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead4 = "T - " + nlse.Value.ToString();
                        ColNORBENO16.HeaderToolTip = lcSpinHead4;
                        break;

                    case "nSpn5":
                        tnTotaldays5 = Convert.ToInt16(nlse.Value);
                        ColNORBENO17.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead5 = "T - " + nlse.Value.ToString();
                        ColNORBENO17.HeaderToolTip = lcSpinHead5;
                        break;

                    case "nSpn6":
                        tnTotaldays6 = Convert.ToInt16(nlse.Value);
                        ColNORBENO18.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead6 = "T - " + nlse.Value.ToString();
                        ColNORBENO18.HeaderToolTip = lcSpinHead6;
                        break;

                    case "nSpn7":
                        tnTotaldays7 = Convert.ToInt16(nlse.Value);
                        ColNORBENO19.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead7 = "T - " + nlse.Value.ToString();
                        ColNORBENO19.HeaderToolTip = lcSpinHead7;
                        break;

                    case "nSpn8":
                        tnTotaldays8 = Convert.ToInt16(nlse.Value);
                        ColNORBENO20.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead8 = "T - " + nlse.Value.ToString();
                        ColNORBENO20.HeaderToolTip = lcSpinHead8;
                        break;

                    case "nSpn9":
                        tnTotaldays9 = Convert.ToInt16(nlse.Value);
                        ColNORBENO21.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead9 = "T - " + nlse.Value.ToString();
                        ColNORBENO21.HeaderToolTip = lcSpinHead9;
                        break;

                    case "nSpn10":
                        tnTotaldays10 = Convert.ToInt16(nlse.Value);
                        ColNORBENO22.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead10 = "T - " + nlse.Value.ToString();
                        ColNORBENO22.HeaderToolTip = lcSpinHead10;
                        break;

                    case "nSpn11":
                        tnTotaldays11 = Convert.ToInt16(nlse.Value);
                        ColNORBENO23.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead11 = "T - " + nlse.Value.ToString();
                        ColNORBENO23.HeaderToolTip = lcSpinHead11;
                        break;

                    case "nSpn12":
                        tnTotaldays12 = Convert.ToInt16(nlse.Value);
                        ColNORBENO24.Header = "T - " + (nlse.Value).ToString();
                        lcSpinHead12 = "T - " + nlse.Value.ToString();
                        ColNORBENO24.HeaderToolTip = lcSpinHead12;
                        break;

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Built for bank

        /// <summary>
        /// Flags a negative active-clients amount as invalid input in the editor; the same rule is
        /// checked again in RefreshClick.
        /// </summary>
        void ntxtActiveClients_Validate(object sender, ValidationEventArgs e)
        {
            try
            {
                if (Convert.ToDecimal(e.Value) < 0)
                {
                    e.IsValid = false;
                    e.ErrorContent = "Marking of Clients for Inactive should be above Particular Amount";
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Space opens the exchange drop-down.
        /// </summary>
        void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            try 
            { 
              if (e.Key == System.Windows.Input.Key.Space)
            {
                ccboExchange.ShowPopup();
            }
         }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void leBranch_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                leBranch.ShowPopup();
            }
        }

        void ccboProdCat_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                ccboProdCat.ShowPopup();
            }
        }

        /// <summary>
        /// Captures the check edit, applies the value Assignsetting may have parked (true
        /// otherwise), and detaches so this runs only on the first load.
        /// </summary>
        void nchkEntireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireExch = sender as CheckEdit;
            nchkEntireExch.IsChecked = lbnchkEntireExchange;
            nchkEntireExch.Loaded -= new RoutedEventHandler(nchkEntireExchange_Loaded);
        }

        void nchkEntireBranch_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireBr = sender as CheckEdit;
            nchkEntireBr.IsChecked = lbnchkEntireBr;
            nchkEntireBr.Loaded -= new RoutedEventHandler(nchkEntireBranch_Loaded);
        }

        void nchkProduct_Loaded(object sender, RoutedEventArgs e)
        {
            nchkProd = sender as CheckEdit;
            nchkProd.IsChecked = lbnchkProd;
            nchkProd.Loaded -= new RoutedEventHandler(nchkProduct_Loaded);
        }

        /// <summary>
        /// Checking "entire exchange" disables the exchange list.
        /// </summary>
        void nchkEntireExch_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireExch.IsChecked == true)
            {
                ccboExchange.IsEnabled = false;
            }
        }

        /// <summary>
        /// Checking "entire branch" disables the branch list.
        /// </summary>
        void nchkEntireBranch_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireBr.IsChecked == true)
            {
                leBranch.IsEnabled = false;
            }
        }

        /// <summary>
        /// Reversed sense: checking the product box enables the product list.
        /// </summary>
        void nchkProduct_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkProd.IsChecked == true)
            {
                ccboProdCat.IsEnabled = true;
            }
        }

        /// <summary>
        /// Clearing "entire exchange" enables the exchange list so exchanges can be picked.
        /// </summary>
        void nchkEntireExch_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireExch.IsChecked == false)
            {
                ccboExchange.IsEnabled = true;
            }
        }

        /// <summary>
        /// Clearing "entire branch" enables the branch list.
        /// </summary>
        void nchkEntireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireBr.IsChecked == false)
            {
                leBranch.IsEnabled = true;
            }
        }

        /// <summary>
        /// Clearing the product box disables the product list.
        /// </summary>
        void nchkProduct_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkProd.IsChecked == false)
            {
                ccboProdCat.IsEnabled = false;
            }
        }

        /// <summary>
        /// After the branch popup closes, DataSelection syncs the selection against _listBranch,
        /// and _BranchName is recomputed for the branch clause and saved settings.
        /// </summary>
        void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leBranchPopupClosed(leBranch, leBranch, _listBranch);
            _BranchName = Helper.BranchCode(leBranch);
            e.Handled = true;
        }
        #endregion
        #region  All Dispose Event and Function

        /// <summary>
        /// Title shown for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "12 Buckets Ageing";
        }

        /// <summary>
        /// Focus starts on the date editor.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return dtxtFinDate;
            }
        }

        /// <summary>
        /// Aborts any service client, detaches handlers, and releases lists, editors and grid
        /// columns. Afterwards the control's fields and content are null, so it cannot be used
        /// again.
        /// </summary>
        public void Dispose()
        {
            // Aborting first stops any pending reply before its handlers are detached.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getMasterDetailsCompleted -= new EventHandler<MISReportProxy.getMasterDetailsCompletedEventArgs>(loWebSrv_getMasterDetailsCompleted);
                loWebSrv.getDebtCredtAnalysisCompleted -= new EventHandler<getDebtCredtAnalysisCompletedEventArgs>(loWebSrv_getDebtCredtAnalysisCompleted);
                loWebSrv.DebtCrdtSaveCompleted -= new EventHandler<DebtCrdtSaveCompletedEventArgs>(loWebSrv_DebtCrdtSaveCompleted);
                loWebSrv = null;
            }
            if (loWeb != null)
            {
                loWeb.Abort();
                loWeb.DownloadFileCompleted += new EventHandler<FenraTo.AddonProxy.DownloadFileCompletedEventArgs>((srv, e) =>
                {
                });
                loWeb = null;
            }

            ntxtActiveClients.Validate -= new ValidateEventHandler(ntxtActiveClients_Validate);
            ccboExchange.KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
            leBranch.KeyDown -= new KeyEventHandler(leBranch_KeyDown);
            ccboProdCat.KeyDown -= new KeyEventHandler(ccboProdCat_KeyDown);
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);

            p_Error  = null;
            lcXmlFileName  = null;
            CsvFileName  = null;
            //------------------for spin
            tnTotaldays1 = 0;
            tnTotaldays2 = 0;
            tnTotaldays3 = 0;
            tnTotaldays4 = 0;
            tnTotaldays5 = 0;
            tnTotaldays6 = 0;
            tnTotaldays7 = 0;
            tnTotaldays8 = 0;
            tnTotaldays9 = 0;
            tnTotaldays10 = 0;
            tnTotaldays11 = 0;
            tnTotaldays12 = 0;
            //-----------------------------
            lcSpinHead1  = null;
            lcSpinHead2  = null;
            lcSpinHead3  = null;
            lcSpinHead4  = null;
            lcSpinHead5  = null;
            lcSpinHead6  = null;
            lcSpinHead7  = null;
            lcSpinHead8  = null;
            lcSpinHead9  = null;
            lcSpinHead10  = null;
            lcSpinHead11  = null;
            lcSpinHead12  = null;

            tcColHeader  = null;

            _BranchName  = null;

            lcExchFilter  = null;
            lcExchangecode  = null;
            lcProdFilter  = null;

            tcDatacriteria  = null;
            tcDbfalias  = null;

            tcMainString  = null;
            tcSubString  = null;
            tcBackend  = null;
            tcFirmFilter  = null;
            tcActiveClients  = null;
            lcString  = null;

            // Clear empties the same list objects the editors and grid were bound to, before the
            // references are dropped.
            if (AgeingAcrossYearlst != null)
                AgeingAcrossYearlst.Clear();
            AgeingAcrossYearlst = null;
            if (_listBranch != null)
                _listBranch.Clear();
            _listBranch = null;
            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            nchkEntireExch = null;
            nchkEntireBr = null;
            nchkProd = null;
            if (_BranchCode != null)
                _BranchCode.Clear(); ;
            _BranchCode = null;
            if (cboFirmSc != null)
                cboFirmSc.Clear();
            cboFirmSc = null;
            _GrdHeader = null;
            if (AgeingAcrossYearTemp != null)
                AgeingAcrossYearTemp.Clear();
            AgeingAcrossYearTemp = null;
            objSFD = null;

            if (mContainer != null)
                mContainer.Clear();
            mContainer = null;
            if (_listExchange != null)
                _listExchange.Clear();
            _listExchange = null;
            if (_listProduct != null)
                _listProduct.Clear();
            _listProduct = null;
            if (_listFirm != null)
                _listFirm.Clear();
            _listFirm = null;
            if (FillDebtCredt != null)
                FillDebtCredt.Clear();
            FillDebtCredt = null;
            LayoutRoot = null;
            // Unbinds each multi-select editor before dropping the reference.
            if (ccboExchange != null)
            {
                ccboExchange.DataContext = null;
                ccboExchange.ItemsSource = null;
                ccboExchange.DisplayMember = null;
                ccboExchange.ValueMember = null;
                ccboExchange = null;
            }
            // The branch lookup is cleared only when its inner grid control exists.
            if (leBranch != null && ((DevExpress.Xpf.Grid.LookUp.LookUpEdit)leBranch).GetGridControl() != null)
            {
                leBranch.ItemsSource = null;
                ((DevExpress.Xpf.Grid.LookUp.LookUpEdit)leBranch).GetGridControl().Columns.Clear();
                leBranch = null;
            }
            if (ccboProdCat != null)
            {
                ccboProdCat.DataContext = null;
                ccboProdCat.ItemsSource = null;
                ccboProdCat.DisplayMember = null;
                ccboProdCat.ValueMember = null;
                ccboProdCat = null;
            }
            if (ccboDataCriteria != null)
            {
                ccboDataCriteria.DataContext = null;
                ccboDataCriteria.ItemsSource = null;
                ccboDataCriteria = null;
            }
            if (ccboSegmentSelect != null)
            {
                ccboSegmentSelect.DataContext = null;
                ccboSegmentSelect.ItemsSource = null;
                ccboSegmentSelect = null;
            }
            if (ccboFirm != null)
            {
                ccboFirm.DataContext = null;
                ccboFirm.ItemsSource = null;
                ccboFirm.DisplayMember = null;
                ccboFirm.ValueMember = null;
                ccboFirm = null;
            }
            // Drops edit settings and header templates of the later bucket columns, clears
            // summaries and columns, and unbinds the grid.
            if (grdDebtCredtAnalysisNORBENO != null)
            {
                ColNORBENO19.EditSettings = ColNORBENO20.EditSettings = ColNORBENO21.EditSettings = ColNORBENO22.EditSettings = ColNORBENO23.EditSettings = null;
                ColNORBENO19.HeaderTemplate = ColNORBENO20.HeaderTemplate = ColNORBENO21.HeaderTemplate = ColNORBENO22.HeaderTemplate = ColNORBENO23.HeaderTemplate = ColNORBENO24.HeaderTemplate = null;
                ColNORBENO19 = ColNORBENO20 = ColNORBENO21 = ColNORBENO22 = ColNORBENO23 = ColNORBENO24 = null;
                grdDebtCredtAnalysisNORBENO.DataContext = null;
                grdDebtCredtAnalysisNORBENO.TotalSummary.Clear();
                grdDebtCredtAnalysisNORBENO.GroupSummary.Clear();
                grdDebtCredtAnalysisNORBENO.ItemsSource = null;
                grdDebtCredtAnalysisNORBENO.Columns.Clear();
                grdDebtCredtAnalysisNORBENO = null;
                grvwDebtCredtAgeingNORBENO = null;
            }
            this.DataContext = null;
            this.Content = null;
        }
        #endregion
    }
}
