/*
 * Loads the settlement rows for a transaction date, lets the user select rows and set per-row
 * brokerage, sub-brokerage posting and subscription options, checks them, and sends them to the
 * Quanevo data service to generate bill data either row by row or in one global call. At
 * construction FillCombo requests the narration and series lists and the saved settings. Leaving
 * the date field calls CallSettlementDetails, whose reply fills _listBillDataGenerationEntity,
 * merges saved settings through AssignSavedBillData and binds the grid. Refresh (RefreshClick) may
 * first request contract numbers, then starts either the global call or the ValidateAllControls
 * chain, which validates one row per service reply. ProcessComp restores the screen once no row
 * reads "Processing......" and CreateTabs then opens the chosen verification tabs. The grid's
 * focused row handle and lnRowHandle are used as positions in the shared row list, and the
 * objQuanevo field is reassigned for each new service call.
 */
using AppControls;
using FenraTo.MainReport.TransactionBook;
using FenraTo.MasterProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using FenraTo.QuanevoData.BrokerageDetails;
using FenraTo.MISReports;
using System.Reflection;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Editors;
using FenraTo.Master.GeneralMaster;
using FenraTo.DayToDay;
using FenraTo.QuanevoData;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors.Validation;
namespace FenraTo.QueryData.ScripwiseDetails {
    /// <summary>
    /// This is the code behind for BillDataGenerationScreen window
    /// </summary>
    public partial class BillDataGenerationScreen : AppControls.BaseControl, IBaseControl {
        #region Private variables
        /// <summary>
        /// Holds which lookup field last took focus: "LEVEL1" to "LEVEL4" or "SCode".
        /// frmSearch_SearchDone reads it to decide which code and name pair of the focused row
        /// receives the account picked in the search window. It stays set after the field loses
        /// focus.
        /// </summary>
        public string ControlHasFocus { get; set; }
        /// <summary>
        /// True while the saved-settings request comes from FillCombo at load, so
        /// objQuanevo_getSavedSettlementsCompleted only stores the list. BrowseClick sets it false,
        /// so the same handler also opens the browse tab.
        /// </summary>
        private bool IsWhileLoading { get; set; }

        /// <summary>
        /// Report client created in CreateTabs for the "Client Details" tab. Its completion handler
        /// detaches itself through this field.
        /// </summary>
        private MyServiceClient mReport = null;
        /// <summary>
        /// Narration rows from the selection-details reply, bound to both narration lookups. Until
        /// that reply arrives the field is null.
        /// </summary>
        private List<Model.getNarrationmaster> _listNarration = null;
        /// <summary>
        /// Series rows from the same reply. They feed the default series codes, the JV lookup in
        /// chkEnablePosting_Checked and the month/day checks in Validate_JVDate. The field is null
        /// until that reply arrives.
        /// </summary>
        private List<Model.getSeriesmaster> _listSeries = null;
        /// <summary>
        /// Overwritten by every client-info reply, both from the search window (SearchClick) and
        /// from the single-code lookups in GetClinetName.
        /// </summary>
        private List<Model.getClientlisttable> _listClient = null;
        /// <summary>
        /// The grid's rows. The settlement reply replaces the whole list, and most handlers index
        /// it with dgvSettlement.FocusedRowHandle or lnRowHandle, so those values are used directly
        /// as list positions.
        /// </summary>
        private List<Model.BillDataGenerationEntity> _listBillDataGenerationEntity = null;
        /// <summary>
        /// Saved per-exchange settings. SaveClick keeps at most one entry per ExchangeName and
        /// BookType pair, and the service replies from save and from getSavedSettlements replace
        /// the list.
        /// </summary>
        private List<Model.BillDataGenerationEntity> _listSavedEntity = null;
        /// <summary>
        /// Account search window for the level and subscription code fields. It is created once in
        /// the constructor, and a pick hides it instead of closing it so it can be shown again.
        /// </summary>
        private LDSearchWindow frmSearch = null;
        /// <summary>
        /// Blank entity bound to LayoutRoot when there are no rows, so the detail panel binds to
        /// default values and not to null.
        /// </summary>
        private Model.BillDataGenerationEntity _objBillDataGenerationEntity = null;
        /// <summary>
        /// Shared SearchBox. It is used for the browse grid and is also replaced by
        /// SearchColumnGenerator when building the account-search columns.
        /// </summary>
        private SearchBox mSearchBox = null;
        /// <summary>
        /// Checkboxes inside templates, captured by their Loaded handlers. Each stays null until
        /// its control has loaded, which is why every use checks for null first.
        /// </summary>
        private CheckEdit chkbilldataOpt, chkSubchg, chkenableposting;
      
        /// <summary>
        /// Separate search window for picking the TDS account of the focused row (navCrudOK_Click).
        /// </summary>
        private LDSearchWindow mSearchAcBox = new LDSearchWindow();

        /// <summary>
        /// Every call site creates a fresh service client and stores it here. Completion handlers
        /// that unsubscribe through this field therefore detach from whichever client the field
        /// holds at that moment.
        /// </summary>
        private QuanevoDataServiceClient objQuanevo = null;
        /// <summary>
        /// Last user-state string handed to ExecuteProceduresCompleted, in the form
        /// "exchange-group-settlement".
        /// </summary>
        private string _SettlementDetails;
        /// <summary>
        /// Row last edited in the grid or last focused, taken in TableView_CellValueChanged and
        /// dgcSettlement_FocusedRowChanged.
        /// </summary>
        private Model.BillDataGenerationEntity BillDataSelectedRow;
        private NotesPrefixMaster objNotesPrefixMaster = null;
        private SettalmentMaster objSettleMaster = null;
        private MasterServiceClient mClient = null;
        private BaseDXWindow frmWindow = null;
        /// <summary>
        /// Position of the current row in _listBillDataGenerationEntity, copied from the row's
        /// nRowHandle. The checkbox handlers of the detail panel act on the row at this position.
        /// </summary>
        private int lnRowHandle = 0;
        private bool BillDataGenComp = false;
        /// <summary>
        /// Set false while a contract-number request is pending and back to true in its completion
        /// handler.
        /// </summary>
        private bool ContrGenComp = true;
        private BrokerageTally objBrokerageTally = null;
        /// <summary>
        /// Report screens opened as tabs by CreateTabs for the STT, stamp and client margin
        /// options.
        /// </summary>
        private TransactionBook objsttver = null, objstampver = null, objcliver = null;
        private ExciseTaxPayable loClientDet = null;
        private Delchk objDelchk = null;
        /// <summary>
        /// Flags passed to the constructor. Each one gates a single report tab in CreateTabs; when
        /// a flag is false, that option is ignored even if it is chosen in cboOptionCriteria.
        /// </summary>
        private bool brBrokerageD347 = false, brSystemSupp2402 = false,
            brVallanWise306 = false, brSystemSupp2859 = false, brSystemSupp2427 = false,
            brDelBrokChe550 = false;
        #endregion Private variables
        #region Constructor
        /// <summary>
        /// The steps run in a fixed order. The XAML is built first so the named controls exist. The
        /// lists are created before any handler can read them. The toolbar delegates and search
        /// window are wired next, and FillCombo then starts the asynchronous loads. The option list
        /// is filled last and fully selected, so by default every report whose flag is set is
        /// opened after generation.
        /// </summary>
        public BillDataGenerationScreen(bool brBrokerageD347 = false, bool brSystemSupp2402 = false,
            bool brVallanWise306 = false, bool brSystemSupp2859 = false,
            bool brSystemSupp2427 = false, bool brDelBrokChe550 = false)
        {
            InitializeComponent();
            this.brBrokerageD347 = brBrokerageD347;
            this.brSystemSupp2402 = brSystemSupp2402;
            this.brVallanWise306 = brVallanWise306;
            this.brSystemSupp2859 = brSystemSupp2859;
            this.brSystemSupp2427 = brSystemSupp2427;
            this.brDelBrokChe550 = brDelBrokChe550;
            ShortCutBind();
            _CurrActionControl = ButCrud;
            // Empty lists, so handlers that check Count do not hit null before the first
            // settlement reply.
            _listClient = new List<getClientlisttable>();
            _listBillDataGenerationEntity = new List<Model.BillDataGenerationEntity>();
            _listSavedEntity = new List<BillDataGenerationEntity>();

            // Picking a series in the lookup sets the JV number of the focused row (see
            // cboSeries_SelectedIndexChangedHandler).
            this.cboSeries.SelectedIndexChangedHandler += new LookupEditSeriesMaster.SeriesLookupEditRowSelected(cboSeries_SelectedIndexChangedHandler);

            // Both narration lookups copy their four narration lines into the focused row, one
            // into the subscription fields and the other into the sub-brokerage fields.
            this.cboSubscriptionNarrCode.SelectedIndexChangedHandler += new AppControls.UserControls.LookupEditNarrationMaster.NarrLookupEditRowSelected(cboSubscriptionNarrCode_SelectedIndexChangedHandler);
            this.cboNarration.SelectedIndexChangedHandler += new AppControls.UserControls.LookupEditNarrationMaster.NarrLookupEditRowSelected(cboNarration_SelectedIndexChangedHandler);
            ButtonFunc();
            // The Close button starts disabled; a level or S-code field enables it on focus and
            // disables it again on losing focus.
            ButCrud.EnableButton(ButtonType.Close, false);
            frmSearch = new LDSearchWindow();
            // Closing the search window re-attaches SearchDone so the handler stays subscribed
            // once.
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            this.frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            // Starts the lookup and saved-settings requests and sets the default panel state.
            FillCombo();
            this.cboOptionCriteria.ItemsSource = new List<tbllds>() {
                new tbllds() { STr1 = "Brokerage Tally" },
                new tbllds() { STr1 = "STT Verification" },
                new tbllds() { STr1 = "Obligation verification" },
                new tbllds() { STr1 = "Stamp Charges Verification" },
                new tbllds() { STr1 = "Delivery Brokerage checklist" },
                new tbllds() { STr1 = "client margin verification" },
                new tbllds() { STr1 = "Client Details" },
                new tbllds() { STr1 = "Contract_QR code" }
            };
            // All eight report options start selected; CreateTabs tests the combined text with
            // Contains.
            this.cboOptionCriteria.SelectAllItems();

        }
        #endregion Constructor

        #region Events as Methods
        #region Controls events
        /// <summary>
        /// Handles both states of the global-processing box by reading IsChecked. When checked,
        /// every row is selected, all per-row option switches are enabled, per-row ProceeBillData
        /// is cleared, and the Select column is locked so the global call covers the whole list.
        /// When unchecked, the Select column is unlocked and ProceeGlobalBillData is cleared on
        /// every row, but the rows stay selected.
        /// </summary>
        private void chkProceeGlobalBillData_Checked(object sender, RoutedEventArgs e)
        {
            if (chkProceeGlobalBillData.IsChecked.Value)
            {
                for (int pos = 0; pos < _listBillDataGenerationEntity.Count; pos++)
                {
                    _listBillDataGenerationEntity[pos].SelectExchange = true;
                    _listBillDataGenerationEntity[pos].EnableBillDataOption = true;
                    _listBillDataGenerationEntity[pos].EnableRunDelBrok = true;
                    _listBillDataGenerationEntity[pos].EnableRunCarryForBrok = true;
                    _listBillDataGenerationEntity[pos].EnableRunOptWriteBrok = true;
                    _listBillDataGenerationEntity[pos].EnableNewGuideLines = true;
                    _listBillDataGenerationEntity[pos].EnableRunOneSideBrok = true;
                    _listBillDataGenerationEntity[pos].EnableRunMinBrok = true;
                    _listBillDataGenerationEntity[pos].SubscriptionEnable1 = true;
                    _listBillDataGenerationEntity[pos].PostingEnable1 = true;
                    _listBillDataGenerationEntity[pos].ProceeGlobalBillData = true;
                    _listBillDataGenerationEntity[pos].ProceeBillData = false;
                    // These control settings repeat on every pass with the same values, so they
                    // take effect once; they run only when the list has at least one row.
                    chkRunTurnBrok.IsEnabled = true;
                    if (chkbilldataOpt != null)
                        if (!chkbilldataOpt.IsEnabled)
                        {
                            chkbilldataOpt.IsEnabled = true;
                            chkbilldataOpt.IsChecked = false;
                        }
                    chkProceeBillData.IsEnabled = true;
                    gcPostingEnable.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                // Reassigning ItemsSource makes the grid show the flags just changed on the
                // entities.
                gridSettlement.ItemsSource = _listBillDataGenerationEntity;
                gcSelect.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                gcSelect.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                _listBillDataGenerationEntity.ForEach(x => x.ProceeGlobalBillData = false);
            }
        }

        /// <summary>
        /// Opens a master screen in a new tab when the double-clicked row's status contains one of
        /// two known messages. The row's exchange, book type and settlement are passed so the
        /// master screen opens on that record. Rows with any other status do nothing.
        /// </summary>
        private void dgvSettlement_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            if (gridSettlement.IsValidRowHandle(dgvSettlement.FocusedRowHandle))
            {
                Model.BillDataGenerationEntity _objBillDataGenerationEntity = (Model.BillDataGenerationEntity)gridSettlement.SelectedItem;
                if (_objBillDataGenerationEntity.RowStatus.Contains("Bill Prefix not specified in the Master"))
                {
                    objNotesPrefixMaster = new NotesPrefixMaster(frmWindow, this, _objBillDataGenerationEntity.ExchangeName,
                        _objBillDataGenerationEntity.BookType, _objBillDataGenerationEntity.Settlement, true);
                    this.AddTabItem(objNotesPrefixMaster, string.Format("Bill Prefix Master"));
                }
                else if (_objBillDataGenerationEntity.RowStatus.Contains("Settlement in Settlement Details does not exist"))
                {
                    objSettleMaster = new SettalmentMaster(frmWindow, this, _objBillDataGenerationEntity.ExchangeName,
                        _objBillDataGenerationEntity.BookType, _objBillDataGenerationEntity.Settlement, true);
                    this.AddTabItem(objSettleMaster, string.Format("Settlement Master"));
                }
            }
        }
        private void frmWindow_Closed(object sender, EventArgs e)
        {
            frmWindow = null;
        }
        #region Search Events and Methods
        /// <summary>
        /// On a confirmed pick, copies the chosen client's OOWNCODE and FIBSACCT into the code and
        /// name pair of the focused row that matches ControlHasFocus. For example, "LEVEL3" fills
        /// LevelCode3 and LevelName3. The window is hidden and not closed so frmSearch can be shown
        /// again. Errors are logged, not shown.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (frmSearch.GridControl.IsValidRowHandle(frmSearch.TableView.FocusedRowHandle))
                    {
                        Model.getClientlisttable _Get = frmSearch.GridControl.SelectedItem as Model.getClientlisttable;
                        if (_Get != null)
                        {
                            frmSearch.Hide();
                            if (ControlHasFocus == "LEVEL1")
                            {
                                // The grid's focused row handle is used directly as the list
                                // index.
                                _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelCode1 = _Get.OOWNCODE;
                                _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelName1 = _Get.FIBSACCT;
                            }
                            if (ControlHasFocus == "LEVEL2")
                            {
                                _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelCode2 = _Get.OOWNCODE;
                                _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelName2 = _Get.FIBSACCT;
                            }
                            if (ControlHasFocus == "LEVEL3")
                            {
                                _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelCode3 = _Get.OOWNCODE;
                                _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelName3 = _Get.FIBSACCT;
                            }
                            if (ControlHasFocus == "LEVEL4")
                            {
                                _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelCode4 = _Get.OOWNCODE;
                                _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelName4 = _Get.FIBSACCT;
                            }
                            if (ControlHasFocus == "SCode")
                            {
                                _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].SubscriptionCode = _Get.OOWNCODE;
                                _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].SubscriptionSeriesName = _Get.FIBSACCT;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Removing before adding leaves SearchDone attached exactly once, however many times the
        /// window has been closed.
        /// </summary>
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                this.frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                this.frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion Search Events and Methods

        /// <summary>
        /// Copies the four narration lines of the chosen narration record into the focused row's
        /// sub-brokerage narration fields. A null selection, or an empty row list, leaves the row
        /// unchanged.
        /// </summary>
        private void cboNarration_SelectedIndexChangedHandler(object SelectedRecordNo)
        {
            try
            {
                getNarrationmaster recNo = (Model.getNarrationmaster)SelectedRecordNo;
                if (recNo != null && _listBillDataGenerationEntity.Count > 0)
                {
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].Narration1 = recNo.NARRATION1;
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].Narration2 = recNo.NARRATION2;
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].Narration3 = recNo.NARRATION3;
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].Narration4 = recNo.NARRATION4;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same as the narration handler above, but fills the subscription narration fields
        /// SubNARRATION1 to SubNARRATION4.
        /// </summary>
        private void cboSubscriptionNarrCode_SelectedIndexChangedHandler(object SelectedRecordNo)
        {
            try
            {
                getNarrationmaster recNo = (Model.getNarrationmaster)SelectedRecordNo;
                if (recNo != null && _listBillDataGenerationEntity.Count > 0)
                {
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].SubNARRATION1 = recNo.NARRATION1;
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].SubNARRATION2 = recNo.NARRATION2;
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].SubNARRATION3 = recNo.NARRATION3;
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].SubNARRATION4 = recNo.NARRATION4;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Proposes the next JV number from the chosen series, and only for a focused row that has
        /// posting enabled. For example, a LASTSERIESNO of 41 gives Number 42. If the focused row
        /// handle is negative, or posting is off, nothing changes.
        /// </summary>
        private void cboSeries_SelectedIndexChangedHandler(object SelectedRecordNo)
        {
            try
            {
                Model.getSeriesmaster recNo = (Model.getSeriesmaster)SelectedRecordNo;
                if (recNo != null && _listBillDataGenerationEntity.Count > 0 && dgvSettlement.FocusedRowHandle >= 0)
                {
                    if (_listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].PostingEnable)
                        _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].Number = Convert.ToInt32(recNo.LASTSERIESNO) + 1;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When the bound LevelCode1 has a value, its client name is looked up asynchronously from
        /// the typed text. When the code is empty, the shown name is cleared right away. Either way
        /// the Close button enabled on focus is turned off.
        /// </summary>
        private void txtLevel1_LostFocus(object sender, RoutedEventArgs e)
        {
            if (gridSettlement.IsValidRowHandle(dgvSettlement.FocusedRowHandle))
            {
                if (_listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelCode1 != null)
                {
                    // Builds the filter " and Oowncode='code' " with quotes doubled by SqlSafe; 3
                    // is the same lookup mode the search window uses.
                    GetClinetName(" and Oowncode='" + SqlSafe(txtLevel1.Text) + "' ", 3, "LevelCode1", _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle]);
                    ButCrud.EnableButton(ButtonType.Close, false);
                }
                else
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelName1 = string.Empty;
            }
        }

        /// <summary>
        /// Level 2 version of txtLevel1_LostFocus; only LevelName2 is filled or cleared.
        /// </summary>
        private void txtLevel2_LostFocus(object sender, RoutedEventArgs e)
        {
            if (gridSettlement.IsValidRowHandle(dgvSettlement.FocusedRowHandle))
            {
                if (_listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelCode2 != null)
                {
                    GetClinetName(" and Oowncode='" + SqlSafe(txtLevel2.Text) + "' ", 3, "LevelCode2", _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle]);
                    ButCrud.EnableButton(ButtonType.Close, false);
                }
                else
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelName2 = string.Empty;
            }
        }

        /// <summary>
        /// Level 3 version of txtLevel1_LostFocus; only LevelName3 is filled or cleared.
        /// </summary>
        private void txtLevel3_LostFocus(object sender, RoutedEventArgs e)
        {
            if (gridSettlement.IsValidRowHandle(dgvSettlement.FocusedRowHandle))
            {
                if (_listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelCode3 != null)
                {
                    GetClinetName(" and Oowncode='" + SqlSafe(txtLevel3.Text) + "' ", 3, "LevelCode3", _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle]);
                    ButCrud.EnableButton(ButtonType.Close, false);
                }
                else
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelName3 = string.Empty;
            }
        }

        /// <summary>
        /// Level 4 version of txtLevel1_LostFocus; only LevelName4 is filled or cleared.
        /// </summary>
        private void txtLevel4_LostFocus(object sender, RoutedEventArgs e)
        {
            if (gridSettlement.IsValidRowHandle(dgvSettlement.FocusedRowHandle))
            {
                if (_listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelCode4 != null)
                {
                    GetClinetName(" and Oowncode='" + SqlSafe(txtLevel4.Text) + "' ", 3, "LevelCode4", _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle]);
                    ButCrud.EnableButton(ButtonType.Close, false);
                }
                else
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].LevelName4 = string.Empty;
            }
        }

        /// <summary>
        /// Subscription-code version: the looked-up name goes into SubscriptionSeriesName, and that
        /// name is cleared when SubscriptionCode is null.
        /// </summary>
        private void txtSCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (gridSettlement.IsValidRowHandle(dgvSettlement.FocusedRowHandle))
            {
                if (_listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].SubscriptionCode != null)
                {
                    GetClinetName(" and Oowncode='" + SqlSafe(txtSCode.Text) + "' ", 3, "SCode", _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle]);
                    ButCrud.EnableButton(ButtonType.Close, false);
                }
                else
                    _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].SubscriptionSeriesName = string.Empty;
            }
        }

        /// <summary>
        /// Builds three AND clauses on the given table alias: exchange, then group when
        /// GroupColumnName is set (otherwise book type), then settlement. For example, alias
        /// Autojventry with exchange X, group G and settlement 5 gives " and
        /// Autojventry.Exchcode='X'  and Autojventry.Egroup='G'  and Autojventry.Vallan='5' ". The
        /// exchange clause is always present, so the result is never empty.
        /// </summary>
        private string CreateFliterString(QueryParam _QueryParam, Model.BillDataGenerationEntity o)
        {
            string stringFilter = "";
            stringFilter = string.Format(" and {0}.{1}='{2}' ", _QueryParam.TableAlias, _QueryParam.ExchangeColumnName, o.ExchangeName);

            if (_QueryParam.GroupColumnName != null)
                stringFilter = stringFilter + string.Format(" and {0}.{1}='{2}' ", _QueryParam.TableAlias, _QueryParam.GroupColumnName, o.GroupCode);
            else
                stringFilter = stringFilter + string.Format(" and {0}.{1}='{2}' ", _QueryParam.TableAlias, _QueryParam.BookTypeColumnName, o.BookType);
            stringFilter = stringFilter + string.Format(" and {0}.{1}='{2}' ", _QueryParam.TableAlias, _QueryParam.SettleColumnName, o.Settlement);

            return stringFilter;
        }

        /// <summary>
        /// Turns on the bill-data option for the row at lnRowHandle and ticks the one-side,
        /// turnover and minimum brokerage boxes. For rows whose GroupCode is not "FU", delivery
        /// brokerage is also ticked and carry-forward cleared; for "FU" rows, option-writer
        /// brokerage is ticked instead. The row position comes from the last focus or cell change.
        /// </summary>
        private void chkBillDataOption_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                _listBillDataGenerationEntity[Convert.ToInt32(lnRowHandle)].BillDataOption = true;
                chkRunOneSideBrok.IsChecked = true;
                chkRunTurnBrok.IsChecked = true;
                chkRunMinBrok.IsChecked = true;
                if (_listBillDataGenerationEntity[Convert.ToInt32(lnRowHandle)].GroupCode != "FU")
                {
                    chkRunDelBrok.IsChecked = true;
                    chkRunCarryForBrok.IsChecked = false;
                }
                else
                    chkRunOptWriteBrok.IsChecked = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the row's bill-data option and all six brokerage boxes together, whatever the
        /// group code.
        /// </summary>
        private void chkBillDataOption_Unchecked(object sender, RoutedEventArgs e)
        {
            _listBillDataGenerationEntity[Convert.ToInt32(lnRowHandle)].BillDataOption = false;
            chkRunOneSideBrok.IsChecked = chkRunDelBrok.IsChecked = chkRunTurnBrok.IsChecked = false;
            chkRunOptWriteBrok.IsChecked = chkRunCarryForBrok.IsChecked = chkRunMinBrok.IsChecked = false;
        }

        /// <summary>
        /// When posting is switched on, looks for an existing auto JV for the row's exchange, group
        /// and settlement. If one exists, its number, date and series are copied in and those three
        /// fields are locked so they match the JV already made. If none exists, the number is reset
        /// to 0, the date to now, a default series is chosen, and the fields are unlocked for
        /// entry.
        /// </summary>
        private void chkEnablePosting_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Takes the row position from the selected item first, because the box can be
                // ticked before focus-change events have updated lnRowHandle.
                if (((DevExpress.Xpf.Grid.DataControlBase)gridSettlement).SelectedItem != null)
                    lnRowHandle = Convert.ToInt32((((DevExpress.Xpf.Grid.DataControlBase)gridSettlement).SelectedItem as Model.BillDataGenerationEntity).nRowHandle);
                List<Model.JVNumberEntry> listJVNumberEntry = new List<JVNumberEntry>();
                QueryParam _QueryParam = new QueryParam()
                {
                    TableAlias = "Autojventry",
                    ExchangeColumnName = "Exchcode",
                    GroupColumnName = "Egroup",
                    SettleColumnName = "Vallan"
                };

                string _FilterString = CreateFliterString(_QueryParam, _listBillDataGenerationEntity[lnRowHandle]);
                if (_FilterString.Trim().Length > 0)
                {
                    QuanevoDataServiceClient objService = ServiceFactory.CreateQuanevoDataClient();
                    objService.getJVDetailsCompleted += (src, e1) =>
                    {
                        if (DeCompressor.ErrorHandle(e1.Error)
                        && DeCompressor.Execute<List<Model.JVNumberEntry>>(e1.Result, out listJVNumberEntry))
                        {
                            if (listJVNumberEntry.Count > 0)
                            {
                                _listBillDataGenerationEntity[lnRowHandle].Number = listJVNumberEntry[0].Number;
                                _listBillDataGenerationEntity[lnRowHandle].SubBrokDate = listJVNumberEntry[0].JVDate;
                                // The series code is read from JVNumber starting at index 2 for
                                // five characters, so the number must be at least seven characters
                                // long. First() then needs a series with that code in _listSeries.
                                var strSeriesCode = listJVNumberEntry[0].JVNumber.Substring(2, 5);
                                List<getSeriesmaster> _listSerivesMaster = _listSeries.Where(p => p.SERIESCODE.Equals(strSeriesCode.Trim())).ToList();
                                cboSeries.SelectedItem = _listSerivesMaster.First();
                                txtNumber.IsEnabled = false;
                                dtSubBrok.IsEnabled = false;
                                cboSeries.IsEnabled = false;
                            }
                            else
                            {
                                _listBillDataGenerationEntity[lnRowHandle].Number = 0;
                                _listBillDataGenerationEntity[lnRowHandle].SubBrokDate = System.DateTime.Now;
                                // A series the user already picked is kept; the first series is
                                // used only when none is selected.
                                if (cboSeries.SelectedItem == null)
                                    cboSeries.SelectedItem = _listSeries.First();
                                if (!txtNumber.IsEnabled)
                                {
                                    txtNumber.IsEnabled = true;
                                    dtSubBrok.IsEnabled = true;
                                    cboSeries.IsEnabled = true;
                                }
                            }
                        }
                    };
                    objService.getJVDetailsAsync(CreateFliterString(_QueryParam, _listBillDataGenerationEntity[lnRowHandle]), false);
                }
                else
                {
                    _listBillDataGenerationEntity[lnRowHandle].Number = 0;
                    _listBillDataGenerationEntity[lnRowHandle].SubBrokDate = System.DateTime.Now;
                    if (cboSeries.SelectedItem == null)
                        cboSeries.SelectedItem = _listSeries.First();
                    if (!txtNumber.IsEnabled)
                    {
                        txtNumber.IsEnabled = true;
                        dtSubBrok.IsEnabled = true;
                        cboSeries.IsEnabled = true;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reloads the settlement rows only when the date really changed, and not while focus is
        /// still inside the date editor. With rows loaded, the request is sent only if no row's
        /// FromDate equals the chosen date: keeping the same day sends nothing. With an empty grid,
        /// the request is always sent. Dispose also detaches this method from the editor's Validate
        /// event.
        /// </summary>
        private void dtTransaction_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (dtTransaction != null && !dtTransaction.IsKeyboardFocusWithin)
                    if (gridSettlement != null)
                        if (gridSettlement.VisibleRowCount > 0)
                        {
                            var _svl = (List<Model.BillDataGenerationEntity>)gridSettlement.ItemsSource;
                            if (_svl.Count > 0)
                            {
                                var _List = _svl.Where(p => p.FromDate.Equals(dtTransaction.DateTime.Date)).Count();
                                if (_List == 0)
                                {
                                    CallSettlementDetails();
                                }
                            }
                        }
                        else
                            CallSettlementDetails();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #region TableView events
        /// <summary>
        /// Fires after a grid cell is committed and makes that row current. A change in the posting
        /// column sets whether the debit and credit posting-date columns can be edited. A change in
        /// the Select column switches all per-row option flags for that row and the shared detail
        /// checkboxes on or off; turning selection off also clears FinPostingEnable.
        /// </summary>
        private void TableView_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                BillDataSelectedRow = (e.Row as Model.BillDataGenerationEntity);
                lnRowHandle = Convert.ToInt32(BillDataSelectedRow.nRowHandle);
                if (e.Column.Name == "gcPostingEnable")
                {
                    if (System.Convert.ToBoolean(e.Value))
                    {
                        gcDrPosting.AllowEditing = gcCrPosting.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    else
                    {
                        gcDrPosting.AllowEditing = gcCrPosting.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                }

                if (e.Column.Name == "gcSelect")
                {
                    if (System.Convert.ToBoolean(e.Value))
                    {
                        _listBillDataGenerationEntity[lnRowHandle].EnableBillDataOption = true;
                        _listBillDataGenerationEntity[lnRowHandle].EnableRunDelBrok = true;
                        _listBillDataGenerationEntity[lnRowHandle].EnableRunCarryForBrok = true;
                        _listBillDataGenerationEntity[lnRowHandle].EnableRunOptWriteBrok = true;
                        _listBillDataGenerationEntity[lnRowHandle].EnableNewGuideLines = true;
                        _listBillDataGenerationEntity[lnRowHandle].EnableRunOneSideBrok = true;
                        _listBillDataGenerationEntity[lnRowHandle].EnableRunMinBrok = true;
                        _listBillDataGenerationEntity[lnRowHandle].SubscriptionEnable1 = true;
                        _listBillDataGenerationEntity[lnRowHandle].PostingEnable1 = true;
                        // For rows whose operation is "FC" or "XO", selecting the row also ticks
                        // delivery brokerage.
                        if (_listBillDataGenerationEntity[lnRowHandle]._ExchangeOperation == "FC" ||
                            _listBillDataGenerationEntity[lnRowHandle]._ExchangeOperation == "XO")
                        {
                            chkRunDelBrok.IsChecked = true;
                        }
                        chkRunTurnBrok.IsEnabled = true;
                        if (chkbilldataOpt != null)
                            if (!chkbilldataOpt.IsEnabled)
                            {
                                chkbilldataOpt.IsEnabled = true;
                                chkbilldataOpt.IsChecked = false;
                            }

                        chkProceeBillData.IsEnabled = true;
                        gcPostingEnable.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    else
                    {
                        _listBillDataGenerationEntity[lnRowHandle].EnableBillDataOption = false;
                        _listBillDataGenerationEntity[lnRowHandle].EnableRunDelBrok = false;
                        _listBillDataGenerationEntity[lnRowHandle].EnableRunCarryForBrok = false;
                        _listBillDataGenerationEntity[lnRowHandle].EnableRunOptWriteBrok = false;
                        _listBillDataGenerationEntity[lnRowHandle].EnableNewGuideLines = false;
                        _listBillDataGenerationEntity[lnRowHandle].EnableRunOneSideBrok = false;
                        _listBillDataGenerationEntity[lnRowHandle].EnableRunMinBrok = false;
                        _listBillDataGenerationEntity[lnRowHandle].SubscriptionEnable1 = false;
                        _listBillDataGenerationEntity[lnRowHandle].PostingEnable1 = false;
                        _listBillDataGenerationEntity[lnRowHandle].FinPostingEnable = false;
                        // The detail-panel checkboxes are shared by all rows, so unselecting one
                        // row disables them until a selected row takes focus.
                        chkRunTurnBrok.IsEnabled = false;
                        if (chkbilldataOpt != null)
                            chkbilldataOpt.IsEnabled = false;
                        chkProceeBillData.IsEnabled = false;
                        gcPostingEnable.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Enables the delivery-brokerage box while a cell is being edited, for rows whose
        /// operation is "FC" or "XO" and that are already selected. It reads lnRowHandle as set by
        /// the last focus or cell change, not the row being edited.
        /// </summary>
        private void TableView_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if ((_listBillDataGenerationEntity[Convert.ToInt32(lnRowHandle)]._ExchangeOperation == "FC" ||
                _listBillDataGenerationEntity[Convert.ToInt32(lnRowHandle)]._ExchangeOperation == "XO") &&
                _listBillDataGenerationEntity[Convert.ToInt32(lnRowHandle)].SelectExchange)
            {
                chkRunDelBrok.IsEnabled = true;
            }
        }

        /// <summary>
        /// Syncs the detail panel with the newly focused row. It sets lnRowHandle, fills missing
        /// series codes with the first series, and binds LayoutRoot to the row. It then runs
        /// ValidateFormControls on every selected row that is not yet "Bill Generated", which can
        /// mark rows, move focus and show message boxes. Finally it sets the editability of the
        /// posting and option controls from the row's Select and posting cells.
        /// </summary>
        private void dgcSettlement_FocusedRowChanged(object sender, DevExpress.Xpf.Grid.FocusedRowChangedEventArgs e)
        {
            try
            {
                BillDataSelectedRow = gridSettlement.SelectedItem as Model.BillDataGenerationEntity;
                if (BillDataSelectedRow != null)
                    lnRowHandle = Convert.ToInt32(BillDataSelectedRow.nRowHandle);
                if (gridSettlement.IsValidRowHandle(dgvSettlement.FocusedRowHandle)
                    && _listSeries != null
                    && _listBillDataGenerationEntity != null && _listBillDataGenerationEntity.Count > 0 && lnRowHandle >= 0)
                {
                    // Both the sub-brokerage and subscription series default to the first series,
                    // but only when they are still null; a saved choice is kept.
                    if (_listSeries != null && _listSeries.Count > 0 && _listBillDataGenerationEntity[lnRowHandle].SeriesCode == null)
                    {
                        _listBillDataGenerationEntity[lnRowHandle].SeriesCode = _listSeries[0].SERIESCODE;
                    }
                    if (_listSeries != null && _listSeries.Count > 0 && _listBillDataGenerationEntity[lnRowHandle].SubscriptionSeriesCode == null)
                    {
                        _listBillDataGenerationEntity[lnRowHandle].SubscriptionSeriesCode = _listSeries[0].SERIESCODE;
                    }
                    LayoutRoot.DataContext = _listBillDataGenerationEntity[lnRowHandle];

                    var lcReg = _listBillDataGenerationEntity.Count(n => n.SelectExchange.Equals(true));
                    if (lcReg > 0)
                    {
                        var listOfRecordSelected = _listBillDataGenerationEntity.Where(p => p.SelectExchange.Equals(true)).ToList();
                        foreach (var item in listOfRecordSelected)
                        {
                            if (item.RowStatus != "Bill Generated")
                                ValidateFormControls(item);
                        }
                    }

                    // lnRowHandle is passed to GetCellValue as a grid row handle, so grid and list
                    // positions are treated as the same.
                    if (!System.Convert.ToBoolean(gridSettlement.GetCellValue(lnRowHandle, gcPostingEnable)))
                    {
                        gcDrPosting.AllowEditing = gcCrPosting.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                    {
                        gcDrPosting.AllowEditing = gcCrPosting.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }

                    if (!System.Convert.ToBoolean(gridSettlement.GetCellValue(lnRowHandle, gcSelect)))
                    {
                        gcPostingEnable.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        chkRunTurnBrok.IsEnabled = false;
                        if (chkbilldataOpt != null)
                        {
                            chkbilldataOpt.IsEnabled = false;
                            chkbilldataOpt.IsChecked = false;
                        }
                        chkProceeBillData.IsEnabled = false;
                    }
                    else if (System.Convert.ToBoolean(gridSettlement.GetCellValue(lnRowHandle, gcSelect)))
                    {
                        gcPostingEnable.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        chkRunTurnBrok.IsEnabled = true;
                        if (chkbilldataOpt != null)
                            if (!chkbilldataOpt.IsEnabled)
                                chkbilldataOpt.IsEnabled = true;

                        chkProceeBillData.IsEnabled = true;
                    }
                }
            }
            catch (Exception ex)
            {
                // The log message adds the row position and the list size to help trace bad-index
                // errors.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message + " - " + lnRowHandle + " - " + _listBillDataGenerationEntity.Count, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion TableView events

        /// <summary>
        /// Captures the bill-data checkbox from its template and detaches the handler, so only the
        /// first instance loaded is kept.
        /// </summary>
        private void chkBillDataOption_Loaded(object sender, RoutedEventArgs e)
        {
            chkbilldataOpt = sender as CheckEdit;
            chkbilldataOpt.Loaded -= chkBillDataOption_Loaded;
        }

        /// <summary>
        /// Captures the subscription-charges box. It is disabled when there are no rows, when no
        /// row is selected, or when any row is still "Processing......"; otherwise its state is
        /// left alone. The handler then detaches so later reloads of the template do not run this
        /// again.
        /// </summary>
        private void chkSubscriptionCharges_Loaded(object sender, RoutedEventArgs e)
        {
            chkSubchg = sender as CheckEdit;
            if (_listBillDataGenerationEntity.Count == 0)
                chkSubchg.IsEnabled = false;
            else
            {
                var lcReg = _listBillDataGenerationEntity.Where(p => p.SelectExchange.Equals(true)).Count();
                if (lcReg == 0)
                    chkSubchg.IsEnabled = false;
                else
                {
                    lcReg = _listBillDataGenerationEntity.Where(p => p.RowStatus.Equals("Processing......")).Count();
                    if (lcReg > 0)
                        chkSubchg.IsEnabled = false;
                }
            }
            chkSubchg.Loaded -= chkSubscriptionCharges_Loaded;
        }

        /// <summary>
        /// Same rules as chkSubscriptionCharges_Loaded, applied to the enable-posting box.
        /// </summary>
        private void chkEnablePosting_Loaded(object sender, RoutedEventArgs e)
        {
            chkenableposting = sender as CheckEdit;
            if (_listBillDataGenerationEntity.Count == 0)
                chkenableposting.IsEnabled = false;
            else
            {
                var lcReg = _listBillDataGenerationEntity.Where(p => p.SelectExchange.Equals(true)).Count();
                if (lcReg == 0)
                    chkenableposting.IsEnabled = false;
                else
                {
                    lcReg = _listBillDataGenerationEntity.Where(p => p.RowStatus.Equals("Processing......")).Count();
                    if (lcReg > 0)
                        chkenableposting.IsEnabled = false;
                }
            }
            chkenableposting.Loaded -= chkEnablePosting_Loaded;
        }
        #endregion Controls events
        #region SearchWindow events
        /// <summary>
        /// Turns the clicked letter button of the search window into a client filter scoped to the
        /// current firm. "Refresh" and "All" give the firm filter only. "0-9" keeps names whose
        /// first character's ASCII code is below 65 or above 90, which is anything outside A–Z. Any
        /// other button, for example "B", adds " AND Ldfibs.FIBSACCT like 'B%' ". "Confirm" sends
        /// no request.
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string SearchString = string.Empty;
                string btnName = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                if (btnName != "Confirm")
                {
                    if (btnName.ToUpperInvariant() == "REFRESH") btnName = "All";
                    if (btnName == "All")
                        SearchString = " AND Ldfibs.FIRMNUMBER ='" + CurrentCompany.Firmnumber + "'";
                    else if (btnName == "0-9")
                        SearchString = " AND (ascii(substr(Ldfibs.FIBSACCT, 1,1)) < 65 or ascii(substr(Ldfibs.FIBSACCT, 1,1)) > 90) AND Ldfibs.FIRMNUMBER ='" + CurrentCompany.Firmnumber + "'";
                    else
                        SearchString = " AND Ldfibs.FIBSACCT like '" + btnName + "%' AND Ldfibs.FIRMNUMBER ='" + CurrentCompany.Firmnumber + "'";
                    SearchClick(SearchString);
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds the search columns, shows the loading panel and requests clients with the given
        /// filter in mode 3. The reply is sorted by name before being shown. The loading panel is
        /// hidden inside the success branch of the reply.
        /// </summary>
        private void SearchClick(string p_Filter)
        {
            GridColumnGenerator();
            frmSearch.GridControl.ShowLoadingPanel = true;
            QuanevoDataServiceClient objService = ServiceFactory.CreateQuanevoDataClient();
            objService.getClientInfoCompleted += (srv, e) =>
            {
                if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<Model.getClientlisttable>>(e.Result, out _listClient))
                {
                    var OrderByItems = _listClient.OrderBy(p => p.FIBSACCT);
                    frmSearch.ItemsSource = OrderByItems.ToList();
                    frmSearch.GridControl.ShowLoadingPanel = false;
                }
            };
            objService.getClientInfoAsync(p_Filter, 3, false);
        }

        /// <summary>
        /// Records that level 1 has focus and enables the Close button, but only when the field is
        /// enabled and rows exist; frmSearch_SearchDone uses the recorded value.
        /// </summary>
        private void txtLevel1_GotFocus(object sender, RoutedEventArgs e)
        {
            if (txtLevel1.IsEnabled & _listBillDataGenerationEntity.Count > 0)
            {
                ButCrud.EnableButton(ButtonType.Close, true);
                ControlHasFocus = "LEVEL1";
            }
        }

        /// <summary>
        /// Level 2 focus; sets ControlHasFocus to "LEVEL2" under the same conditions as level 1.
        /// </summary>
        private void txtLevel2_GotFocus(object sender, RoutedEventArgs e)
        {
            if (txtLevel2.IsEnabled & _listBillDataGenerationEntity.Count > 0)
            {
                ButCrud.EnableButton(ButtonType.Close, true);
                ControlHasFocus = "LEVEL2";
            }
        }

        /// <summary>
        /// Level 3 focus; sets ControlHasFocus to "LEVEL3".
        /// </summary>
        private void txtLevel3_GotFocus(object sender, RoutedEventArgs e)
        {
            if (txtLevel3.IsEnabled & _listBillDataGenerationEntity.Count > 0)
            {
                ButCrud.EnableButton(ButtonType.Close, true);
                ControlHasFocus = "LEVEL3";
            }
        }

        /// <summary>
        /// Level 4 focus; sets ControlHasFocus to "LEVEL4".
        /// </summary>
        private void txtLevel4_GotFocus(object sender, RoutedEventArgs e)
        {
            if (txtLevel4.IsEnabled & _listBillDataGenerationEntity.Count > 0)
            {
                ButCrud.EnableButton(ButtonType.Close, true);
                ControlHasFocus = "LEVEL4";
            }
        }

        /// <summary>
        /// Subscription-code focus; sets ControlHasFocus to "SCode" so a search pick fills
        /// SubscriptionCode and SubscriptionSeriesName.
        /// </summary>
        private void txtSCode_GotFocus(object sender, RoutedEventArgs e)
        {
            if (txtSCode.IsEnabled & _listBillDataGenerationEntity.Count > 0)
            {
                ButCrud.EnableButton(ButtonType.Close, true);
                ControlHasFocus = "SCode";
            }
        }


        #endregion SearchWindow events



        #endregion Events as Methods

        #region Methods
        /// <summary>
        /// Binds the toolbar's Search, Browse, Save, Refresh and Info buttons to this screen's
        /// methods. Each delegate returns true whatever the method did, so the toolbar gets no
        /// failure signal.
        /// </summary>
        private void ButtonFunc()
        {
            ButCrud.SearchFunc = new Func<bool>(
            () =>
            {
                SearchClick();
                return true;
            });

            ButCrud.BrowseFunc = new Func<bool>(
            () =>
            {
                BrowseClick(); return true;
            });

            ButCrud.SaveFunc = new Func<bool>(
            () =>
            {
                SaveClick();
                return true;
            });
            ButCrud.RefreshFunc = new Func<bool>(
                () =>
                {
                    RefreshClick();
                    return true;
                });
            ButCrud.InfoFunc = new Func<bool>(
            () =>
            {
                InfoClick();
                return true;
            });
        }
        #region ShortCut Methods
        /// <summary>
        /// Asks the base control to show the shortcut-key panel filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Fills the shortcut panel with four rows: caption, key combination and description. The
        /// Save and Refresh rows also carry an STr4 value that is passed to FillGrid with the rest.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstInfo = new List<tbllds>();
            lstInfo.Add(new tbllds()
            {
                STr1 = "Search",
                STr2 = "Alt + C",
                STr3 = "Search"
            });
            lstInfo.Add(new tbllds()
            {
                STr1 = "Browse",
                STr2 = "Alt + B",
                STr3 = "Browse Data"
            });
            lstInfo.Add(new tbllds()
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data",
                STr4 = "BILLCOMPLETEGENERATION"
            });
            lstInfo.Add(new tbllds()
            {
                STr1 = "Refresh",
                STr2 = "Alt + R",
                STr3 = "Refresh Data",
                STr4 = "ONLINEMASTERCHANGE"
            });
            ShortcutKeyInfo.FillGrid(lstInfo, true);

        }
        #endregion ShortCut Methods
        #region Browse Methods
        /// <summary>
        /// Opens the browse view of saved settings. IsWhileLoading is set false so the reply
        /// handler adds the browse tab. The grid options are set here, while the reply is still
        /// pending.
        /// </summary>
        private void BrowseClick()
        {
            mSearchBox = new SearchBox();
            CreateBrowseWindow();
            IsWhileLoading = false;
            IsLoading = true;

            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            objQuanevo.getSavedSettlementsCompleted += new EventHandler<getSavedSettlementsCompletedEventArgs>(objQuanevo_getSavedSettlementsCompleted);
            objQuanevo.getSavedSettlementsAsync(false);
            mSearchBox.KeepPosition = false;
            mSearchBox.HorizontalAlignment = HorizontalAlignment.Center;
            mSearchBox.VerticalAlignment = VerticalAlignment.Center;
            mSearchBox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
            mSearchBox.GridView.AllowEditing = false;
            mSearchBox.GridControl.View.AllowEditing = false;
        }

        #endregion Browse Methods

        #region Refresh Methods
        /// <summary>
        /// Runs generation for the selected rows, taken in OrderFlag order. It locks the date and
        /// Refresh button and starts the busy indicator. It may first request contract numbers,
        /// then either sends all rows in one global call or marks each row "Processing......" and
        /// starts the row-by-row chain. With no row selected, nothing happens.
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                List<Model.BillDataGenerationEntity> _GenerateBillEntity = _listBillDataGenerationEntity.Where(p => p.SelectExchange.Equals(true)).
                                                                    OrderBy(x => x.OrderFlag).ToList();
                if (_GenerateBillEntity.Count > 0)
                {
                    dtTransaction.IsEnabled = false;
                    myFlipper.StartTimer();
                    ButCrud.EnableButton(ButtonType.Refresh, false);
                    // Contract numbers are requested only when the first row in OrderFlag order
                    // asks for them and global processing is off. Only rows that pass
                    // ValidateFormControls are sent, and failing rows show their messages now.
                    if (_GenerateBillEntity[0].GenComContNo && !chkProceeGlobalBillData.IsChecked.Value)
                    {
                        List<BillDataGenerationEntity> listBillDataGenerationComContEntity = new List<BillDataGenerationEntity>();
                        foreach (var item in _GenerateBillEntity)
                        {
                            if (ValidateFormControls(item))
                            {
                                // Each outgoing row carries the application's licence value and
                                // the current Helper.MyCondition string.
                                item._gcLicval = Convert.ToString(((App)System.Windows.Application.Current).lcLicVal);
                                item.myCondition = Helper.MyCondition();
                                listBillDataGenerationComContEntity.Add(item);
                            }
                        }
                        if (listBillDataGenerationComContEntity.Count > 0)
                        {
                            // Runs in parallel with the generation path below; ProcessComp, called
                            // from both completions, restores the screen only when no row is still
                            // processing.
                            ContrGenComp = false;
                            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                            objQuanevo.Execute_ContractNumberCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(objQuanevo_Execute_ContractNumberCompleted);
                            objQuanevo.Execute_ContractNumberAsync(listBillDataGenerationComContEntity, null);
                        }
                    }
                    if (chkProceeGlobalBillData.IsChecked.Value)
                    {
                        // The global path marks every selected row as processing and sends the
                        // whole list in one call; its completion handler sets the statuses.
                        _GenerateBillEntity.ForEach(x => x.RowStatus = "Processing......");
                        objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                        objQuanevo.GlobalBillDataGenerationCompleted += new EventHandler<GlobalBillDataGenerationCompletedEventArgs>(objQuanevo_GlobalBillDataGenerationCompleted);
                        objQuanevo.GlobalBillDataGenerationAsync(_GenerateBillEntity, null);
                    }
                    else
                    {
                        // The per-row path locks each row's options and disables the grid before
                        // validation starts. Rows stay "Processing......" until the chain gives
                        // them a final status.
                        foreach (var item in _GenerateBillEntity)
                        {
                            item._gcLicval = Convert.ToString(((App)System.Windows.Application.Current).lcLicVal);
                            item.myCondition = Helper.MyCondition();
                            item.RowStatus = "Processing......";
                            EnableControls(false, item);
                            ButCrud.EnableButton(ButtonType.Refresh, false);
                            gridSettlement.IsEnabled = false;
                            gridSettlement.RefreshData();
                        }                        
                        // Starts the chain that validates and generates one row per service reply.
                        ValidateAllControls(_GenerateBillEntity);
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion Refresh Methods
        #region Save Methods
        /// <summary>
        /// After a Yes confirmation, stores the current settings of every selected row, one entry
        /// per ExchangeName and BookType pair. For example, with saved X/Normal and selected rows
        /// X/Normal and Y/Normal, the old X entry is replaced and Y is added. The row objects
        /// themselves are added, each with the current option text. The list is then serialized and
        /// sent to the service, whose reply replaces _listSavedEntity.
        /// </summary>
        private void SaveClick()
        {
            ErrorWindow.Result mResult = MessageHelper.Show("Would you like to save the Screen Settings", "Save Data", MsgBoxBtnType.YesNo);
            if (mResult == ErrorWindow.Result.Yes)
            {
                if (_listSavedEntity == null)
                    _listSavedEntity = new List<BillDataGenerationEntity>();

                foreach (var item in _listBillDataGenerationEntity.Where(p => p.SelectExchange))
                {
                    BillDataGenerationEntity _FindSelectedRecord;
                    _FindSelectedRecord = _listSavedEntity.Where(x => x.ExchangeName.Equals(item.ExchangeName) && x.BookType.Equals(item.BookType)).FirstOrDefault();
                    if (_FindSelectedRecord != null) _listSavedEntity.Remove(_FindSelectedRecord);
                    item.OptionSelect = cboOptionCriteria.Text;
                    _listSavedEntity.Add(item);
                }

                // The busy state is cleared in the reply handler, whether or not the save
                // succeeded.
                IsLoading = true;
                myFlipper.StartTimer();
                byte[] BillDataSerialize = Serialization.Server.Serialize(_listSavedEntity);
                var objService = ServiceFactory.CreateQuanevoDataClient();
                objService.CreateXMLfileCompleted += (src, e1) =>
                {
                    IsLoading = false;
                    myFlipper.StopTimer();
                    if (DeCompressor.ErrorHandle(e1.Error))
                    {
                        DeCompressor.Execute<List<Model.BillDataGenerationEntity>>(e1.Result, out _listSavedEntity, true);
                        MessageHelper.Show("Settings Saved Successfully.");
                    }
                };
                objService.CreateXMLfileAsync(BillDataSerialize, false);
            }
        }
        #endregion Save Methods

        /// <summary>
        /// Opens the verification tabs after generation. It first removes every tab after the first
        /// one, except any with the main-window header, so earlier reports are not duplicated. Then
        /// each report option whose text appears in cboOptionCriteria, and whose constructor flag
        /// is true, gets a new tab. Client Details and Contract_QR code have no flag.
        /// </summary>
        public void CreateTabs()
        {
            if (TabControl != null && TabControl.Items.Count > 1)
            {
                var lcCount = TabControl.Items.Count;
                // Walks backwards so RemoveAt does not shift tabs not yet checked; index 0 is
                // never removed.
                for (var i = lcCount - 1; i > 0; i--)
                {
                    DXTabItem item = (DXTabItem)(TabControl.Items[i]);
                    if (Convert.ToString(item.Header) != "Bill Data Generation - Main Window")
                        TabControl.Items.RemoveAt(i);
                }
            }

            if (cboOptionCriteria.Text.Contains("Brokerage Tally"))
            {
                if (brBrokerageD347)
                {
                    // Builds the settlement list for the report from the selected rows, skipping
                    // any row with a blank exchange name.
                    List<Model.BillDataGenerationEntity> listOfRecordSelected = _listBillDataGenerationEntity.Where(x => x.SelectExchange).ToList();
                    var _Exchanges = new List<getSettlementMaster>();
                    if (listOfRecordSelected != null)
                    {
                        if (listOfRecordSelected.Count > 0)
                        {
                            foreach (var item in listOfRecordSelected)
                            {
                                var iter = item;
                                var _item = new Model.getSettlementMaster();
                                if (iter != null && !string.IsNullOrWhiteSpace(iter.ExchangeName))
                                {
                                    _item.EXCHCODE = iter.ExchangeName;
                                    _item.OPERATION = iter.ExchangeOperation;
                                    _item.GROUPNAME = iter.BookType;
                                    _item.VALLAN = iter.Settlement;
                                    _item.NSelect = iter.SelectExchange;
                                    _item.GROUPCODE = iter.GroupCode;
                                    _Exchanges.Add(_item);
                                }
                            }
                        }
                    }
                    // The custodian checkbox is passed as 1 when ticked and 0 when unticked or
                    // unset.
                    int Iscust = (this.chkIncludeCustodian.IsChecked ?? false) ? 1 : 0;
                    objBrokerageTally = new BrokerageTally(1, dtTransaction.DateTime, _Exchanges, Iscust);
                    this.AddTabItem(objBrokerageTally, "Brokerage Tally");
                }
            }
            if (cboOptionCriteria.Text.Contains("STT Verification"))
            {
                if (brSystemSupp2402)
                {
                    // The STT, stamp and client-margin tabs all use the transaction date as both
                    // start and end of their range.
                    var dfrom = dtTransaction.DateTime;
                    var dTo = dtTransaction.DateTime;
                    objsttver = new TransactionBook(dfrom, dTo, "STT Verificaton");
                    this.AddTabItem(objsttver, "STT Verificaton");
                }
            }
            if (cboOptionCriteria.Text.Contains("Obligation verification"))
            {
                if (brVallanWise306)
                {
                    // Builds an exchange list from the selected rows with a nonblank exchange,
                    // copying the operation fields the obligation report receives.
                    List<Model.BillDataGenerationEntity> listOfRecordSelected = _listBillDataGenerationEntity.Where(x => x.SelectExchange).ToList();
                    var lstExch = new List<getExchangemaster>();
                    if (listOfRecordSelected != null)
                    {
                        if (listOfRecordSelected.Count > 0)
                        {
                            foreach (var item in listOfRecordSelected)
                            {
                                var iter = item;
                                var _item = new Model.getExchangemaster();
                                if (iter != null && !string.IsNullOrWhiteSpace(iter.ExchangeName))
                                {
                                    _item.CODE = iter.ExchangeName;
                                    _item.OPERATION = iter.ExchangeOperation;
                                    _item.WAPOPERATION = iter.WAPOPERATION;
                                    _item.CSEGMENTPERMITTED = iter.CSEGMENTPERMITTED;
                                    lstExch.Add(_item);
                                }
                            }
                        }
                    }

                    // The obligation range comes from the first row's FromDate and ToDate, not
                    // from the date picker, so the row list must not be empty here.
                    var dfrom = _listBillDataGenerationEntity[0].FromDate;
                    var dTo = _listBillDataGenerationEntity[0].ToDate;
                    int Iscust = (this.chkIncludeCustodian.IsChecked ?? false) ? 1 : 0;
                    objBrokerageTally = new BrokerageTally(2, lstExch, dfrom, dTo, Iscust);
                    this.AddTabItem(objBrokerageTally, "Obligation verification");
                }
            }
            if (cboOptionCriteria.Text.Contains("Stamp Charges Verification"))
            {
                if (brSystemSupp2859)
                {
                    var dfrom = dtTransaction.DateTime;
                    var dTo = dtTransaction.DateTime;
                    objstampver = new TransactionBook(dfrom, dTo, "Stamp Verificaton");
                    this.AddTabItem(objstampver, "Stamp Verificaton");
                }
            }
            if (cboOptionCriteria.Text.Contains("client margin verification"))
            {
                if (brSystemSupp2427)
                {
                    var dfrom = dtTransaction.DateTime;
                    var dTo = dtTransaction.DateTime;
                    objcliver = new TransactionBook(dfrom, dTo, "Client Margin Verification");
                    this.AddTabItem(objcliver, "Client Margin Verification");
                }
            }
            if (cboOptionCriteria.Text.Contains("Delivery Brokerage checklist"))
            {
                if (brDelBrokChe550)
                {
                    var dfrom = dtTransaction.DateTime;
                    // Builds the same settlement list as the brokerage tally, this time with the
                    // transaction date for the delivery checklist.
                    List<Model.BillDataGenerationEntity> listOfRecordSelected = _listBillDataGenerationEntity.Where(x => x.SelectExchange).ToList();
                    var _Exchanges = new List<getSettlementMaster>();
                    if (listOfRecordSelected != null)
                    {
                        if (listOfRecordSelected.Count > 0)
                        {
                            foreach (var item in listOfRecordSelected)
                            {
                                var iter = item;
                                var _item = new Model.getSettlementMaster();
                                if (iter != null && !string.IsNullOrWhiteSpace(iter.ExchangeName))
                                {
                                    _item.EXCHCODE = iter.ExchangeName;
                                    _item.OPERATION = iter.ExchangeOperation;
                                    _item.GROUPNAME = iter.BookType;
                                    _item.VALLAN = iter.Settlement;
                                    _item.NSelect = iter.SelectExchange;
                                    _item.GROUPCODE = iter.GroupCode;
                                    _Exchanges.Add(_item);
                                }
                            }
                        }
                    }
                    objDelchk = new Delchk(dfrom, _Exchanges);
                    this.AddTabItem(objDelchk, "Delivery Brokerage checklist");
                }
            }
            // Both of these tabs use loClientDet. When both options are chosen, the QR tab is
            // built first, and the field then points to the Client Details screen that the report
            // reply fills.
            if (cboOptionCriteria.Text.Contains("Client Details") || cboOptionCriteria.Text.Contains("Contract_QR code"))
            {
                var dfrom = dtTransaction.DateTime;
                var dTo = dtTransaction.DateTime;
                IsLoading = true;
                if (cboOptionCriteria.Text.Contains("Contract_QR code"))
                {
                    // The QR screen gets the transaction date as both ends of its range and loads
                    // its grid itself; its selection area is hidden.
                    loClientDet = new ExciseTaxPayable("brContQRBillGen");
                    loClientDet.deStartDate.DateTime = dfrom;
                    loClientDet.deEndDate.DateTime = dTo;
                    loClientDet.CallContQRGrid();
                    loClientDet.lytSelection.Visibility = Visibility.Collapsed;
                    this.AddTabItem(loClientDet, "Contract_QR code");
                }
                if (cboOptionCriteria.Text.Contains("Client Details"))
                {
                    mReport = ServiceFactory.CreateMyReportsClient();
                    mReport.getGSTTaxPayableCompleted += new EventHandler<getGSTTaxPayableCompletedEventArgs>(mReport_getGSTTaxPayableCompleted);
                    loClientDet = new ExciseTaxPayable("brClientDetailsBillGen");
                    loClientDet.lytSelection.Visibility = Visibility.Collapsed;
                    this.AddTabItem(loClientDet, "Client Details");
                    // The Client Details grid is filled later by
                    // mReport_getGSTTaxPayableCompleted; the many fixed arguments select the
                    // "~Client Details" report.
                    mReport.getGSTTaxPayableAsync(1, dfrom, dTo, 1, "", "~Client Details", "", 1, "", 1, "", 1, "", 0, "", null);
                }
            }
        }

        /// <summary>
        /// Receives the Client Details report. It clears the busy state and detaches itself. The
        /// reply is unpacked into a container list whose fourth entry (index 3) holds zipped
        /// chunks, which DeSerializeLarge joins into the rows bound to the Client Details grid.
        /// When no chunks are present, a "No Record found!" message is shown.
        /// </summary>
        void mReport_getGSTTaxPayableCompleted(object sender, getGSTTaxPayableCompletedEventArgs e)
        {
            IsLoading = false;
            mReport.getGSTTaxPayableCompleted -= new EventHandler<getGSTTaxPayableCompletedEventArgs>(mReport_getGSTTaxPayableCompleted);
            List<ListContainer> _List = new List<ListContainer>();
            List<GSTPayableSC> _backUpList = null;
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<ListContainer>>(e.Result, out _List, true))
            {
                List<clsZipFile> _getClsZipFile = DeCompressor.Execute<List<clsZipFile>>(_List[3].ListItem);
                if (_getClsZipFile != null && _getClsZipFile.Count > 0)
                {
                    _backUpList = DeCompressor.DeSerializeLarge<GSTPayableSC>(_getClsZipFile);
                    loClientDet.grConExciseTaxPay.ItemsSource = _backUpList;
                }
                else
                {
                    MessageHelper.Show("No Record found!");
                }
            }
        }

        /// <summary>
        /// Opens the account search as a modal dialog; removing the radio-button handler before
        /// adding it keeps it attached exactly once.
        /// </summary>
        private void SearchClick()
        {
            frmSearch.Title = "Account Search";
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.ShowDialog();
        }
        #region Combobox Filling Methods
        /// <summary>
        /// Starts two independent requests: narration and series lists, then saved settings with
        /// IsWhileLoading true so no browse tab opens. Between them the date picker is set from the
        /// company system date and DefaultBehavior binds the blank entity. DefaultBehavior sets the
        /// picker to DateTime.Now. Any failure is logged only.
        /// </summary>
        private void FillCombo()
        {
            try
            {
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSelectionDetailsCompleted += new EventHandler<getSelectionDetailsCompletedEventArgs>(objQuanevo_getSelectionDetailsCompleted);
                objQuanevo.getSelectionDetailsAsync(false);
                // The company date must be in "dd/MM/yyyy" form (two-digit day and month,
                // four-digit year); any other shape throws, and the catch below logs it.
                dtTransaction.DateTime = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                DefaultBehavior();
                IsWhileLoading = true;

                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSavedSettlementsCompleted += new EventHandler<getSavedSettlementsCompletedEventArgs>(objQuanevo_getSavedSettlementsCompleted);
                objQuanevo.getSavedSettlementsAsync(false);
            }
            catch (Exception x)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(x.Message, x.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion Combobox Filling Methods

        /// <summary>
        /// This method is used to validate all form controls
        /// </summary>        
        private bool ValidateFormControls(Model.BillDataGenerationEntity _objBillDataGenerationEntity)
        {
            // Runs both checks for one row. Missing required fields mark it "Incomplete Entry",
            // focus it, bind the detail panel and show the collected messages. A series whose
            // month or day does not match the JV or subscription date marks it "Invalid Entry",
            // and Validate_JVDate shows that message. Returns true only when both checks pass.
            // Callers must expect message boxes and focus moves.
            bool isSuccess = false;
            string _Messages = Validate_EmptyControls(_objBillDataGenerationEntity);

            if (_Messages.Length > 0)
            {
                _objBillDataGenerationEntity.RowStatus = "Incomplete Entry";
                // IndexOf gives the row's list position, which is used as the grid row handle to
                // focus.
                dgvSettlement.FocusedRowHandle = _listBillDataGenerationEntity.IndexOf(_objBillDataGenerationEntity);
                LayoutRoot.DataContext = _objBillDataGenerationEntity;
                gridSettlement.RefreshData();
                MessageHelper.Show(_Messages, "Empty Fields");
                return isSuccess = false;
            }
            else
            {
                isSuccess = Validate_JVDate(_objBillDataGenerationEntity);
                if (isSuccess == false)
                {
                    _objBillDataGenerationEntity.RowStatus = "Invalid Entry";
                    dgvSettlement.FocusedRowHandle = _listBillDataGenerationEntity.IndexOf(_objBillDataGenerationEntity);
                    LayoutRoot.DataContext = _objBillDataGenerationEntity;
                    gridSettlement.RefreshData();
                }
                return isSuccess;
            }
        }

        /// <summary>
        /// This method is used to generate Gridcolumns of SearchColumnGenerator window datatable
        /// </summary>
        private void GridColumnGenerator()
        {
            // Defines the five client columns of the account search window. Each pipe-separated
            // string holds one value per column in the same order, so all six strings must keep
            // five entries. SearchBox.Generate builds the columns on frmSearch's grid.
            try
            {
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                string FieldName = "Client Code|Client Name|Branch Code|Terminal Code|Family";
                string DataMember = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY";
                string Visible = "Y|Y|Y|Y|Y";
                string Width = "120|300|120|120|120";
                string DataType = "C|C|C|C|C";
                string Summary = "N|N|N|N|N";

                SearchBox _SearchBox = new SearchBox();
                _SearchBox.Generate(FieldName, DataMember, Visible, Width, DataType, Summary, frmSearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This method is used to Enable Form controls
        /// </summary>
        /// <param name="IsTrue"></param>
        private void EnableControls(bool IsTrue, Model.BillDataGenerationEntity _objBillDataGenerationEntity)
        {
            // Sets all fifteen per-row enable flags of the given row to the same value. It also
            // sets the shared detail checkboxes, which affect whatever row is shown. RefreshClick
            // calls it with false while a row is processing, and ProcessComp and the failure paths
            // call it with true.
            _objBillDataGenerationEntity.EnableBillDataOption = IsTrue;
            _objBillDataGenerationEntity.EnableChgOrderBrokProsFees = IsTrue;
            _objBillDataGenerationEntity.EnableChargeMinProsFees = IsTrue;
            _objBillDataGenerationEntity.EnableProsFees = IsTrue;
            _objBillDataGenerationEntity.EnableNewGuideLines = IsTrue;
            _objBillDataGenerationEntity.EnableRunCarryForBrok = IsTrue;
            _objBillDataGenerationEntity.EnableRunDelBrok = IsTrue;
            _objBillDataGenerationEntity.EnableRunOptWriteBrok = IsTrue;
            _objBillDataGenerationEntity.EnableRunOneSideBrok = IsTrue;
            _objBillDataGenerationEntity.EnableRunMinBrok = IsTrue;
            _objBillDataGenerationEntity.SubscriptionEnable1 = IsTrue;
            _objBillDataGenerationEntity.PostingEnable1 = IsTrue;
            _objBillDataGenerationEntity.EnableGenComContNo = IsTrue;
            _objBillDataGenerationEntity.EnableGenContNo = IsTrue;
            _objBillDataGenerationEntity.EnableIncAucContGen = IsTrue;
            chkRunTurnBrok.IsEnabled = IsTrue;
            chkChgOrderBrokProsFees.IsEnabled = IsTrue;
            if (chkbilldataOpt != null)
                chkbilldataOpt.IsEnabled = IsTrue;
            chkProceeBillData.IsEnabled = IsTrue;
        }

        /// <summary>
        /// This method is used to Assign Saved data to list of data while browsing
        /// </summary>
        private void AssignSavedBillData()
        {
            // Copies saved settings onto the freshly loaded rows. Saved entries are grouped by
            // ExchangeName and BookType. For each group, the first saved entry's values are
            // written to every current row with the same pair, so several settlements of one
            // exchange and book type share one set of settings. The option text is restored from
            // the first saved entry. Nothing happens when no settings are saved.
            if (_listSavedEntity != null)
                if (_listSavedEntity.Count > 0)
                {
                    if (!string.IsNullOrWhiteSpace(_listSavedEntity[0].OptionSelect)) cboOptionCriteria.Text = _listSavedEntity[0].OptionSelect;

                    var _Group = _listSavedEntity.GroupBy(p => new
                    {
                        ExchangeName = p.ExchangeName,
                        BookType = p.BookType
                    }).Select(grp => grp.Key);

                    foreach (var item in _Group)
                    {
                        var _lstRecord = _listBillDataGenerationEntity.Where(p =>
                            p.ExchangeName.Equals(item.ExchangeName) &
                            p.BookType.Equals(item.BookType)).ToList();
                        var _lstSavedRecord = _listSavedEntity.Where(p =>
                            p.ExchangeName.Equals(item.ExchangeName) &
                            p.BookType.Equals(item.BookType)).ToList();
                        // Pairs with no current row, or no saved row, are skipped.
                        if (_lstRecord != null && _lstRecord.Count > 0 && _lstSavedRecord != null && _lstSavedRecord.Count > 0)
                        {
                            foreach (var _SelectedItem in _lstRecord)
                            {
                                _SelectedItem.PostingEnable = _lstSavedRecord[0].PostingEnable;
                                _SelectedItem.SubscriptionEnable = _lstSavedRecord[0].SubscriptionEnable;
                                _SelectedItem.FinPostingEnable = _lstSavedRecord[0].FinPostingEnable;
                                _SelectedItem.SeriesCode = _lstSavedRecord[0].SeriesCode;
                                _SelectedItem.SubBrokDate = _lstSavedRecord[0].SubBrokDate;
                                _SelectedItem.Number = _lstSavedRecord[0].Number;
                                _SelectedItem.TDSPer = _lstSavedRecord[0].TDSPer;
                                _SelectedItem.TDSAcc = _lstSavedRecord[0].TDSAcc;
                                _SelectedItem.BillDataOption = _lstSavedRecord[0].BillDataOption;
                                _SelectedItem.RunOneSideBrok = _lstSavedRecord[0].RunOneSideBrok;
                                _SelectedItem.RunDelBrok = _lstSavedRecord[0].RunDelBrok;
                                _SelectedItem.RunCarryForBrok = _lstSavedRecord[0].RunCarryForBrok;
                                _SelectedItem.RunTurnBrok = _lstSavedRecord[0].RunTurnBrok;
                                _SelectedItem.RunOptWriteBrok = _lstSavedRecord[0].RunOptWriteBrok;
                                _SelectedItem.RunMinBrok = _lstSavedRecord[0].RunMinBrok;
                                _SelectedItem.IncludeBF = _lstSavedRecord[0].IncludeBF;
                                _SelectedItem.OptionPreCheck = _lstSavedRecord[0].OptionPreCheck;
                                _SelectedItem.ApplyMarket = _lstSavedRecord[0].ApplyMarket;
                                _SelectedItem.IgnoreSEBIRule = _lstSavedRecord[0].IgnoreSEBIRule;
                                _SelectedItem.ChargeMinProsFees = _lstSavedRecord[0].ChargeMinProsFees;
                                _SelectedItem.DelBrokIgnoreScripSeperate = _lstSavedRecord[0].DelBrokIgnoreScripSeperate;
                                _SelectedItem.MinBrokScripLevel = _lstSavedRecord[0].MinBrokScripLevel;
                                _SelectedItem.ChgOrderBrokProsFees = _lstSavedRecord[0].ChgOrderBrokProsFees;
                                _SelectedItem.SubscriptionSeriesCode = _lstSavedRecord[0].SubscriptionSeriesCode;
                                _SelectedItem.SubscriptionDate = _lstSavedRecord[0].SubscriptionDate;
                                _SelectedItem.ProceeBillData = _lstSavedRecord[0].ProceeBillData;
                                _SelectedItem.NewGuidLines = _lstSavedRecord[0].NewGuidLines;
                                _SelectedItem.RegSubBrokOnly = _lstSavedRecord[0].RegSubBrokOnly;
                                _SelectedItem.ProceeGlobalBillData = _lstSavedRecord[0].ProceeGlobalBillData;
                                _SelectedItem.UseSelectedSeries = _lstSavedRecord[0].UseSelectedSeries;
                                _SelectedItem.SubscriptionCode = _lstSavedRecord[0].SubscriptionCode;
                                _SelectedItem.SubscriptionSeriesName = _lstSavedRecord[0].SubscriptionSeriesName;
                                _SelectedItem.SubNARRATION1 = _lstSavedRecord[0].SubNARRATION1;
                                _SelectedItem.SubNARRATION2 = _lstSavedRecord[0].SubNARRATION2;
                                _SelectedItem.SubNARRATION3 = _lstSavedRecord[0].SubNARRATION3;
                                _SelectedItem.SubNARRATION4 = _lstSavedRecord[0].SubNARRATION4;
                                _SelectedItem.Narration1 = _lstSavedRecord[0].Narration1;
                                _SelectedItem.Narration2 = _lstSavedRecord[0].Narration2;
                                _SelectedItem.Narration3 = _lstSavedRecord[0].Narration3;
                                _SelectedItem.Narration4 = _lstSavedRecord[0].Narration4;
                                // The two enable flags are forced off, so restored posting and
                                // subscription fields stay locked until the row is selected.
                                _SelectedItem.SubscriptionEnable1 = false;
                                _SelectedItem.PostingEnable1 = false;
                                _SelectedItem.LevelCode1 = _lstSavedRecord[0].LevelCode1;
                                _SelectedItem.LevelCode2 = _lstSavedRecord[0].LevelCode2;
                                _SelectedItem.LevelCode3 = _lstSavedRecord[0].LevelCode3;
                                _SelectedItem.LevelCode4 = _lstSavedRecord[0].LevelCode4;
                                _SelectedItem.LevelName1 = _lstSavedRecord[0].LevelName1;
                                _SelectedItem.LevelName2 = _lstSavedRecord[0].LevelName2;
                                _SelectedItem.LevelName3 = _lstSavedRecord[0].LevelName3;
                                _SelectedItem.LevelName4 = _lstSavedRecord[0].LevelName4;
                                _SelectedItem.SubBrokNarration = _lstSavedRecord[0].SubBrokNarration;
                            }
                        }
                    }
                }
        }

        /// <summary>
        /// Defines the 34 columns of the saved-settings browse grid. The field-name, header,
        /// data-type, visibility, summary and width arrays are parallel and each holds 34 entries
        /// in the same order, so adding a column means adding one entry to every array. Boolean
        /// settings use type "KP" and text fields "C".
        /// </summary>
        private void CreateBrowseWindow()
        {
            //Search Window Caption
            mSearchBox.SearchTitle = "Saved settings of Exchange-BookType";

            mSearchBox.SetFieldName(new string[] {"ExchangeName", "BookType", "FinPostingEnable","RunOneSideBrok", 
            "RunDelBrok","RunCarryForBrok","RunTurnBrok","RunOptWriteBrok","RunMinBrok",
            "ProceeBillData","IncludeBF","OptionPreCheck","ApplyMarket","IgnoreSEBIRule",
            "ChargeMinProsFees","MinBrokScripLevel","SeriesCode",
            "LevelCode1","LevelName1","LevelCode2","LevelName2","LevelCode3","LevelName3",
            "LevelCode4","LevelName4","SubBrokNarration",
            "UseSelectedSeries","RegSubBrokOnly","SubscriptionSeriesCode","SubscriptionCode","SubscriptionSeriesName",
            "SubscriptionNarration","DelBrokIgnoreScripSeperate","ChgOrderBrokProsFees"});

            mSearchBox.SetFieldHeader(new string[] { "Exchange", "Book Type", "Financial Posting", "Run One Side Brokerage","Run Delivery Brokerage", 
            "Run Carry Forward Brokerage","Run Turnover Brokerage","Run Option writer Brokerage","Run Minimum Brokerage","Process Bill Data",
            "Include B/F", "Option Premium Check", "Apply Market", "Ignore SEBI rule of Max Brokerage", "Charge minimum as Processing fees",
            "Minimum Brokerage check @ scrip level",
            "Sub Brokerage Series Code",
            "Level 1", "Client Name", "Level 2", "Client Name", "Level 3", "Client Name","Level 4", "Client Name", "Sub Brokerage Narration",
            "Use Selected Series","Registered Sub-Brokers Only","Subscription Series Code","S Code", "Client Name","Subscription Narration",
            "Delivery Brokerage Ignore Scrips Separately Marked","Charge Order Wise Brokerage as Processing Fees"});

            mSearchBox.SetDataType(new string[] { "C", "C", "KP", "KP", "KP", "KP", "KP", "KP", "KP", "KP", "KP", "KP", "KP", "KP", "KP", "KP",
            "C",
            "C", "C", "C", "C", "C", "C", "C", "C", "C","KP", "KP", "C", "C", "C", "C", "KP", "KP" });

            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y",
            "Y",
            "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y"});

            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N","N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
            "N",
            "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N"});

            mSearchBox.SetColumnWidth(new string[] { "80", "80", "80", "80","80", "80", "80", "80", "80", "80", "80", "80", "80", "80", "80", "80", 
            "80", "80",
            "80", "80", "80", "80", "80", "80", "80", "80", "80", "80", "80", "60", "80", "80", "110", "110" });
        }
        /// <summary>
        /// This method is used to Call GetSetteled SP
        /// </summary>
        private void CallSettlementDetails()
        {
            // Sends the settlement-master request for the picked date only if that date is not
            // after the company licence date; a date even one day later shows a message and sends
            // nothing. The reply is handled by objQuanevo_getSettlementmasterCompleted. The
            // licence date must be in dd/MM/yyyy form.
            DateTime ActualLicStart = DateTime.ParseExact(CurrentCompany.dLicencedt, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
            if (DateTime.Compare(dtTransaction.DateTime.Date, ActualLicStart) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within License");
            }
            else
            {
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(objQuanevo_getSettlementmasterCompleted);
                objQuanevo.getSettlementmasterAsync(0, 9, "", string.Empty, 0, dtTransaction.DateTime, false);
            }
        }

        /// <summary>
        /// This method is used to set default behaviors
        /// </summary>
        private void DefaultBehavior()
        {
            // Binds a blank entity with options off and a few settings on (include B/F, option
            // pre-check, apply market, ignore SEBI rule, scrip-level minimum), with both posting
            // dates set to now. It resets the date picker to now and disables the shared detail
            // checkboxes until a selected row is focused.
            _objBillDataGenerationEntity = new Model.BillDataGenerationEntity()
            {
                EnableBillDataOption = false,
                PostingEnable = false,
                SubscriptionEnable = false,
                EnableChgOrderBrokProsFees = false,
                RunOneSideBrok = false,
                RunMinBrok = false,
                EnableProsFees = false,
                EnableNewGuideLines = false,
                EnableRunCarryForBrok = false,
                EnableRunDelBrok = false,
                EnableRunOptWriteBrok = false,
                EnableRunMinBrok = false,
                EnableRunOneSideBrok = false,
                SubBrokDate = DateTime.Now,
                SubscriptionDate = DateTime.Now,
                IncludeBF = true,
                OptionPreCheck = true,
                ApplyMarket = true,
                IgnoreSEBIRule = true,
                MinBrokScripLevel = true,
                SubscriptionEnable1 = false,
                PostingEnable1 = false
            };
            LayoutRoot.DataContext = _objBillDataGenerationEntity;
            dtTransaction.DateTime = DateTime.Now;

            chkRunTurnBrok.IsEnabled = false;
            if (chkbilldataOpt != null)
                chkbilldataOpt.IsEnabled = false;
            chkProceeBillData.IsEnabled = false;
        }

        /// <summary>
        /// Validate Form Controls
        /// </summary>
        /// <param name="_objBillDataGenerationEntity"></param>
        /// <returns></returns>
        private bool ValidateAllControls(List<Model.BillDataGenerationEntity> _objBillDataGenerationEntity)
        {
            // Drives row-by-row generation as a chain of asynchronous calls on one client.
            // NextValidPos skips rows that fail form validation; those rows get a status and leave
            // the "Processing......" state. If no row is valid, the screen is restored at once and
            // false is returned. Otherwise the first valid row is sent, and each reply sends the
            // next valid row, so only one call is pending at a time. The return value only says
            // whether the chain started.
            bool bolValidate;
            bolValidate = false;
            int CurPos = 0;
            int LastPos = _objBillDataGenerationEntity.Count();
            CurPos = NextValidPos(_objBillDataGenerationEntity, CurPos);
            bolValidate = CurPos < LastPos;
            if (bolValidate)
            {
                
                string UserState = string.Empty;
                QuanevoDataServiceClient objService = ServiceFactory.CreateQuanevoDataClient();
                // The single handler serves every call on this client; CurPos is captured by the
                // lambda, so advancing it inside the handler moves the chain forward.
                objService.ValidateBillDataGenerationCompleted += new EventHandler<ValidateBillDataGenerationCompletedEventArgs>((src_ValidateBillDataGenerationCompleted, _Error) =>
                {
                    if (DeCompressor.ErrorHandle(_Error.Error))
                    {
                        // An empty result means the row was generated; ExecuteProceduresCompleted
                        // finds it again by the user-state string and marks it "Bill Generated".
                        // Any other text is shown as the row's status.
                        if (_Error.Result.Length == 0)
                        {
                            ExecuteProceduresCompleted(_Error.Error, Convert.ToString(_Error.UserState));
                        }
                        else
                        {
                            _objBillDataGenerationEntity[CurPos].RowStatus = _Error.Result;
                            gridSettlement.RefreshData();
                        }
                        CurPos = NextValidPos(_objBillDataGenerationEntity, CurPos + 1);
                        // Called after every reply; it only restores the screen and opens the
                        // report tabs once no row is still processing.
                        ProcessComp();
                        if (CurPos < LastPos)
                        {
                            // User state is "exchange-group-settlement", for example "X-G-12", and
                            // is what ExecuteProceduresCompleted splits to find the row.
                            UserState = string.Format("{0}-{1}-{2}", _objBillDataGenerationEntity[CurPos].ExchangeName, _objBillDataGenerationEntity[CurPos].GroupCode, _objBillDataGenerationEntity[CurPos].Settlement);
                            objService.ValidateBillDataGenerationAsync(_objBillDataGenerationEntity[CurPos], UserState);
                        }
                    }
                    else
                    {
                        // On a service error the chain stops: every row still processing takes the
                        // error text and is re-enabled, and the screen is unlocked.
                        _objBillDataGenerationEntity.Where(x => x.RowStatus == "Processing......").ToList().ForEach(x => { x.RowStatus = Convert.ToString(_Error.Error.Message); EnableControls(true, x); });
                        IsLoading = false;
                        myFlipper.StopTimer();
                        dtTransaction.IsEnabled = true;
                        ButCrud.EnableButton(ButtonType.Refresh, true);
                        gridSettlement.IsEnabled = true;
                        gridSettlement.RefreshData();
                    }
                });
                if (CurPos < LastPos)
                {
                    UserState = string.Format("{0}-{1}-{2}", _objBillDataGenerationEntity[CurPos].ExchangeName, _objBillDataGenerationEntity[CurPos].GroupCode, _objBillDataGenerationEntity[CurPos].Settlement);
                    objService.ValidateBillDataGenerationAsync(_objBillDataGenerationEntity[CurPos], UserState);
                }
            }
            else
            {
                IsLoading = false;
                myFlipper.StopTimer();
                dtTransaction.IsEnabled = true;
                ButCrud.EnableButton(ButtonType.Refresh, true);
                gridSettlement.IsEnabled = true;
            }
            return bolValidate;
        }

        /// <summary>
        /// Returns the first row from pos on that passes form validation, or the list count when
        /// none does. Rows that fail are re-enabled and keep the status the validation gave them.
        /// </summary>
        private int NextValidPos(List<Model.BillDataGenerationEntity> list, int pos)
        {
            while (pos < list.Count && !ValidateFormControls(list[pos]))
            {
                EnableControls(true, list[pos]);
                pos++;
            }
            return pos;
        }

        /// <summary>
        /// This Method is used to call Execute Procedures Completed in client side
        /// </summary>
        private void ExecuteProceduresCompleted(Exception eError, string UserState)
        {
            // Marks the row named by the user-state string as generated, or gives it the error
            // text when eError is set. The string is split on hyphens into exchange, group code
            // and a settlement that must parse as an integer. For example, "X-G-12" finds the row
            // with exchange X, group G and settlement 12. Only the first matching row changes. A
            // string without a hyphen after its first character changes no row, though the grid
            // still refreshes.
            _SettlementDetails = UserState;
            List<Model.BillDataGenerationEntity> _GenerateBillEntity = null;
            if (_SettlementDetails.IndexOf("-") > 0)
            {
                string[] _SettlementArray = _SettlementDetails.Split('-');
                _GenerateBillEntity = _listBillDataGenerationEntity.Where(p => p.ExchangeName.Equals(_SettlementArray[0]) &&
                p.GroupCode.Equals(_SettlementArray[1]) && p.Settlement.Equals(Convert.ToInt32(_SettlementArray[2]))).ToList();
            }
            if (eError == null && _GenerateBillEntity != null && _GenerateBillEntity.Count > 0)
            {
                _GenerateBillEntity[0].RowStatus = "Bill Generated";
            }
            else if (eError != null && _GenerateBillEntity != null && _GenerateBillEntity.Count > 0)
            {
                _GenerateBillEntity[0].RowStatus = DeCompressor.ErrorHandleMessage(eError);
            }
            gridSettlement.RefreshData();
        }

        /// <summary>
        /// Validate Journal voucher date
        /// </summary>
        /// <param name="_objBillDataGenerationEntity"></param>
        /// <returns></returns>
        private bool Validate_JVDate(Model.BillDataGenerationEntity _objBillDataGenerationEntity)
        {
            // Checks that the chosen series is valid for the row's dates. Posting rows use
            // SeriesCode against SubBrokDate, and subscription rows use SubscriptionSeriesCode
            // against SubscriptionDate. A "MONTHLY" series needs SERIESMONTH equal to the date's
            // month: series month 4 with a date in month 5 fails. A "DAILY" series needs
            // SERIESDATE on the same day. Other series types, or a code not found in _listSeries,
            // pass. The first failure shows a message and returns false.
            bool isSuccess = true;
            if (_objBillDataGenerationEntity.PostingEnable)
            {
                Model.getSeriesmaster _GetSeriesmaster = null;
                List<Model.getSeriesmaster> _ListOfSeriesmaster = _listSeries.Where(p => p.SERIESCODE.Equals(_objBillDataGenerationEntity.SeriesCode)).ToList();
                if (_ListOfSeriesmaster.Count > 0)
                    _GetSeriesmaster = _ListOfSeriesmaster[0];

                if (_GetSeriesmaster != null)
                {
                    switch (_GetSeriesmaster.SERIESTYPE.ToUpperInvariant())
                    {
                        case "MONTHLY":
                            if (Convert.ToInt32(_GetSeriesmaster.SERIESMONTH) != _objBillDataGenerationEntity.SubBrokDate.Month)
                            {
                                MessageHelper.Show("Series not available for the month selected", "Series Selection Problem");
                                return isSuccess = false;
                            }
                            break;
                        case "DAILY":
                            if (_GetSeriesmaster.SERIESDATE == null || _GetSeriesmaster.SERIESDATE.Value.Date != _objBillDataGenerationEntity.SubBrokDate.Date)
                            {
                                MessageHelper.Show("Series not available for the date selected", "Series Selection Problem");
                                return isSuccess = false;
                            }
                            break;
                    }
                }
            }
            if (_objBillDataGenerationEntity.SubscriptionEnable)
            {
                Model.getSeriesmaster _GetSeriesmaster = null;
                List<Model.getSeriesmaster> _ListOfSeriesmaster = _listSeries.Where(p => p.SERIESCODE.Equals(_objBillDataGenerationEntity.SubscriptionSeriesCode)).ToList();
                if (_ListOfSeriesmaster.Count > 0)
                    _GetSeriesmaster = _ListOfSeriesmaster[0];

                if (_GetSeriesmaster != null)
                {

                    switch (_GetSeriesmaster.SERIESTYPE.ToUpperInvariant())
                    {
                        case "MONTHLY":
                            if (Convert.ToInt32(_GetSeriesmaster.SERIESMONTH) != _objBillDataGenerationEntity.SubscriptionDate.Month)
                            {
                                MessageHelper.Show("Series not available for the month selected", "Series Selection Problem");
                                return isSuccess = false;
                            }
                            break;
                        case "DAILY":
                            if (_GetSeriesmaster.SERIESDATE == null || _GetSeriesmaster.SERIESDATE.Value.Date != _objBillDataGenerationEntity.SubscriptionDate.Date)
                            {
                                MessageHelper.Show("Series not available for the date selected", "Series Selection Problem");
                                return isSuccess = false;
                            }
                            break;
                    }
                }
            }
            return isSuccess;
        }


        /// <summary>
        /// This method is used to validate for any blank controls
        /// </summary>
        /// <returns></returns>
        private string Validate_EmptyControls(Model.BillDataGenerationEntity _objBillDataGenerationEntity)
        {
            // Collects one line per missing or out-of-range field and returns an empty string when
            // the row is complete. Subscription rows need a code. Posting rows need level 1 to 4
            // codes, a JV number above zero, and a JV date inside the financial year.
            // Financial-posting rows need the debit date not after the credit date, plus
            // Helper.DateCheckReturnString's own checks.
            string _Message = string.Empty;
            if (_objBillDataGenerationEntity.SubscriptionEnable)
            {
                if (_objBillDataGenerationEntity.SubscriptionCode == null)
                    _Message = "Subscription Code cannot be Left Empty" + Environment.NewLine;
            }

            if (_objBillDataGenerationEntity.PostingEnable)
            {
                if (_objBillDataGenerationEntity.LevelCode1 == null)
                    _Message = _Message + "Sub Brokerage Code cannot be Left Empty" + Environment.NewLine;

                if (_objBillDataGenerationEntity.Number <= 0)
                    _Message = _Message + "J.V. # should be greater than Zero" + Environment.NewLine;

                if (_objBillDataGenerationEntity.SubBrokDate < Convert.ToDateTime(CurrentCompany.FinStartdate) || _objBillDataGenerationEntity.SubBrokDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
                    _Message = _Message + "J.V. Date has to be between the Start Financial and End Financial Date" + Environment.NewLine;

                if (_objBillDataGenerationEntity.LevelCode2 == null || _objBillDataGenerationEntity.LevelCode3 == null || _objBillDataGenerationEntity.LevelCode4 == null)
                {
                    if (_objBillDataGenerationEntity.LevelCode2 == null)
                        _Message = _Message + "Enter Account Code in Level 2." + Environment.NewLine;
                    if (_objBillDataGenerationEntity.LevelCode3 == null)
                        _Message = _Message + "Enter Account Code in Level 3." + Environment.NewLine;
                    if (_objBillDataGenerationEntity.LevelCode4 == null)
                        _Message = _Message + "Enter Account Code in Level 4." + Environment.NewLine;
                }
            }
            if (_objBillDataGenerationEntity.FinPostingEnable)
            {
                if (_objBillDataGenerationEntity.BillDrPostingDate > _objBillDataGenerationEntity.BillCrPostingDate)
                {
                    // This message replaces any earlier lines and is returned at once, so the
                    // remaining date check is skipped.
                    _Message = "Debit Posting Date can not be greater than Credit Posting date.";
                    return _Message;
                }
                _Message = _Message + Helper.DateCheckReturnString(_objBillDataGenerationEntity.BillDrPostingDate, _objBillDataGenerationEntity.BillCrPostingDate, CurrentCompany.Startdate, CurrentCompany.Enddate);
 
            }

            return _Message;
        }

        /// <summary>
        /// Doubles single quotes so a value can be placed inside a quoted filter literal
        /// </summary>
        private static string SqlSafe(string value)
        {
            // For example, ab'c becomes ab''c; a null value stays null.
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// This method is used to get client name based on filter
        /// </summary>
        /// <param name="_Filter"></param>
        /// <param name="_AngleSelection"></param>
        private void GetClinetName(string _Filter, int _AngleSelection, string _PropertyName, Model.BillDataGenerationEntity _objBillDataGenerationEntity)
        {
            // Looks up a client by the given filter and, when the asynchronous reply has rows,
            // writes the first row's name into the field named by _PropertyName. An empty reply
            // clears that name. For LevelCode1 it also copies the typed level 1 code into levels 2
            // to 4 when all three level description boxes have null text. The row object is
            // captured at call time, so the reply updates that row even if focus has moved.
            try
            {
                QuanevoDataServiceClient objService = ServiceFactory.CreateQuanevoDataClient();
                objService.getClientInfoCompleted += new EventHandler<getClientInfoCompletedEventArgs>((src, e) =>
                {
                    if (DeCompressor.ErrorHandle(e.Error)
                    && DeCompressor.Execute<List<Model.getClientlisttable>>(e.Result, out _listClient))
                    {
                        if (_listClient.Count > 0)
                        {
                            if (_PropertyName == "LevelCode1")
                            {
                                _objBillDataGenerationEntity.LevelName1 = _listClient[0].FIBSACCT;

                                if (txtLevel2Desc.Text == null && txtLevel3Desc.Text == null && txtLevel4Desc.Text == null)
                                {
                                    _objBillDataGenerationEntity.LevelCode2 = txtLevel1.Text;
                                    _objBillDataGenerationEntity.LevelCode3 = txtLevel1.Text;
                                    _objBillDataGenerationEntity.LevelCode4 = txtLevel1.Text;
                                }
                            }
                            else if (_PropertyName == "LevelCode2")
                                _objBillDataGenerationEntity.LevelName2 = _listClient[0].FIBSACCT;
                            else if (_PropertyName == "LevelCode3")
                                _objBillDataGenerationEntity.LevelName3 = _listClient[0].FIBSACCT;
                            else if (_PropertyName == "LevelCode4")
                                _objBillDataGenerationEntity.LevelName4 = _listClient[0].FIBSACCT;
                            else if (_PropertyName == "SCode")
                                _objBillDataGenerationEntity.SubscriptionSeriesName = _listClient[0].FIBSACCT;
                        }
                        else
                        {
                            if (_PropertyName == "LevelCode1")
                                _objBillDataGenerationEntity.LevelName1 = string.Empty;
                            else if (_PropertyName == "LevelCode2")
                                _objBillDataGenerationEntity.LevelName2 = string.Empty;
                            else if (_PropertyName == "LevelCode3")
                                _objBillDataGenerationEntity.LevelName3 = string.Empty;
                            else if (_PropertyName == "LevelCode4")
                                _objBillDataGenerationEntity.LevelName4 = string.Empty;
                            else if (_PropertyName == "SCode")
                                _objBillDataGenerationEntity.SubscriptionSeriesName = string.Empty;
                        }
                    }
                });
                objService.getClientInfoAsync(_Filter, _AngleSelection, false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the TDS account search. Its three handlers are attached on every opening, and
        /// UdsSearch_Closed detaches them when the window closes.
        /// </summary>
        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            SearchColumnGenerator();
            mSearchAcBox.ItemsSource = null;
            mSearchAcBox.Title = "Account Search";
            mSearchAcBox.RadioButtonChecked += new EventHandler(mSearchAcBox_RadioButtonChecked);
            mSearchAcBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchAcBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchAcBox.ShowDialog();
        }

        #region Bind Search Proc
        /// <summary>
        /// On a confirmed pick, writes the chosen account code into the focused row's TDSAcc. The
        /// window is hidden and the radio-button handler detached after every SearchDone, confirmed
        /// or not.
        /// </summary>
        void UdsSearch_SearchDone(bool completedWork)
        {
            Model.GetSetupAccountsSearch _Get;
            try
            {
                if (completedWork)
                {
                    _Get = this.mSearchAcBox.GridControl.CurrentItem as Model.GetSetupAccountsSearch;
                    if (_Get != null)
                    {
                        _listBillDataGenerationEntity[dgvSettlement.FocusedRowHandle].TDSAcc = _Get.OOWNCODE;
                    }
                }
                #region CleanUP
                mSearchAcBox.Hide();
                completedWork = false;
                mSearchAcBox.RadioButtonChecked -= new EventHandler(mSearchAcBox_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
                #endregion
        }

        /// <summary>
        /// Detaches the radio-button and Closed handlers; SearchDone is removed and then attached
        /// again.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            #region CleanUP
            mSearchAcBox.RadioButtonChecked -= new EventHandler(mSearchAcBox_RadioButtonChecked);
            mSearchAcBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchAcBox.Closed -= new EventHandler(UdsSearch_Closed);
            mSearchAcBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            #endregion
        }
        #endregion

        /// <summary>
        /// Builds an account filter from the clicked button and queries the setup-account master
        /// through a new master client. "All" only sorts by name. "0-9" keeps names whose first
        /// character's ASCII code is outside 65–90. A letter keeps names starting with it.
        /// "Refresh" and "Confirm" send nothing. The reply's first container holds the account
        /// rows; an empty list shows "No Data Found".
        /// </summary>
        void mSearchAcBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            string sFilter = string.Empty;
            this.mSearchAcBox.GridControl.ShowLoadingPanel = true;
            this.mSearchAcBox.Title = "Account Search";
            SearchColumnGenerator();
            string btnName = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
            if (btnName != "Refresh" && btnName != "Confirm")
            {
                if (btnName == "All")
                    sFilter = "  Order by Ldfibs.Fibsacct ";
                else if (btnName == "0-9")
                    sFilter = "and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) Order by Ldfibs.Fibsacct ";
                else
                    sFilter = "and Fibsacct like '" + btnName + "%'  Order by Ldfibs.Fibsacct ";
                mClient.SearchSetupAccountMasterCompleted += ((src_Complete, eE) =>
                {
                    this.mSearchAcBox.GridControl.ShowLoadingPanel = false;
                    List<ListContainer> _List = null;
                    if (DeCompressor.ErrorHandle(eE.Error)
                    && DeCompressor.Execute<List<ListContainer>>(eE.Result, out _List, true))
                    {
                        List<GetSetupAccountsSearch> list = DeCompressor.Execute<List<GetSetupAccountsSearch>>(_List[0].ListItem);
                        #region Columngenerator

                        this.mSearchAcBox.Columns.Clear();
                        this.mSearchAcBox.Title = "Account Search";
                        SearchColumnGenerator();
                        if (list.Count == 0)
                            MessageHelper.Show("No Data Found", "Data");
                        this.mSearchAcBox.ItemsSource = list;
                        #endregion
                    }
                });

                mClient.SearchSetupAccountMasterAsync(string.Empty, sFilter, "Button");
            }
        }

        /// <summary>
        /// This method is used to generate Gridcolumns of SearchColumnGenerator window datatable
        /// </summary>
        public void SearchColumnGenerator()
        {
            // Defines the five account columns of mSearchAcBox from parallel pipe-separated
            // strings, one value per column. It assigns a new SearchBox to mSearchBox, the same
            // field the browse window uses. Errors are shown to the user, not logged.
            try
            {
                this.mSearchAcBox.Columns.Clear();
                this.mSearchAcBox.Title = "Account Search";
                string FieldName = "Account Code|Account Name|Account Type|Terminal Code|Branch Code";
                string DataMember = "OOWNCODE|FIBSACCT|ACCTTYPE|TERMINALCODE|BRANCHCODE";
                string Visible = "Y|Y|Y|Y|Y";
                string Width = "100|250|150|120|100";
                string DataType = "C|C|C|C|C";
                string Summary = "N|N|N|N|N";
                mSearchBox = new SearchBox();
                mSearchBox.Generate(FieldName, DataMember, Visible, Width, DataType, Summary, mSearchAcBox.GridControl);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Process Completed
        /// </summary>
        /// <returns></returns>
        private void ProcessComp()
        {
            // Ends a generation run once no row reads "Processing......". It stops the busy
            // indicator, unlocks the date and grid, re-enables the options of every selected row,
            // and calls CreateTabs. While any row is still processing, it does nothing.
            int recCount = 0;
            recCount = _listBillDataGenerationEntity.Where(p => p.RowStatus.Equals("Processing......")).Count();
            if (recCount == 0)
            {
                IsLoading = false;
                myFlipper.StopTimer();
                dtTransaction.IsEnabled = true;
                _listBillDataGenerationEntity.Where(p => p.SelectExchange).ToList().ForEach(x => EnableControls(true, x));
                ButCrud.EnableButton(ButtonType.Refresh, true);
                gridSettlement.IsEnabled = true;
                CreateTabs();
            }
        }
        #endregion Methods

        #region Web Services
        /// <summary>
        /// Marks contract-number generation complete, re-enables Refresh, reports any error, and
        /// lets ProcessComp finish the run if generation is already done.
        /// </summary>
        void objQuanevo_Execute_ContractNumberCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            ContrGenComp = true;
            objQuanevo.Execute_ContractNumberCompleted -= objQuanevo_Execute_ContractNumberCompleted;
            ButCrud.EnableButton(ButtonType.Refresh, true);
            DeCompressor.ErrorHandle(e.Error);
            ProcessComp();
        }

        /// <summary>
        /// Ignores the reply if the screen is closing. Container 0 holds narrations and container 1
        /// holds series; each list is bound to two lookups. Save is enabled only when the first two
        /// role flags are both true. The lists are reset to empty first, so a failed reply leaves
        /// them empty, not null.
        /// </summary>
        private void objQuanevo_getSelectionDetailsCompleted(object sender, getSelectionDetailsCompletedEventArgs e)
        {
            if (isClosing)
                return;

            objQuanevo.getSelectionDetailsCompleted -= objQuanevo_getSelectionDetailsCompleted;
            try
            {
                List<ListContainer> _List = null;
                _listNarration = new List<Model.getNarrationmaster>();
                _listSeries = new List<Model.getSeriesmaster>();
                if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<ListContainer>>(e.Result, out _List))
                {
                    if (e.RoleButton != null && e.RoleButton.Count > 0)
                    {
                        if (Convert.ToBoolean(e.RoleButton[0]) && Convert.ToBoolean(e.RoleButton[1]))
                            ButCrud.EnableButton(ButtonType.Save, Convert.ToBoolean(e.RoleButton[0]));
                    }
                    _listNarration = DeCompressor.Execute<List<Model.getNarrationmaster>>(_List[0].ListItem);
                    cboSubscriptionNarrCode.ItemsSource = cboNarration.ItemsSource = _listNarration;
                    _listSeries = DeCompressor.Execute<List<Model.getSeriesmaster>>(_List[1].ListItem);
                    cboSubscriptionSeries.ItemsSource = cboSeries.ItemsSource = _listSeries;
                }
                _List = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Stores the saved settings and fills the browse grid sorted by exchange. At load time
        /// (IsWhileLoading true) it only stores them, so AssignSavedBillData can apply them later.
        /// From BrowseClick it also adds the browse tab. The SearchBox is created here if none
        /// exists yet.
        /// </summary>
        private void objQuanevo_getSavedSettlementsCompleted(object sender, getSavedSettlementsCompletedEventArgs e)
        {
            if (objQuanevo != null)
                objQuanevo.getSavedSettlementsCompleted -= objQuanevo_getSavedSettlementsCompleted;
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error)
                && e.Result != null)
                {
                    DeCompressor.Execute<List<Model.BillDataGenerationEntity>>(e.Result, out _listSavedEntity);
                    if (_listSavedEntity != null)
                    {
                        if (mSearchBox == null)
                        {
                            mSearchBox = new SearchBox();
                        }
                        mSearchBox.GridControl.ItemsSource = _listSavedEntity.OrderBy(p => p.ExchangeName);
                    }
                    if (!IsWhileLoading)
                    {
                        this.AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                        mSearchBox.Open(true);
                        mSearchBox.GridView.ShowGroupPanel = false;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Receives the settlement rows for the chosen date. On success, the first row gets default
        /// series codes, saved settings are merged, the grid and detail panel are bound, and each
        /// row's TransactionDate is set to the picked day. With no rows or an error, a blank entity
        /// and an empty list are bound and focus returns to the date field. Either way the shared
        /// detail checkboxes are disabled until a selected row is focused.
        /// </summary>
        private void objQuanevo_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            objQuanevo.getSettlementmasterCompleted -= objQuanevo_getSettlementmasterCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<Model.BillDataGenerationEntity>>(e.Result, out _listBillDataGenerationEntity)
                && _listBillDataGenerationEntity != null && _listBillDataGenerationEntity.Count > 0)
                {
                    if (_listSeries != null && _listSeries.Count > 0)
                    {
                        _listBillDataGenerationEntity[0].SeriesCode = _listSeries[0].SERIESCODE;
                        _listBillDataGenerationEntity[0].SubscriptionSeriesCode = _listSeries[0].SERIESCODE;
                    }

                    // Saved settings must be applied before binding, so the grid shows the merged
                    // values on first display.
                    AssignSavedBillData();
                    gridSettlement.ItemsSource = _listBillDataGenerationEntity;
                    LayoutRoot.DataContext = _listBillDataGenerationEntity[0];
                    _listBillDataGenerationEntity.ForEach(x => x.TransactionDate = dtTransaction.DateTime.Date);
                }
                else
                {

                    _objBillDataGenerationEntity = new Model.BillDataGenerationEntity()
                    {
                        PostingEnable = false,
                        SubscriptionEnable = false,
                        EnableChgOrderBrokProsFees = false,
                        RunOneSideBrok = false,
                        RunMinBrok = false,
                        EnableProsFees = false,
                        EnableNewGuideLines = false,
                        EnableRunCarryForBrok = false,
                        EnableRunDelBrok = false,
                        EnableRunOptWriteBrok = false,
                        EnableRunMinBrok = false,
                        EnableRunOneSideBrok = false,
                        SubBrokDate = DateTime.Now,
                        SubscriptionDate = DateTime.Now,
                        SubscriptionEnable1 = false,
                        PostingEnable1 = false
                    };
                    LayoutRoot.DataContext = _objBillDataGenerationEntity;
                    _listBillDataGenerationEntity = new List<Model.BillDataGenerationEntity>();
                    gridSettlement.ItemsSource = _listBillDataGenerationEntity;
                    dtTransaction.Focus();
                }
                chkRunTurnBrok.IsEnabled = false;
                if (chkbilldataOpt != null)
                    chkbilldataOpt.IsEnabled = false;
                chkProceeBillData.IsEnabled = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completes the global call. On success every row in the list, selected or not, is marked
        /// "Global Bill Generated" and the report tabs are opened. On failure only rows still
        /// processing take the error text. In both cases the grid, Refresh button and date field
        /// are re-enabled and the indicator stops.
        /// </summary>
        private void objQuanevo_GlobalBillDataGenerationCompleted(object sender, GlobalBillDataGenerationCompletedEventArgs e)
        {
            objQuanevo.GlobalBillDataGenerationCompleted -= objQuanevo_GlobalBillDataGenerationCompleted;
            ButCrud.EnableButton(ButtonType.Refresh, true);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                _listBillDataGenerationEntity.ForEach(x => x.RowStatus = "Global Bill Generated");
                gridSettlement.RefreshData();
                gridSettlement.IsEnabled = true;
                myFlipper.StopTimer();
                CreateTabs();
            }
            else
            {
                _listBillDataGenerationEntity.Where(x => x.RowStatus == "Processing......").ToList().ForEach(x => x.RowStatus = DeCompressor.ErrorHandleMessage(e.Error));
                gridSettlement.RefreshData();
                gridSettlement.IsEnabled = true;
                myFlipper.StopTimer();
            }
            dtTransaction.IsEnabled = true;
        }

        #endregion Web Services

        #region Interface Methods
        /// <summary>
        /// Title used by the hosting shell for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Bill Data Generation";
        }
        /// <summary>
        /// The date field gets first focus, since picking a date is what loads the settlement rows.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return this.dtTransaction;
            }
        }
        #endregion Interface Methods
        #region IDisposable Members
        /// <summary>
        /// To Dispose("When correct close of form used)
        /// </summary>
        public void Dispose()
        {
            // Releases the screen's references so it can be collected. The data lists and the
            // helper windows' grids are cleared, the service client's pending call is aborted, the
            // event handlers this screen attached are detached, and every named control and layout
            // element is emptied and set to null. After this the screen cannot be used again.
            _listNarration = null;
            _listSeries = null;
            _listClient = null;
            _listBillDataGenerationEntity = null;
            _listSavedEntity = null;
            frmSearch = null;
            _objBillDataGenerationEntity = null;
            chkbilldataOpt = chkSubchg = chkenableposting = null;
            _SettlementDetails = null;
            ControlHasFocus = null;
            objNotesPrefixMaster = null;
            objSettleMaster = null;
            frmWindow = null;
            BillDataSelectedRow = null;

            // If the search window is still set, its handlers are detached and its grid emptied
            // before the reference is dropped.
            if (frmSearch != null)
            {
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(this.frmSearch_SearchDone);
                frmSearch.Closed -= new EventHandler(this.frmSearch_Closed);
                if (frmSearch.GridControl != null)
                {
                    frmSearch.GridControl.Columns.Clear();
                    frmSearch.ItemsSource = null;
                    frmSearch.GridControl.ItemsSource = null;
                }
                frmSearch = null;
            }
            if (mSearchBox != null)
            {
                if (mSearchBox.GridControl != null)
                {
                    mSearchBox.GridControl.Columns.Clear();
                    mSearchBox.GridControl.ItemsSource = null;
                    mSearchBox.GridControl = null;
                }
                mSearchBox = null;
            }

            // Abort cancels any pending call on the client currently held in objQuanevo. The five
            // method-group handlers are then detached from it; handlers attached as lambdas
            // elsewhere cannot be removed this way.
            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getSelectionDetailsCompleted -= new EventHandler<getSelectionDetailsCompletedEventArgs>(this.objQuanevo_getSelectionDetailsCompleted);
                objQuanevo.getSavedSettlementsCompleted -= new EventHandler<getSavedSettlementsCompletedEventArgs>(this.objQuanevo_getSavedSettlementsCompleted);
                objQuanevo.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(this.objQuanevo_getSettlementmasterCompleted);
                objQuanevo.Execute_ContractNumberCompleted -= objQuanevo_Execute_ContractNumberCompleted;
                objQuanevo.GlobalBillDataGenerationCompleted -= objQuanevo_GlobalBillDataGenerationCompleted;
            }
            objQuanevo = null;
            // Lookup, focus and checkbox handlers are detached before the controls are set to null
            // below.
            cboNarration.SelectedIndexChangedHandler -= cboNarration_SelectedIndexChangedHandler;
            cboSubscriptionNarrCode.SelectedIndexChangedHandler -= cboSubscriptionNarrCode_SelectedIndexChangedHandler;
            cboSeries.SelectedIndexChangedHandler -= cboSeries_SelectedIndexChangedHandler;
            txtLevel1.LostFocus -= txtLevel1_LostFocus;
            txtLevel2.LostFocus -= txtLevel2_LostFocus;
            txtLevel3.LostFocus -= txtLevel3_LostFocus;
            txtLevel4.LostFocus -= txtLevel4_LostFocus;
            txtSCode.LostFocus -= txtSCode_LostFocus;
            if (chkbilldataOpt != null)
                chkbilldataOpt.Checked -= chkBillDataOption_Checked;
            if (chkbilldataOpt != null)
                chkbilldataOpt.Unchecked -= chkBillDataOption_Unchecked;
            
            if (chkbilldataOpt != null)
                chkbilldataOpt.Loaded -= chkBillDataOption_Loaded;
            dtTransaction.Validate -= dtTransaction_LostFocus;
            dgvSettlement.CellValueChanged -= TableView_CellValueChanged;
            dgvSettlement.FocusedRowChanged -= dgcSettlement_FocusedRowChanged;
            if (chkSubchg != null)
                chkSubchg.Loaded -= chkSubscriptionCharges_Loaded;
            if (chkenableposting != null)
            {
                chkenableposting.Loaded -= chkEnablePosting_Loaded;
                chkenableposting.Checked -= chkEnablePosting_Checked;
            }
            txtLevel1.GotFocus -= txtLevel1_GotFocus;
            txtLevel2.GotFocus -= txtLevel2_GotFocus;
            txtLevel3.GotFocus -= txtLevel3_GotFocus;
            txtLevel4.GotFocus -= txtLevel4_GotFocus;
            txtSCode.GotFocus -= txtSCode_GotFocus;
            dtTransaction = null;
            myFlipper = null;
            gcSelect = null;
            gcExchnage = null;
            gcExchnageOperation = null;
            gcBookType = null;

            gcSettlement = null;
            gcToSettleIn = null;
            gcFrom = null;
            gcTo = null;
            chkPostingEnable = null;
            gcPostingEnable = null;
            gcDrPosting = null;
            gcCrPosting = null;
            gcStatus = null;
            dgvSettlement = null;
            // The grid's columns and items are cleared so the grid stops holding the row list.
            gridSettlement.Columns.Clear();
            gridSettlement.ItemsSource = null;
            gridSettlement = null;
            chkRunOneSideBrok = null;
            chkRunDelBrok = null;
            chkRunCarryForBrok = null;
            chkRunTurnBrok = null;
            chkRunOptWriteBrok = null;
            chkRunMinBrok = null;

            chkProceeBillData = null;
            chkNewGuidLines = null;

            chkProceeGlobalBillData = null;
            chkIncludeBF = null;
            chkApplyMarket = null;
            chkIgnoreSEBIRule = null;
            chkChargeMinProsFees = null;
            chkMinBrokScripLevel = null;
            txtNumber = null;
            dtSubBrok = null;
            txtLevel1 = null;
            txtLevelDesc = null;
            txtLevel2 = null;
            txtLevel2Desc = null;
            txtLevel3 = null;
            txtLevel3Desc = null;
            txtLevel4 = null;
            txtLevel4Desc = null;
            chkUseSelectedSeries = null;
            chkRegSubBrokOnly = null;
            txtSubBrokNarr1 = null;
            txtSubBrokNarr2 = null;
            txtSubBrokNarr3 = null;
            txtSubBrokNarr4 = null;
            dtSubscription = null;
            txtSCode = null;
            txtSCodeDesc = null;
            txtSubScriptionNarr1 = null;
            txtSubScriptionNarr2 = null;
            txtSubScriptionNarr3 = null;
            txtSubScriptionNarr4 = null;
            chkDelBrokIgnore = null;
            chkChgOrderBrokProsFees = null;
            chkGenComContNo = null;
            chkGenContNo = null;
            chkIncAucContGen = null;
            // Lookup item sources are cleared before the lookups are dropped, so the narration and
            // series lists are not kept alive through them.
            cboSeries.ItemsSource = null; cboNarration.ItemsSource = null; cboSubscriptionSeries.ItemsSource = null; cboSubscriptionNarrCode.ItemsSource = null;
            cboSeries = null;
            cboNarration = null;
            cboSubscriptionSeries = null;
            cboSubscriptionNarrCode = null;
            layoutGroup15.Children.Clear();
            layoutGroup1.Children.Clear();
            layoutGroup14.Children.Clear();
            dxTabSubscriptionChrg.Content = null;
            dxTabSubBrokPstng.Content = null;
            dxTabBillDataOption.Content = null;
            dxTabSubscriptionChrg = null;
            dxTabSubBrokPstng = null;
            dxTabBillDataOption = null;
            // Tab contents and layout groups are emptied, so child controls no longer hold
            // references through their parents.
            dxTabControl.Items.Clear();
            dxTabControl = null;
            if (cboOptionCriteria != null)
            {
                cboOptionCriteria.DataContext = null;
                cboOptionCriteria.ItemsSource = null;
                cboOptionCriteria.DisplayMember = null;
                cboOptionCriteria.ValueMember = null;
            }
            cboOptionCriteria = null;
            chkMinBrokScripLevel = null;
            chkOptionPreCheck = null;
            chkSelect = null;
            // Each layout group is emptied, its header cleared, and the reference set to null; the
            // same pattern repeats for all groups.
            laygrpMain.Children.Clear();
            laygrpMain.Header = null;
            laygrpMain = null;
            layGrpSubBrokNarr.Children.Clear();
            layGrpSubBrokNarr.Header = null;
            layGrpSubBrokNarr = null;
            laygrpSubBrokPost1.Children.Clear();
            laygrpSubBrokPost1.Header = null;
            laygrpSubBrokPost1 = null;
            laygrpSubChrg.Children.Clear();
            laygrpSubChrg.Header = null;
            laygrpSubChrg = null;
            laygrpSubscriptionNarr.Children.Clear();
            laygrpSubscriptionNarr.Header = null;
            laygrpSubscriptionNarr = null;
            layoutFlip.Children.Clear();
            layoutFlip.Header = null;
            layoutFlip = null;
            layoutGroup1.Children.Clear();
            layoutGroup1.Header = null;
            layoutGroup1 = null;
            layoutGroup10.Children.Clear();
            layoutGroup10.Header = null;
            layoutGroup10 = null;
            layoutGroup11.Children.Clear();
            layoutGroup11.Header = null;
            layoutGroup11 = null;
            layoutGroup12.Children.Clear();
            layoutGroup12.Header = null;
            layoutGroup12 = null;
            layoutGroup13.Children.Clear();
            layoutGroup13.Header = null;
            layoutGroup13 = null;
            layoutGroup14.Children.Clear();
            layoutGroup14.Header = null;
            layoutGroup14 = null;
            layoutGroup15.Children.Clear();
            layoutGroup15.Header = null;
            layoutGroup15 = null;
            layoutGroup16.Children.Clear();
            layoutGroup16.Header = null;
            layoutGroup16 = null;
            layoutGroup17.Children.Clear();
            layoutGroup17.Header = null;
            layoutGroup17 = null;
            layoutGroup18.Children.Clear();
            layoutGroup18.Header = null;
            layoutGroup18 = null;
            layoutGroup19.Children.Clear();
            layoutGroup19.Header = null;
            layoutGroup19 = null;
            layoutGroup20.Children.Clear();
            layoutGroup20.Header = null;
            layoutGroup20 = null;
            layoutGroup23.Children.Clear();
            layoutGroup23.Header = null;
            layoutGroup23 = null;
            layoutGroup24.Children.Clear();
            layoutGroup24.Header = null;
            layoutGroup24 = null;
            layoutGroup25.Children.Clear();
            layoutGroup25.Header = null;
            layoutGroup25 = null;
            layoutGroup3.Children.Clear();
            layoutGroup3.Header = null;
            layoutGroup3 = null;
            layoutGroup6.Children.Clear();
            layoutGroup6.Header = null;
            layoutGroup6 = null;
            lycusto.Children.Clear();
            lycusto.Header = null;
            lycusto = null;
            // Each layout item has its label and content cleared before the reference is set to
            // null; the same pattern continues to the end.
            layitemlevel1.Label = null;
            layitemlevel1.Content = null;
            layitemlevel1 = null;
            layitemlevel2.Label = null;
            layitemlevel2.Content = null;
            layitemlevel2 = null;
            layitemlevel3.Label = null;
            layitemlevel3.Content = null;
            layitemlevel3 = null;
            layitemlevel4.Label = null;
            layitemlevel4.Content = null;
            layitemlevel4 = null;
            layitemlevelseries.Label = null;
            layitemlevelseries.Content = null;
            layitemlevelseries = null;
            layoutItem12.Label = null;
            layoutItem12.Content = null;
            layoutItem12 = null;
            layoutItem14.Label = null;
            layoutItem14.Content = null;
            layoutItem14 = null;
            layoutItem15.Label = null;
            layoutItem15.Content = null;
            layoutItem15 = null;
            layoutItem20.Label = null;
            layoutItem20.Content = null;
            layoutItem20 = null;
            layoutItem21.Label = null;
            layoutItem21.Content = null;
            layoutItem21 = null;
            layoutItem22.Label = null;
            layoutItem22.Content = null;
            layoutItem22 = null;
            layoutItem23.Label = null;
            layoutItem23.Content = null;
            layoutItem23 = null;
            layoutItem24.Label = null;
            layoutItem24.Content = null;
            layoutItem24 = null;
            layoutItem25.Label = null;
            layoutItem25.Content = null;
            layoutItem25 = null;
            layoutItem26.Label = null;
            layoutItem26.Content = null;
            layoutItem26 = null;
            layoutItem27.Label = null;
            layoutItem27.Content = null;
            layoutItem27 = null;
            layoutItem28.Label = null;
            layoutItem28.Content = null;
            layoutItem28 = null;
            layoutItem29.Label = null;
            layoutItem29.Content = null;
            layoutItem29 = null;
            layoutItem30.Label = null;
            layoutItem30.Content = null;
            layoutItem30 = null;
            layoutItem31.Label = null;
            layoutItem31.Content = null;
            layoutItem31 = null;
            layoutItem32.Label = null;
            layoutItem32.Content = null;
            layoutItem32 = null;
            layoutItem33.Label = null;
            layoutItem33.Content = null;
            layoutItem33 = null;
            layoutItem34.Label = null;
            layoutItem34.Content = null;
            layoutItem34 = null;
            layoutItem35.Label = null;
            layoutItem35.Content = null;
            layoutItem35 = null;
            layoutItem36.Label = null;
            layoutItem36.Content = null;
            layoutItem36 = null;
            layoutItem37.Label = null;
            layoutItem37.Content = null;
            layoutItem37 = null;
            layoutItem38.Label = null;
            layoutItem38.Content = null;
            layoutItem38 = null;
            layoutItem39.Label = null;
            layoutItem39.Content = null;
            layoutItem39 = null;
            layoutItem40.Label = null;
            layoutItem40.Content = null;
            layoutItem40 = null;
            layoutItem41.Label = null;
            layoutItem41.Content = null;
            layoutItem41 = null;
            layoutItem42.Label = null;
            layoutItem42.Content = null;
            layoutItem42 = null;
            layoutItem43.Label = null;
            layoutItem43.Content = null;
            layoutItem43 = null;
            layoutItem44.Label = null;
            layoutItem44.Content = null;
            layoutItem44 = null;
            layoutItem45.Label = null;
            layoutItem45.Content = null;
            layoutItem45 = null;
            layoutItem46.Label = null;
            layoutItem46.Content = null;
            layoutItem46 = null;
            layoutItem47.Label = null;
            layoutItem47.Content = null;
            layoutItem47 = null;
            layoutItem48.Label = null;
            layoutItem48.Content = null;
            layoutItem48 = null;
            layoutItem49.Label = null;
            layoutItem49.Content = null;
            layoutItem49 = null;
            layoutItem50.Label = null;
            layoutItem50.Content = null;
            layoutItem50 = null;
            layoutItem51.Label = null;
            layoutItem51.Content = null;
            layoutItem51 = null;
            layoutItem52.Label = null;
            layoutItem52.Content = null;
            layoutItem52 = null;
            layoutItem53.Label = null;
            layoutItem53.Content = null;
            layoutItem53 = null;
            layoutItem6.Label = null;
            layoutItem6.Content = null;
            layoutItem6 = null;
            layoutItem7.Label = null;
            layoutItem7.Content = null;
            layoutItem7 = null;
            layoutItem8.Label = null;
            layoutItem8.Content = null;
            layoutItem8 = null;
            layoutItem9.Label = null;
            layoutItem9.Content = null;
            layoutItem9 = null;
            layoutItem11.Label = null;
            layoutItem11.Content = null;
            layoutItem11 = null;
            chkIncludeCustodian = null;
            layoutgrpother = null;
            layoutItem10.Label = null;
            layoutItem10.Content = null;
            layoutItem10 = null;
            // LayoutRoot is dropped last, after every element and binding inside it has been
            // cleared.
            LayoutRoot = null;
        }

        #endregion IDisposable Members

    }
}
