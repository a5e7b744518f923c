/*
 * Edits pending demat transfer rows for a chosen transaction date and settlement set, then uploads
 * the marked rows to a server as a compressed file. The date triggers a settlement request whose
 * reply fills leExchBookType and, through ExchDetail, the shared CashString, FoString and
 * tcTempSettlement that Refresh and the searches need. Refresh loads rows into grdAutoBrTransTrf,
 * where ROWSTATE "U" means marked and the demat option decides editable columns and validation.
 * Cell edits, the transfer-client box and Save each start asynchronous service calls whose
 * handlers write results back into the grid.
 */
using System;
using System.Windows;
using AppControls;
using System.Windows.Controls;
using System.Windows.Input;
using System.Reflection;
using System.Collections.Generic;
using Model;
using DevExpress.Xpf.Editors;
using System.Linq;
using System.Globalization;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Controls;
using System.Windows.Threading;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using FenraTo.MainReportProxy;


namespace FenraTo.DayToDay.DematShInOutward
{
    /// <summary>
    /// Interaction logic for AutoDematModification.xaml
    /// </summary>
    public partial class AutoDematModification : BaseControl, IBaseControl
    {
         #region Variable Declaration

        /// <summary>
        /// Settlement selection string from Helper.ExchBookSettleSepCashFO, rewritten by ExchDetail
        /// so "FoSauda" and "Sauda" become "Demat". fnRefreshClick treats null or empty as no
        /// settlement chosen and refuses to load rows.
        /// </summary>
        private string tcTempSettlement = null;
        /// <summary>
        /// Cash-side selection string filled by ExchDetail. The client and scrip search handlers
        /// send a request only when this or FoString is non-blank, so a failed settlement load,
        /// which blanks both, blocks those searches.
        /// </summary>
        private string CashString = null;
        /// <summary>
        /// F&amp;O-side counterpart of CashString, filled and rewritten in the same way by
        /// ExchDetail and passed next to it in every client, scrip and refresh request.
        /// </summary>
        private string FoString = null;
        private string tcExchangecode = string.Empty;
        private string tcBooktypecode = string.Empty;
        private string lcXmlFileName = string.Empty;
        /// <summary>
        /// Holds "Refresh" or "Save". Each toolbar delegate sets it before calling its handler, and
        /// ValidateData reads it to choose which checks to run.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Set to "AutoDematTranSave" just before an upload starts. The upload-completed handler
        /// calls the save service only when it still holds that value.
        /// </summary>
        private string cUserState = string.Empty;
        private getSearchData _SelectedSearchRecord;
        private getClientlisttable _CurrentClient = null;
        /// <summary>
        /// Receives the tnVallan out value from Helper.ExchBookSettleSepCashFO in ExchDetail.
        /// </summary>
        private int tnVallan = 0;
        /// <summary>
        /// Set to 11 in leExchBookTypeLoad and passed as the first argument of the settlement
        /// master request.
        /// </summary>
        private int tnAnglSelectionExch = 0;
        /// <summary>
        /// True until the first settlement reply has been handled. While it is true, a reply that
        /// carries an error is skipped without reaching DeCompressor.ErrorHandle, so an error on
        /// the very first load shows nothing. Later errors go through normal handling.
        /// </summary>
        private bool bPageLoad = true;
        /// <summary>
        /// Date for which settlements were last requested. The date box's lost-focus handlers
        /// compare against it, so settlements reload only when the date actually changes.
        /// </summary>
        private DateTime dtTempDate = DateTime.Today;
        /// <summary>
        /// Full list of demat options. When Inward is chosen, cboTransType_SelectedIndexChanged
        /// shows a three-item subset of it, matched by Str1.
        /// </summary>
        private List<tblld> lstDematOption = new List<tblld>();
        /// <summary>
        /// Assigned the same list object as lstDematOption in fnFillAllCombo, so Outward shows all
        /// six options.
        /// </summary>
        private List<tblld> lstOutwardDematOption = new List<tblld>();
        /// <summary>
        /// Settlement rows from the last settlement reply. Each row's NSelect is set to true on
        /// load, and fnRefreshClick takes the latest PAYOUT_DATE_S among the selected rows.
        /// </summary>
        private List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        /// <summary>
        /// Product master list loaded once at start-up. Editing NPRODUCTCODE under Change Demat ID
        /// looks the code up here to fill the description.
        /// </summary>
        private List<ProductMaster> lstProduct = new List<ProductMaster>();
        /// <summary>
        /// Client rows from the latest client search reply, replaced on every reply. The search
        /// window's SearchDone joins the codes of the rows whose NSelect is set.
        /// </summary>
        private List<Clientlist> ClientlistDetails = new List<Clientlist>();
        /// <summary>
        /// Scrip rows from the latest scrip search reply, replaced on every reply and read by the
        /// scrip SearchDone handler in the same way.
        /// </summary>
        private List<Scriplistcheck> ScripDetails = new List<Scriplistcheck>();
        private bool SortingFlag = false;
        private bool SortingFlagClient = false;
        /// <summary>
        /// Becomes true when the user answers Cancel to the "assign to all" prompt after a DP code
        /// lookup. From then on, later lookups fill only the focused row without asking. Nothing in
        /// this class sets it back to false.
        /// </summary>
        private bool CancelAll = false; 
        /// <summary>
        /// Uploader created for each confirmed save. Its completed and error handlers detach
        /// themselves when they run.
        /// </summary>
        private Uploader objUploader;
        private MainReportsServiceClient _loWebServer = null;
        /// <summary>
        /// Day-to-day service proxy. Many methods replace it with a fresh client before
        /// subscribing, and completion handlers unsubscribe through whatever instance the field
        /// holds at that moment.
        /// </summary>
        private DayToDayServiceClient loWebSrv = null;
        private string lcFilter = string.Empty;
        /// <summary>
        /// Client range search window, created anew by LoadSearchWin on each open.
        /// </summary>
        private LDSearchWindow frmSearch = null;
        private List<Clientlist> lstTempClientlist = new List<Clientlist>();
        /// <summary>
        /// Scratch list reused while filling the combo boxes. After fnFillAllCombo it is left as a
        /// new empty list.
        /// </summary>
        private List<tblld> _lotblld = new List<tblld>();
        private List<getClientlisttable> lstMaster = new List<getClientlisttable>();
        private List<CLDetMasterSC> listgridclients = new List<CLDetMasterSC>();
        private List<ListContainer> mContainer = new List<ListContainer>();
        /// <summary>
        /// Single search window reused for every transfer-client search opened from
        /// ButtonInfo_Click.
        /// </summary>
        private LDSearchWindow gcSearch = new LDSearchWindow();
        private MasterServiceClient _ClientProxy = null;
        /// <summary>
        /// DP entry last chosen in leDPCodeID. UpdateModifedRecord copies its DP code, DP ID,
        /// depository and product into each marked row.
        /// </summary>
        private ModADMDpIdDepository  selecteddpitem = new ModADMDpIdDepository();
        /// <summary>
        /// Scrip range search window, reused across openings; ScripUDS re-attaches its handlers
        /// each time.
        /// </summary>
        private LDSearchWindow mScripUDSSearchBox = new LDSearchWindow();
        private SearchBox mScripBrowseBox = new SearchBox();
        private List<Scriplistcheck> lstTempScriplist = new List<Scriplistcheck>();

        #endregion

        #region Page Load

        /// <summary>
        /// Sets up the screen in a fixed order. InitializeComponent must run first because CrudCall
        /// reads the named controls. Shortcut info is bound last.
        /// </summary>
        public AutoDematModification()
        {
            InitializeComponent();
            // Hands the crud toolbar to the base control as its current action control.
            _CurrActionControl = crud;

            CrudCall();
            RolesFlipInitalized();
        }

        #endregion

        #region CrudCall

        /// <summary>
        /// Builds the grid columns before anything looks columns up by field name, then starts the
        /// settlement request for today's date. It wires the toolbar delegates, disables all three
        /// buttons until the settlement reply enables Refresh, and finally fills the combos, which
        /// also starts the product request.
        /// </summary>
        private void CrudCall()
        {
            // Must precede every Columns["..."] lookup; the demat option and cell handlers index
            // columns by the field names created here.
            GridColumnGenerator();
            // Today's date is set before leExchBookTypeLoad, which parses the date box's display
            // text to choose the settlements.
            dtTransDt.EditValue = DateTime.Today;
            leExchBookTypeLoad();
            base.AllowMultipleInstance = false;

            // Each delegate records the action in CurrCRUDState before calling its handler,
            // because ValidateData branches on it. The delegate returns true whether or not
            // validation passed.
            crud.RefreshFunc = new Func<bool>(
                delegate
                {
                    CurrCRUDState = "Refresh";
                    fnRefreshClick();
                    return true;
                });
      
            crud.SaveFunc = new Func<bool>(
                delegate
                {
                    CurrCRUDState = "Save";
                    fnSaveClick();
                    return true;
                });

            crud.InfoFunc = new Func<bool>(
                delegate
                {
                    InfoClick();
                    return true;
                });
            // Ok on the transfer toolbar starts the Change Client Code transfer through fnOkClick.
            crudTrf.OkFunc = new Func<bool>(
                delegate
                {
                    fnOkClick();
                    return true;
                });
            // Diasble the Save Button Intially
            BtnEnableDissable(false, false, false);
            // Sets combo defaults and starts the asynchronous product master request; lstProduct
            // stays empty until that reply arrives.
            fnFillAllCombo();
            
            
        }
        private void InfoClick()
        {
            // Asks the base control to show the shortcut key grid filled by ShortCutBind.
            base.ShowShortcutKeyInfo = true;
        }

        private void RolesFlipInitalized()
        {
            //Added ShortCutkey settings
            ShortCutBind();
        }

        /// <summary>
        /// Each row gives an action name, its key combination and a description. The Save row also
        /// carries a fourth value naming two operations. The list is handed to the base control's
        /// shortcut grid.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lotbllds = new List<tbllds>();
            lotbllds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "DEMATINSERT/DEMATUPDATE" });
            lotbllds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lotbllds, true);

        }

        #endregion

        #region Control Events

        private void ButtonInfoScrip_Click(object sender, RoutedEventArgs e)
        {
            // Opens the scrip range search; the Space key does the same through
            // ButtonInfo_KeyDown.
            ScripUDS();
        }
        private void ButtonInfo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                ScripUDS();
        }
        /// <summary>
        /// Reloads settlements only when the date differs from the one last used. dtTempDate is
        /// updated first, so a second focus loss on the same date does nothing.
        /// </summary>
        private void dtTransDt_LostFocus(object sender, RoutedEventArgs e)
        {
            if (dtTempDate != dtTransDt.DateTime)
            {
                dtTempDate = dtTransDt.DateTime;
                leExchBookTypeLoad();
            }
        }
        /// <summary>
        /// On a changed date, clears the settlement source and the dependent text boxes. Clearing
        /// ItemsSource matters because leExchBookTypeLoad only sends a new request while the source
        /// is null.
        /// </summary>
        private void dtTransDt_LostKeyboardFocus(object sender, System.Windows.Input.KeyboardFocusChangedEventArgs e)
        {
            if (dtTempDate != dtTransDt.DateTime)
            {
                leExchBookType.ItemsSource = null;
                leExchBookType.Text = cboSelStatus.Text = leClAccount.Text = leScrip.Text = string.Empty;
            }
        }
        /// <summary>
        /// Space toggles the marking of every row that shares the current row's NTRANSACTION and
        /// NSUBTRANS. Each row flips on its own: "U" or "UA" becomes "A", anything else becomes
        /// "U". For example, two rows with transaction 101 and sub-transaction 1, both "A", both
        /// become "U".
        /// </summary>
        private void vwAutoBrTransTrf_KeyDown(object sender, KeyEventArgs e)
        {
            if (grdAutoBrTransTrf.ItemsSource != null)
            {
                if (e.Key == Key.Space)
                {
                    List<ModAutoDematModification> lstTempState = (grdAutoBrTransTrf.ItemsSource as List<ModAutoDematModification>);
                    ModAutoDematModification loRow = grdAutoBrTransTrf.CurrentItem as ModAutoDematModification;
                    List<ModAutoDematModification> lstTemp = (from x in lstTempState
                                                              where
                                                                  x.NTRANSACTION == loRow.NTRANSACTION
                                                                  && x.NSUBTRANS == loRow.NSUBTRANS
                                                              select x).ToList<ModAutoDematModification>();
                    if (lstTemp != null)
                    {
                        foreach (ModAutoDematModification x1 in lstTemp)
                        {
                            if (x1.ROWSTATE == "U" || x1.ROWSTATE == "UA")
                                x1.ROWSTATE = "A";
                            else
                                x1.ROWSTATE = "U";

                        }
                    }
                }
            }
        }
        /// <summary>
        /// Bulk marking from cboSelStatus. Its value "M" (Mark All) sets every row's ROWSTATE to
        /// "U", and its value "U" (Unmark All) sets every row to "A". The combo value and the row
        /// state therefore use different codes. Nothing happens while the grid has no rows.
        /// </summary>
        private void cboSelStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            List<ModAutoDematModification> lstTempState = new List<ModAutoDematModification>();
            lstTempState = grdAutoBrTransTrf.ItemsSource as List<ModAutoDematModification>;

            if (grdAutoBrTransTrf.ItemsSource != null)
            {
                string lcCombSelStatus = (cboSelStatus.SelectedItem as tblld).Str1;
                if (lcCombSelStatus == "M")
                {
                    foreach (ModAutoDematModification lrEnableAllContract in lstTempState)
                        lrEnableAllContract.ROWSTATE = "U";
                }
                else if (lcCombSelStatus == "U")
                {
                    foreach (ModAutoDematModification lrDisableAllContract in lstTempState)
                        lrDisableAllContract.ROWSTATE = "A";
                }
            }
        }
        /// <summary>
        /// Reads the chosen settlements into the shared strings once the popup closes. With no
        /// settlements loaded it shows a message instead.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (leExchBookType.ItemsSource != null)
                ExchDetail();
            else
                MessageHelper.Show("Exchange & Settlement Details not Selected", "Auto Demat Modification", leExchBookType);
           
        }
        /// <summary>
        /// Inward limits the demat options to Change Demat ID, Mark Direct Transfer and Change
        /// Client Code, matched on Str1. Any other type, that is Outward, shows all six options.
        /// </summary>
        private void cboTransType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            string lcTransType = (cboTransType.SelectedItem as tblld).Str1;
            if (lcTransType.Equals("Inward"))
            {
                List<tblld> ltblld = lstDematOption.Where(x => x.Str1 == "Change Demat ID"
                    || x.Str1 == "Mark Direct Transfer"
                    || x.Str1 == "Change Client Code").ToList<tblld>();
                cboDematOption.ItemsSource = ltblld;
            }
            else
                cboDematOption.ItemsSource = lstOutwardDematOption;
        }
        /// <summary>
        /// Dematerialized Optione SelectionChange Event,Based on the Selection the Grid value will be Displayed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cboDematOption_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // A cleared selection (index -1), for example after a save or cancel, locks the listed
            // grid columns and stops before any option-specific setup.
            if (cboDematOption.SelectedIndex == -1)
            {
                grdAutoBrTransTrf.Columns["CDIRCLINT"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdAutoBrTransTrf.Columns["DTRANSFERDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdAutoBrTransTrf.Columns["CDPCODE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdAutoBrTransTrf.Columns["CDPID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdAutoBrTransTrf.Columns["NRECQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdAutoBrTransTrf.Columns["NGIVQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdAutoBrTransTrf.Columns["DTRANSFERDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdAutoBrTransTrf.Columns["CTRANSFERFLAG"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                return;
            }
            // Selecting any demat option enables the transfer toolbar's Ok button.
            crudTrf.EnableButton(ButtonType.Ok,true);

            string lcSelDemMethod = (cboDematOption.SelectedItem as tblld).Str1;
            string ltransType = (cboTransType.SelectedItem as tblld).Str1;
            // Accepts one to eight upper-case letters or digits and is reused for DP ID, DP code
            // and direct client code cells.
            TextEditSettings loTextEditSettingsClientCode = new TextEditSettings()
            {
                Mask = "[A-Z0-9]{1,8}",
                MaskType = MaskType.RegEx,
                MaskUseAsDisplayFormat = true,
                MaskAutoComplete = AutoCompleteType.Strong,
            };
            // Numeric mask with three decimal places, used for both quantity columns.
            TextEditSettings loTextEditSettingsNumbers = new TextEditSettings()
            {
                Mask = "######0.000;",
                MaskType = MaskType.Numeric,
                MaskUseAsDisplayFormat = true,
                MaskAutoComplete = AutoCompleteType.Strong,
            };
            // Day/month/four-digit-year mask for the transfer date column.
            DateEditSettings loDateEditSettings = new DateEditSettings()
            {
                Mask = "dd/MM/yyyy",
                MaskType = MaskType.DateTimeAdvancingCaret,
                MaskUseAsDisplayFormat = true,
                MaskAutoComplete = DevExpress.Xpf.Editors.AutoCompleteType.Optimistic,
            };
            // Locks the listed columns before the switch, so each case starts from these columns
            // read-only and unlocks only what its option needs. The quantity column it unlocks is
            // NRECQTY for Inward and NGIVQTY otherwise.
            grdAutoBrTransTrf.Columns["CDIRCLINT"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdAutoBrTransTrf.Columns["DTRANSFERDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdAutoBrTransTrf.Columns["CDPCODE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdAutoBrTransTrf.Columns["CDPID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdAutoBrTransTrf.Columns["NRECQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdAutoBrTransTrf.Columns["NGIVQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdAutoBrTransTrf.Columns["DTRANSFERDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdAutoBrTransTrf.Columns["CTRANSFERFLAG"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdAutoBrTransTrf.Columns["CDPID"].EditSettings = loTextEditSettingsClientCode;
            grdAutoBrTransTrf.Columns["NRECQTY"].EditSettings = loTextEditSettingsNumbers;
            grdAutoBrTransTrf.Columns["NGIVQTY"].EditSettings = loTextEditSettingsNumbers;
            grdAutoBrTransTrf.Columns["DTRANSFERDATE"].EditSettings = loDateEditSettings;

            switch (lcSelDemMethod)
            {
                // Only the quantity can be edited, and the cursor is placed on that column.
                case "Stop Transfer":
                    if (ltransType.Equals("Inward"))
                    {
                        grdAutoBrTransTrf.Columns["NRECQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["NRECQTY"];
                    }
                    else
                    {
                        grdAutoBrTransTrf.Columns["NGIVQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["NGIVQTY"];
                    }
                   
                    break;
                // Both options allow quantity and transfer date edits. They also show and unlock
                // the product code, whose edit fills the description under Change Demat ID, and
                // unlock the DP code, whose edit starts a DP lookup in
                // vwAutoBrTransTrf_CellValueChanged.
                case "Mark Transfer":
                case "Change Demat ID":
                    if (ltransType.Equals("Inward"))
                    {
                        grdAutoBrTransTrf.Columns["NRECQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["NRECQTY"];
                    }
                    else
                    {
                        grdAutoBrTransTrf.Columns["NGIVQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["NGIVQTY"];
                    }
                    grdAutoBrTransTrf.Columns["DTRANSFERDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdAutoBrTransTrf.Columns["NPRODUCTCODE"].Visible = true;
                    grdAutoBrTransTrf.Columns["NPRODUCTCODE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdAutoBrTransTrf.Columns["CDPCODE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdAutoBrTransTrf.Columns["CDPCODE"].EditSettings = loTextEditSettingsClientCode;
                    break;
                // Quantity and transfer date become editable. vwAutoBrTransTrf_ShowingEditor still
                // blocks those editors on rows whose CTRANSFERFLAG is "N".
                case "Change Execution Date":
                    if (ltransType.Equals("Inward"))
                    {
                        grdAutoBrTransTrf.Columns["NRECQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["NRECQTY"];
                    }
                    else
                    {
                        grdAutoBrTransTrf.Columns["NGIVQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["NGIVQTY"];
                    }
                    grdAutoBrTransTrf.Columns["DTRANSFERDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    break;
                // Unlocks the quantity, the direct client code and the transfer date, and starts
                // the cursor on the direct client code. Editing that code looks up its DP details.
                case "Mark Direct Transfer":
                    if (ltransType.Equals("Inward"))
                        grdAutoBrTransTrf.Columns["NRECQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    else
                        grdAutoBrTransTrf.Columns["NGIVQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdAutoBrTransTrf.Columns["CDIRCLINT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdAutoBrTransTrf.Columns["DTRANSFERDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["CDIRCLINT"];
                    grdAutoBrTransTrf.Columns["CDIRCLINT"].EditSettings = loTextEditSettingsClientCode;
                    break;
                // Enables the transfer client box and turns on Save and Ok with Refresh off, then
                // unlocks the quantity, transfer date and DP code.
                case "Change Client Code":
                    leTrfClAccount.IsEnabled = true;
                    BtnEnableDissable(false, true, true);
                    if (ltransType.Equals("Inward"))
                        grdAutoBrTransTrf.Columns["NRECQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    else
                        grdAutoBrTransTrf.Columns["NGIVQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdAutoBrTransTrf.Columns["DTRANSFERDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdAutoBrTransTrf.Columns["CDPCODE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdAutoBrTransTrf.Columns["CDPCODE"].EditSettings = loTextEditSettingsClientCode;
                    break;
            }
        }
        /// <summary>
        /// Reacts to three kinds of cell edit. A DP code edit looks up DP ID and depository, a
        /// direct client code edit looks up that client's DP details, and a product code edit fills
        /// the description. A blank or whitespace value skips all three.
        /// </summary>
        private void vwAutoBrTransTrf_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            string strDemaMethod, strDematTransType;
            strDemaMethod = (cboDematOption.SelectedItem as tblld).Str1;
            strDematTransType = (cboTransType.SelectedItem as tblld).Str1;

            // Under Mark Direct Transfer the DP code is not looked up here; that option takes its
            // DP code and ID from the direct-client branch below.
            if (e.Column.FieldName.Equals("CDPCODE") && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && strDemaMethod!="Mark Direct Transfer")
            {
                // The row's CINTERNALCODE and the typed DP code are sent, with the row handle as
                // user state. The reply refocuses that row before writing, so the result lands on
                // the edited row even if focus moved meanwhile.
                string lcAllocCode = Convert.ToString(grdAutoBrTransTrf.GetFocusedRowCellValue("CINTERNALCODE")).Trim();
                string lcDPCode = ((string)grdAutoBrTransTrf.GetFocusedRowCellValue("CDPCODE")).ToString().Trim();
                IsLoading = true;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.getDpCodeIDDepAsync(lcAllocCode, lcDPCode, e.RowHandle);
                loWebSrv.getDpCodeIDDepCompleted += new EventHandler<getDpCodeIDDepCompletedEventArgs>(delegate(object src, getDpCodeIDDepCompletedEventArgs we)
                {
                    IsLoading = false;
                    List<ModADMDpIdDepository> lstDpCodeID = null;
                    if (DeCompressor.ErrorHandle(we.Error) && DeCompressor.Execute<List<ModADMDpIdDepository>>(we.Result, out lstDpCodeID))
                    {
                        grdAutoBrTransTrf.View.FocusedRowHandle = Convert.ToInt32(we.UserState);
                        // Only the first returned entry is used. A blank CDPCODE there means the
                        // DP code was not found.
                        if (!string.IsNullOrWhiteSpace(lstDpCodeID[0].CDPCODE.Trim()))
                        {
                            // Entries whose CRESTRICTOUTGOING is "N" are applied. Any other value
                            // rejects the code and blanks the row's DP code and ID.
                            if (lstDpCodeID[0].CRESTRICTOUTGOING.Equals("N"))
                            {
                                if (!CancelAll)
                                {
                                    // Yes copies the DP details into every marked row of the same
                                    // client. Cancel fills only this row and stops the prompt for
                                    // the rest of the session. No fills only this row and asks
                                    // again next time.
                                    ErrorWindow.Result lresult = MessageHelper.Show("Do you want to Assign Value to all?", "Auto Demat Modification", MsgBoxBtnType.YesNoCancel);
                                    if (lresult.Equals(ErrorWindow.Result.Yes))
                                    {
                                        string ClientCode = ((string)grdAutoBrTransTrf.GetFocusedRowCellValue("CCLIENTCODE")).ToString().Trim();
                                        List<ModAutoDematModification> loSelAll = (List<ModAutoDematModification>)grdAutoBrTransTrf.ItemsSource;
                                        // For example, if client C1 has three rows marked "U", "U"
                                        // and "A", only the first two receive the new DP code, ID
                                        // and depository.
                                        List<ModAutoDematModification> Selected = loSelAll.Where(x => x.ROWSTATE == "U" && x.CCLIENTCODE.Trim() == ClientCode.Trim()).ToList();

                                        foreach (ModAutoDematModification x in Selected)
                                        {
                                            x.CDPID = lstDpCodeID[0].CDPID;
                                            x.CDPCODE = lstDpCodeID[0].CDPCODE;
                                            // The lookup returns the depository in CGIVDEPOSITORY.
                                            // Inward stores it as the receiving depository;
                                            // otherwise it goes into the giving depository.
                                            if (strDematTransType.Equals("Inward"))
                                                x.CRECDEPOSITORY = lstDpCodeID[0].CGIVDEPOSITORY;
                                            else
                                                x.CGIVDEPOSITORY = lstDpCodeID[0].CGIVDEPOSITORY;
                                        }
                                        // The row objects were changed directly, so the source is
                                        // reassigned and the grid refreshed to show the new
                                        // values.
                                        grdAutoBrTransTrf.ItemsSource = loSelAll;
                                        grdAutoBrTransTrf.RefreshData();
                                    }
                                    else if (lresult.Equals(ErrorWindow.Result.Cancel))
                                    {
                                        // Besides filling the focused row, the Cancel answer
                                        // clears the transfer client and DP code boxes. Focus
                                        // moves to the product description column.
                                        CancelAll = true;
                                        grdAutoBrTransTrf.SetFocusedRowCellValue("CDPID", lstDpCodeID[0].CDPID);
                                        grdAutoBrTransTrf.SetFocusedRowCellValue("CGIVDEPOSITORY", lstDpCodeID[0].CGIVDEPOSITORY); 
                                        if (strDematTransType.Equals("Inward"))
                                            grdAutoBrTransTrf.SetFocusedRowCellValue("CRECDEPOSITORY", lstDpCodeID[0].CGIVDEPOSITORY);
                                        else
                                            grdAutoBrTransTrf.SetFocusedRowCellValue("CGIVDEPOSITORY", lstDpCodeID[0].CGIVDEPOSITORY);
                                        grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["CPRODUCTDESCRIPTION"]; 
                                        leTrfClAccount.Text = string.Empty;
                                        leDPCodeID.Text = string.Empty;
                                        grdAutoBrTransTrf.Focus();  
                                    }
                                    else
                                    {
                                        grdAutoBrTransTrf.SetFocusedRowCellValue("CDPID", lstDpCodeID[0].CDPID);
                                        if (strDematTransType.Equals("Inward"))
                                            grdAutoBrTransTrf.SetFocusedRowCellValue("CRECDEPOSITORY", lstDpCodeID[0].CGIVDEPOSITORY);
                                        else
                                            grdAutoBrTransTrf.SetFocusedRowCellValue("CGIVDEPOSITORY", lstDpCodeID[0].CGIVDEPOSITORY);
                                        // After the No answer, the DP ID column is locked so the
                                        // looked-up ID is not overtyped.
                                        grdAutoBrTransTrf.Columns["CDPID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                        grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["CPRODUCTDESCRIPTION"]; 
                                        grdAutoBrTransTrf.Focus(); 
                                    }
                                }
                                else
                                { 
                                    // Once CancelAll is set, each lookup fills the focused row
                                    // silently, the same way the No answer does.
                                    grdAutoBrTransTrf.SetFocusedRowCellValue("CDPID", lstDpCodeID[0].CDPID);
                                    if (strDematTransType.Equals("Inward"))
                                        grdAutoBrTransTrf.SetFocusedRowCellValue("CRECDEPOSITORY", lstDpCodeID[0].CGIVDEPOSITORY);
                                    else
                                        grdAutoBrTransTrf.SetFocusedRowCellValue("CGIVDEPOSITORY", lstDpCodeID[0].CGIVDEPOSITORY);

                                    grdAutoBrTransTrf.Columns["CDPID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["CPRODUCTDESCRIPTION"]; 
                                    grdAutoBrTransTrf.Focus(); 
                                }
                            }
                            else
                            {
                              // The code is blanked with a single space, which
                              // string.IsNullOrWhiteSpace still treats as blank. fnSaveClick then
                              // refuses the save and lists this row's client.
                              MessageHelper.Show("To Transfer the Scrip it is Restricted", "Auto Demat Modification", grdAutoBrTransTrf); 
                              grdAutoBrTransTrf.SetFocusedRowCellValue("CDPCODE", " "); 
                              grdAutoBrTransTrf.SetFocusedRowCellValue("CDPID", " ");
                              grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["CPRODUCTDESCRIPTION"]; 
                            }
                            
                        }
                        else
                        {
                            // Not found: the DP code, DP ID and the direction's depository are
                            // blanked with a space, and the cursor moves to the DP ID column.
                            MessageHelper.Show("Dp Code does not Exist.", "Auto Demat Modification", grdAutoBrTransTrf);
                            grdAutoBrTransTrf.CurrentColumn = grdAutoBrTransTrf.Columns["CDPID"];
                            grdAutoBrTransTrf.SetFocusedRowCellValue("CDPCODE", " ");
                            grdAutoBrTransTrf.SetFocusedRowCellValue("CDPID", " ");
                            if (strDematTransType.Equals("Inward"))
                                grdAutoBrTransTrf.SetFocusedRowCellValue("CRECDEPOSITORY", " ");
                            else
                                grdAutoBrTransTrf.SetFocusedRowCellValue("CGIVDEPOSITORY", " ");
                        }
                    }
                });
            }
            else if (e.Column.FieldName.Equals("CDIRCLINT") && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
            {
                // The row's client code and the typed direct client code are sent. The first
                // result fills DP code, DP ID and direct client name, while an empty or failed
                // result leaves the row as it was. The handler is attached before the request is
                // sent.
                string lcClientCode = ((string)grdAutoBrTransTrf.GetFocusedRowCellValue("CCLIENTCODE")).ToString().Trim();
                string lcDirClInt = ((string)grdAutoBrTransTrf.GetFocusedRowCellValue("CDIRCLINT")).ToString().Trim();

                IsLoading = true;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.getDirectClientCompleted += new EventHandler<getDirectClientCompletedEventArgs>(delegate(object src, getDirectClientCompletedEventArgs we)
                {
                    IsLoading = false;
                    List<ModADMDircClient> lstClient = null;
                    if (DeCompressor.ErrorHandle(we.Error) && DeCompressor.Execute<List<ModADMDircClient>>(we.Result, out lstClient) && lstClient != null && lstClient.Count > 0)
                    {
                        grdAutoBrTransTrf.SetFocusedRowCellValue("CDPCODE", lstClient[0].CDPCODE);
                        grdAutoBrTransTrf.SetFocusedRowCellValue("CDPID", lstClient[0].CDPID);
                        grdAutoBrTransTrf.SetFocusedRowCellValue("CDIRNAME", lstClient[0].CCLIENTNAME);
                    }
                });
                loWebSrv.getDirectClientAsync(lcClientCode, lcDirClInt);
            }
            else if (e.Column.FieldName.Equals("NPRODUCTCODE") && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && strDemaMethod == "Change Demat ID")
            {
                // Applies only under Change Demat ID. The code is converted to an int and matched
                // against lstProduct; for example, code 5 found there copies its description into
                // the row. An unknown code shows a message and leaves the typed value in place.
                int lnProduct=Convert .ToInt32 ( grdAutoBrTransTrf.GetFocusedRowCellValue("NPRODUCTCODE"));
                List<ProductMaster> abc = lstProduct.Where(p => p.NPRODUCTCODE.Equals(lnProduct)).ToList();
                if (abc != null && abc.Count > 0)
                {
                    grdAutoBrTransTrf.SetFocusedRowCellValue("CPRODUCTDESCRIPTION", abc[0].CPRODUCTDESCRIPTION);
                }
                else
                    MessageHelper.Show("Invalid Product Code", "Auto Demat Modification", grdAutoBrTransTrf);


            }
          
                

        }
        /// <summary>
        /// Negative row handles are skipped. Under Change Execution Date, the received quantity,
        /// given quantity and transfer date editors are refused on rows whose CTRANSFERFLAG is "N".
        /// The flag is read from the focused row.
        /// </summary>
        private void vwAutoBrTransTrf_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (cboDematOption.SelectedItem!= null)
            {
                string selectedDematoption = (cboDematOption.SelectedItem as tblld).Str1;
                // The non-short-circuit & still evaluates both sides here, which is harmless
                // because both are plain comparisons.
                if (e.Column.FieldName.Equals("NRECQTY") & selectedDematoption.Equals("Change Execution Date"))
                {
                    if ((grdAutoBrTransTrf.GetFocusedRowCellValue("CTRANSFERFLAG")).ToString().Equals("N"))
                    {
                        e.Cancel = true;
                        MessageHelper.Show("Since Transfer Flag is Set to N. You cannot change the Recd Qty.");
                    }
                }
                else if (e.Column.FieldName.Equals("NGIVQTY") & selectedDematoption.Equals("Change Execution Date"))
                {
                    if ((grdAutoBrTransTrf.GetFocusedRowCellValue("CTRANSFERFLAG")).ToString().Equals("N"))
                    {
                        e.Cancel = true;
                        MessageHelper.Show("Since Transfer Flag is Set to N. You cannot change the Give Qty.");
                    }
                }
                else if (e.Column.FieldName.Equals("DTRANSFERDATE") & selectedDematoption.Equals("Change Execution Date"))
                {
                    if ((grdAutoBrTransTrf.GetFocusedRowCellValue("CTRANSFERFLAG")).ToString().Equals("N"))
                    {
                        e.Cancel = true;
                        MessageHelper.Show("Since Transfer Flag is Set to N. You cannot change the Transfer Date.");
                    }
                }
            }
            
        }
     
      #endregion
        
        #region GridColumnGenerator
        /// <summary>
        /// Six pipe-separated lists of 36 entries each describe the grid columns by position. For
        /// example, the 25th entries are caption "Rec.Qty.", field NRECQTY, width 80, format N3,
        /// editable Y and summary N. The field names are the keys used by every Columns["..."]
        /// lookup in this class.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                string listboxItem = string.Empty;
                string visiblestatus = string.Empty;
                string columnwidth = string.Empty;
                string lcCoulmnFormat = string.Empty;
                string lcEdiatable = string.Empty;
                string lcTotalSummary = string.Empty;
                // A local SearchBox is used here; the mScripBrowseBox field is left for the scrip
                // search window.
                SearchBox mScripBrowseBox = new SearchBox();

                listboxItem = "Trans.#|Sub Trans.#|Trans. Date|Exch.|BookType Code|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|Family Code|Branch Code|Terminal Code|Dealer Code|TeamLeader Code|Introducer Code|Relationship Code|Sub Family|Recd.Depository|Giv.Depository|ISIN Code|Dir. Client|Dir. Name|Rec.Qty.|Giv.Qty.|Transfer Flag|Transfer Date|Dp Code|DP ID|Product Code|Product Description|Originated From|Demat Source|Demat Trans|Alloc Code";
                visiblestatus = "NTRANSACTION|NSUBTRANS|DDTOFTRAN|CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CRECDEPOSITORY|CGIVDEPOSITORY|CISINCODE|CDIRCLINT|CDIRNAME|NRECQTY|NGIVQTY|CTRANSFERFLAG|DTRANSFERDATE|CDPCODE|CDPID|NPRODUCTCODE|CPRODUCTDESCRIPTION|NORIGINATEDFROM|CDEMATSOURCE|NDEMATTRANSACT|CALLOCCODE";
                columnwidth = "100|100|100|80|80|80|80|100|150|100|150|80|80|80|80|80|80|80|80|100|100|100|80|80|80|80|80|80|80|80|80|150|80|80|80|120";
                lcCoulmnFormat = "N|N|DT|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N3|N3|C|DT|C|C|N|C|N|C|N|C";
                lcEdiatable = "N|N|Y|Y|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|N|N|Y|Y|N|Y|Y|Y|N|Y|N|N|N|N";
                lcTotalSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                mScripBrowseBox.Generate(listboxItem, visiblestatus, lcEdiatable, columnwidth, lcCoulmnFormat, lcTotalSummary, grdAutoBrTransTrf, "", false, "", "");
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Parses the financial year bounds as dd/MM/yyyy, disables the buttons and locks the
        /// settlement box. A request is sent only when a date is shown and no settlements are
        /// loaded. Dates before the start or after the end of the year show a message and send
        /// nothing.
        /// </summary>
        private void leExchBookTypeLoad()
        {           
            DateTime loFinStartDate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime loFinEndDate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

            tnAnglSelectionExch = 11;
            BtnEnableDissable(false, false, false);
            leExchBookType.IsReadOnly = true;
            if (dtTransDt.DisplayText != null && leExchBookType.ItemsSource == null)
            {
                // The display text is passed through Helper.year4Dig before being parsed with the
                // same dd/MM/yyyy en-GB format as the year bounds.
                DateTime dtTransactionDt = DateTime.ParseExact(Helper.year4Dig(dtTransDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // if Trans.dt selected is outside the fin date
                if (dtTransactionDt < loFinStartDate)
                {
                    MessageHelper.Show("Transaction Date is Less than the opening date", "Transaction Date Problem", dtTransDt);
                    return;
                }
                else if (dtTransactionDt > loFinEndDate)
                {
                    MessageHelper.Show("Transaction Date is Greater than the Closing  date", "Transaction Date Problem", dtTransDt);
                    return;
                }
                else
                {
                    IsLoading = true;
                    _loWebServer = ServiceFactory.CreateMainReportsClient();
                    // The handler detaches itself when it runs, so each request is handled once.
                    _loWebServer.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                    _loWebServer.getSettlementmasterAsync(tnAnglSelectionExch, "", "", 0, dtTransactionDt);
                }
            }
        }
        /// <summary>
        /// Clears the box text, lets the helper read the chosen settlements into the exchange, book
        /// type, cash and F&amp;O outputs, then rewrites each string.
        /// </summary>
        private void ExchDetail()
        {
             leExchBookType.Text = string.Empty; 

             tcTempSettlement = Helper.ExchBookSettleSepCashFO(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnVallan, out CashString, out FoString);
             
            // The order matters. "FoSauda" is first turned into "Sauda" and then into "Demat",
            // whereas replacing "Sauda" first would leave "FoDemat". A plain "Sauda" becomes
            // "Demat" in the second step.
            tcTempSettlement = tcTempSettlement.Contains("FoSauda") ? tcTempSettlement.Replace("FoSauda", "Sauda") : tcTempSettlement;
            tcTempSettlement = tcTempSettlement.Contains("Sauda") ? tcTempSettlement.Replace("Sauda", "Demat") : tcTempSettlement;

            CashString = CashString.Contains("FoSauda") ? CashString.Replace("FoSauda", "Sauda") : CashString;
            CashString = CashString.Contains("Sauda") ? CashString.Replace("Sauda", "Demat") : CashString;   

            FoString = FoString.Contains("FoSauda") ? FoString.Replace("FoSauda", "Sauda") : FoString;
            FoString = FoString.Contains("Sauda") ? FoString.Replace("Sauda", "Demat") : FoString;
            // A fresh day-to-day proxy is created, which the transfer client path later reuses
            // without creating its own.
            loWebSrv = ServiceFactory.CreateDayToDayClient();
        }
       
        /// <summary>
        /// Sets the main toolbar's Refresh and Save buttons and the transfer toolbar's Ok button in
        /// one call.
        /// </summary>
        private void BtnEnableDissable(bool Refresh, bool Save,bool Ok)
        {
            crud.EnableButton(ButtonType.Refresh, Refresh);
            crud.EnableButton(ButtonType.Save, Save);
            crudTrf.EnableButton(ButtonType.Ok, Ok);
           
        }
        /// <summary>
        /// After ValidateData passes, marked rows with a blank DP code stop the save and their
        /// client codes are listed. For example, blanks on C1 and C2 give "Dp Code is blank for
        /// Clients, C1,C2". The remaining marked rows go to SaveAutoDemat.
        /// </summary>
        private void fnSaveClick()
        {
            if (ValidateData())
            {
                List<ModAutoDematModification> lstContractGrid = (List<ModAutoDematModification>)grdAutoBrTransTrf.ItemsSource;
                List<ModAutoDematModification> lstDpCode = new List<ModAutoDematModification>();
                string notvalid = string.Empty;
                lstDpCode = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.CDPCODE.ToString())) select row).ToList<ModAutoDematModification>();
                if (lstDpCode.Count > 0)
                {
                    notvalid = string.Join(",", lstDpCode.Select(x => x.CCLIENTCODE.Trim()));
                    MyMessageHelperEx.ShowError(this, "Dp Code is blank for Clients, " + notvalid);
                    return;
                }
                lstDpCode = (from row in lstContractGrid where (row.ROWSTATE == "U" && !string.IsNullOrWhiteSpace(row.CDPCODE.ToString())) select row).ToList<ModAutoDematModification>();
                string lcTransType = (cboTransType.SelectedItem as tblld).Str1;

                // Change Client Code also needs a transfer client code; this check reads the
                // combo's display text.
                if (cboDematOption.DisplayText.Equals("Change Client Code") && string.IsNullOrEmpty(leTrfClAccount.Text))
                {
                    MessageHelper.Show("Select Transfer Client Code for Change Client Code Demat Option ", "", leTrfClAccount);
                    return;
                }
                  
                SaveAutoDemat(lstDpCode);
            }
        }
        /// <summary>
        /// Requires a settlement string from ExchDetail. It converts ';' separators in the client
        /// and scrip ranges to ',', for example "A1;B2" becomes "A1,B2". It then requests rows
        /// using the latest payout date among the selected settlements, and the reply fills the
        /// grid.
        /// </summary>
        private void fnRefreshClick()
        {
            if (ValidateData())
            {
                if(tcTempSettlement != null && tcTempSettlement != string.Empty)
                {
                    IsLoading = true;
                    string lcClientRange = !string.IsNullOrWhiteSpace(leClAccount.Text) ? leClAccount.Text.Replace(";", ",") : string.Empty;
                    string lcScripRange = !string.IsNullOrWhiteSpace(leScrip.Text) ? leScrip.Text.Replace(";", ",") : string.Empty;
                    // Separate settlement arguments are derived from CashString and FoString by a
                    // further substring replacement and sent alongside the original
                    // tcTempSettlement.
                    string lcSelSetNoSauda = CashString.Replace("Sauda", "ExSauda");
                    string lcSelSetNoFoSauda = FoString.Replace("FoSauda", "FoexSauda");

                    string lcUploadMethod = (cboUploadMethod.SelectedItem as tblld).Str1;
                    string lcTransType = (cboTransType.SelectedItem as tblld).Str1;
                    string lcSelDepo = (cboDepository.SelectedItem as tblld).Str1;
                    DateTime loSelPayTo;
                    // Takes the payout dates of the settlement rows whose NSelect is set; all rows
                    // start selected after loading.
                    var lstTemp = ((leExchBookType.ItemsSource as List<getSettlementMaster>).Where(m1 => m1.NSelect).Select(m1 => m1.PAYOUT_DATE_S)).ToList<DateTime>();
                    loSelPayTo = lstTemp.Max();
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.GetAutoDematTransModificationCompleted += new EventHandler<FenraTo.DayToDayProxy.GetAutoDematTransModificationCompletedEventArgs>(loWebSrv_GetAutoDematTransModificationCompleted);
                    loWebSrv.GetAutoDematTransModificationAsync(lcSelSetNoSauda, dtTransDt.DateTime, loSelPayTo, lcClientRange, lcScripRange, lcUploadMethod, lcTransType, lcSelDepo, lcSelSetNoFoSauda, tcTempSettlement);

                }
                else
                    MessageHelper.Show("Exchange & Settlement Details not Selected", "Auto Demat Modification", leExchBookType);
                
            }
        }
        /// <summary>
        /// The transfer needs at least one marked row and a transfer client code. getClientDetails
        /// either rewrites the marked rows at once, when that client is already cached, or fetches
        /// the client and its DP codes first.
        /// </summary>
        private void fnOkClick()
        {
            List<ModAutoDematModification> lstContractGrid = (from row in (List<ModAutoDematModification>)grdAutoBrTransTrf.ItemsSource where (row.ROWSTATE == "U") select row).ToList();
            if (lstContractGrid != null && lstContractGrid.Count > 0)
            {
                if (!leTrfClAccount.DisplayText.Equals(string.Empty))
                {
                    if (leTrfClAccount.Text != null)
                        getClientDetails(leTrfClAccount.Text);
                    else
                        MessageHelper.Show("Please select New Client Code to Transfer Transaction", "Auto Demat Modification", leTrfClAccount);
                }
                else
                    MessageHelper.Show("Please select New Client Code to Transfer Transaction", "Auto Demat Modification", leTrfClAccount);
            }
            else
            {
                MessageHelper.Show("Please Select atleast One Record for Transaction Transfer", "Auto Demat Modification", grdAutoBrTransTrf);
            }                   
        }
        /// <summary>
        /// Returns false at the first failed check after showing its message; retValue never
        /// changes, so passing every check returns true. Save checks the required cells of marked
        /// rows per demat option, Refresh checks the type and the date range, and both need a
        /// client or scrip range.
        /// </summary>
        private bool ValidateData()
        {
            bool retValue = false;
            if (CurrCRUDState.Equals("Save"))
            {
                if (cboTransType.SelectedIndex == -1)
                {
                    MessageHelper.Show("Please select Transaction Type from the combobox.", "Auto Demat Modification", cboDematOption);
                    return retValue;
                }
                if (cboDematOption.SelectedIndex == -1)
                {
                    MessageHelper.Show("Please select Demat Option from the combobox.", "Auto Demat Modification", cboDematOption);
                    return retValue;
                }
                List<ModAutoDematModification> lstContractGrid = (List<ModAutoDematModification>)grdAutoBrTransTrf.ItemsSource;
                List<ModAutoDematModification> lstTemp = new List<ModAutoDematModification>();
                string lcDemMethod = (cboDematOption.SelectedItem as tblld).Str1;
                string lcTransType = (cboTransType.SelectedItem as tblld).Str1;
                switch (lcDemMethod)
                {
                    case "Stop Transfer":
                        if (lcTransType.Equals("Inward"))
                        {
                            // A row counts as missing a value when that value's text is empty or
                            // whitespace. Only rows marked "U" are checked.
                            lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.NRECQTY.ToString())) select row).ToList<ModAutoDematModification>();
                            if (lstTemp.Count > 0)
                            {
                                MessageHelper.Show("Recd. Quantity cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                                return retValue;
                            }
                        }
                        else
                        {
                            lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.NGIVQTY.ToString())) select row).ToList<ModAutoDematModification>();
                            if (lstTemp.Count > 0)
                            {
                                MessageHelper.Show("Give Quantity cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                                return retValue;
                            }
                        }
                        break;
                    case "Change Demat ID":
                    case "Mark Transfer":
                    case "Change Client Code":
                        if (lcTransType.Equals("Inward"))
                        {
                            lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.NRECQTY.ToString())) select row).ToList<ModAutoDematModification>();
                            if (lstTemp.Count > 0)
                            {
                                MessageHelper.Show("Recd. Quantity cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                                return retValue;
                            }
                        }
                        else
                        {
                            lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.NGIVQTY.ToString())) select row).ToList<ModAutoDematModification>();
                            if (lstTemp.Count > 0)
                            {
                                MessageHelper.Show("Give. Quantity cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                                return retValue;
                            }
                        }
                        break;
                    case "Change Execution Date":
                        if (lcTransType.Equals("Inward"))
                        {
                            lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.NRECQTY.ToString())) select row).ToList<ModAutoDematModification>();
                            if (lstTemp.Count > 0)
                            {
                                MessageHelper.Show("Recd. Quantity cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                                return retValue;
                            }
                        }
                        else
                        {
                            lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.NGIVQTY.ToString())) select row).ToList<ModAutoDematModification>();
                            if (lstTemp.Count > 0)
                            {
                                MessageHelper.Show("Give. Quantity cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                                return retValue;
                            }
                        }
                        // Change Execution Date additionally needs a transfer date on every marked
                        // row.
                        lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.DTRANSFERDATE.ToString())) select row).ToList<ModAutoDematModification>();
                        if (lstTemp.Count > 0)
                        {
                            MessageHelper.Show("Transfer Date cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                            return retValue;
                        }
                        break;
                    case "Mark Direct Transfer":
                        if (lcTransType.Equals("Inward"))
                        {
                            lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.NRECQTY.ToString())) select row).ToList<ModAutoDematModification>();
                            if (lstTemp.Count > 0)
                            {
                                MessageHelper.Show("Recd. Quantity cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                                return retValue;
                            }
                        }
                        else
                        {
                            lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.NGIVQTY.ToString())) select row).ToList<ModAutoDematModification>();
                            if (lstTemp.Count > 0)
                            {
                                MessageHelper.Show("Give. Quantity cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                                return retValue;
                            }
                        }
                        // Mark Direct Transfer also needs a direct client code and a transfer date
                        // on every marked row.
                        lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.CDIRCLINT.ToString())) select row).ToList<ModAutoDematModification>();
                        if (lstTemp.Count > 0)
                        {
                            MessageHelper.Show("Direct Client Code cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                            return retValue;
                        }
                        lstTemp = (from row in lstContractGrid where (row.ROWSTATE == "U" && string.IsNullOrWhiteSpace(row.DTRANSFERDATE.ToString())) select row).ToList<ModAutoDematModification>();
                        if (lstTemp.Count > 0)
                        {
                            MessageHelper.Show("Transfer Date cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                            return retValue;
                        }
                        break;
                }
            }
            else if (CurrCRUDState.Equals("Refresh"))
            {
                if (cboTransType.SelectedIndex == -1)
                {
                    MessageHelper.Show("Please select Transaction Type from the combobox.", "Auto Demat Modification", cboDematOption);
                    return retValue;
                }
                // Refresh checks against CurrentCompany.Startdate and Enddate, date parts only,
                // rather than the FinStartdate and FinEnddate used when loading settlements.
                DateTime loFinStartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
                DateTime loFinEndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;

                if (DateTime.Compare(loFinStartDate, dtTransDt.DateTime) > 0)
                {
                  
                    MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters","Transaction Date problem", dtTransDt);
                    return retValue;
                }
                if (DateTime.Compare(dtTransDt.DateTime, loFinEndDate) > 0)
                {
                    MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem",dtTransDt);
                    return retValue;
                }
            }
            // Runs for both Save and Refresh. For example, a client range "A1" with an empty scrip
            // range passes, and two empty ranges fail.
            if (leClAccount.Text.Equals(string.Empty) && leScrip.Text.Equals(string.Empty))
            {
                MessageHelper.Show("At least Client Code Or Scrip Code is Required", "Auto Demat Modification", cboDematOption);
                return retValue;
            }
            return !retValue;
        }
        /// <summary>
        /// true locks the filter controls and unlocks row marking and the demat option, as after a
        /// refresh loads rows. false reverses every one of them.
        /// </summary>
        private void EnableDissableControl(bool TrueFalse)
        {
            dtTransDt.IsReadOnly = TrueFalse;
            leExchBookType.IsReadOnly = TrueFalse;
            cboTransType.IsReadOnly = TrueFalse;
            leScrip.IsReadOnly = TrueFalse;
            leClAccount.IsReadOnly = TrueFalse;
            cboSelStatus.IsReadOnly = !TrueFalse;
            cboDepository.IsReadOnly = TrueFalse;
            cboUploadMethod.IsReadOnly = TrueFalse;
            cboDematOption.IsReadOnly = !TrueFalse;
        }
        /// <summary>
        /// Builds each combo from its own tblld list. The defaults are Unmark All, Outward, the
        /// second depository and All upload methods. The status and demat option combos stay
        /// read-only until a refresh loads rows.
        /// </summary>
        private void fnFillAllCombo()
        {
            _lotblld.Add(new tblld { Str1 = "M", Str2 = "Mark All" });
            _lotblld.Add(new tblld { Str1 = "U", Str2 = "Unmark All" });
            cboSelStatus.ItemsSource = _lotblld;
            cboSelStatus.SelectedIndex = 1; // Unmark All
            cboSelStatus.ValueMember = "Str1";
            cboSelStatus.DisplayMember = "Str2";
            cboSelStatus.IsReadOnly = true;

            // A new list is created for each combo so that no two combos share one ItemsSource.
            _lotblld = new List<tblld>();
            _lotblld.Add(new tblld { Str1 = "Inward", Str2 = "Inward" });
            _lotblld.Add(new tblld { Str1 = "Outward", Str2 = "Outward" });
            cboTransType.ItemsSource = _lotblld;
            cboTransType.SelectedIndex = 1; //Outward
            cboTransType.ValueMember = "Str1";
            cboTransType.DisplayMember = "Str2";

            _lotblld = new List<tblld>();
            _lotblld.Add(new tblld { Str1 = "CDSL", Str2 = "CDSL" });
            _lotblld.Add(new tblld { Str1 = "NSDL", Str2 = "NSDL" });
            cboDepository.ItemsSource = _lotblld;
            cboDepository.SelectedIndex = 1; // NSDL
            cboDepository.ValueMember = "Str1";
            cboDepository.DisplayMember = "Str2";

            _lotblld = new List<tblld>();
            _lotblld.Add(new tblld { Str1 = "All", Str2 = "All" });
            _lotblld.Add(new tblld { Str1 = "Ben. to Client", Str2 = "Ben. to Client" });
            _lotblld.Add(new tblld { Str1 = "DP 89", Str2 = "DP 89" });
            _lotblld.Add(new tblld { Str1 = "DP 75", Str2 = "DP 75" });
            _lotblld.Add(new tblld { Str1 = "DPD4", Str2 = "DPD4" });
            _lotblld.Add(new tblld { Str1 = "DPC9", Str2 = "DPC9" });
            _lotblld.Add(new tblld { Str1 = "Gismo", Str2 = "Gismo" });
            _lotblld.Add(new tblld { Str1 = "Manual", Str2 = "Manual" });
            _lotblld.Add(new tblld { Str1 = "Speed.cdsl.com", Str2 = "Speed.cdsl.com" });
            _lotblld.Add(new tblld { Str1 = "Speed.nsdl.com", Str2 = "Speed.nsdl.com" });
            cboUploadMethod.ItemsSource = _lotblld;
            cboUploadMethod.SelectedIndex = 0; // All
            cboUploadMethod.ValueMember = "Str1";
            cboUploadMethod.DisplayMember = "Str2";

            _lotblld = new List<tblld>();
            _lotblld.Add(new tblld { Str1 = "Stop Transfer", Str2 = "Stop Transfer" });
            _lotblld.Add(new tblld { Str1 = "Mark Transfer", Str2 = "Mark Transfer" });
            _lotblld.Add(new tblld { Str1 = "Change Execution Date", Str2 = "Change Execution Date" });
            _lotblld.Add(new tblld { Str1 = "Change Demat ID", Str2 = "Change Demat ID" });
            _lotblld.Add(new tblld { Str1 = "Mark Direct Transfer", Str2 = "Mark Direct Transfer" });
            _lotblld.Add(new tblld { Str1 = "Change Client Code", Str2 = "Change Client Code" });
            // Both option fields point to this same list; cboTransType_SelectedIndexChanged
            // filters it for Inward.
            lstDematOption = _lotblld;
            lstOutwardDematOption = _lotblld;
            cboDematOption.ItemsSource = _lotblld;
            cboDematOption.IsReadOnly = true;


            _lotblld = new List<tblld>();
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.getproductdetailsCompleted += new EventHandler<FenraTo.DayToDayProxy.getproductdetailsCompletedEventArgs>(loWebSrv_getproductdetailsCompleted);
            loWebSrv.getproductdetailsAsync();
        }
        
        /// <summary>
        /// Any row without a transfer date stops the save. Otherwise each row's CTRANSFERFLAG is
        /// set to "Y" and the user confirms. Yes serializes and uploads the marked rows, Cancel
        /// clears the grid and resets the screen, and No keeps the rows for further editing. An
        /// empty or null list skips the checks and goes straight to the prompt.
        /// </summary>
        private void SaveAutoDemat(List<ModAutoDematModification> vListDpCode)
        {
            if (vListDpCode != null && vListDpCode.Count > 0)
            {
                if (vListDpCode.Any(x => !x.DTRANSFERDATE.HasValue))
                {
                    MessageHelper.Show("Transfer Date cannot be left Blank", "Auto Demat Modification", grdAutoBrTransTrf);
                    return;
                }
                foreach (ModAutoDematModification row in vListDpCode)
                {
                    row.CTRANSFERFLAG = "Y";
                    if (!row.DTRANSFERDATE.HasValue )
                    {
                       return;
                    }
                }
            }
            ErrorWindow.Result lresult = MessageHelper.Show("Do you want to save Auto Demat Modification?", "Auto Demat Modification", MsgBoxBtnType.YesNoCancel);
            if (lresult == ErrorWindow.Result.Yes)
            {
                // The upload re-reads every marked row from the grid rather than only the rows
                // passed in, so marked rows are sent as they currently stand.
                List<ModAutoDematModification> loSelAll = (from row in (List<ModAutoDematModification>)grdAutoBrTransTrf.ItemsSource where (row.ROWSTATE == "U") select row).ToList();
                if (loSelAll != null && loSelAll.Count > 0)
                {
                    IsLoading = true;
                    // A new GUID per save gives each upload a distinct file name, and the same
                    // name is later passed to the save service.
                    lcXmlFileName = "AutoDematModiTransfer_" + Guid.NewGuid().ToString() + ".zip";
                    byte[] result = ServerSerialization.Client.Serialize(loSelAll);
                    byte[] fileResult = DeCompressor.GetCompressedByteArray(result);
                    cUserState = "AutoDematTranSave";
                    objUploader = new Uploader(lcXmlFileName, fileResult);
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
                else
                    MessageHelper.Show("Please Select atleast One Record for Transaction Transfer", "Auto Demat Modification", grdAutoBrTransTrf);
            }
            else if (lresult == ErrorWindow.Result.Cancel)
            {
                // Cancel clears the rows, unlocks the filters, enables only Refresh and clears
                // both combos, so the demat option handler locks the editable columns.
                grdAutoBrTransTrf.ItemsSource = null;
                BtnEnableDissable(true, false, false);
                EnableDissableControl(false);
                cboDematOption.SelectedIndex = -1;
                cboSelStatus.SelectedIndex = -1;

            }
            else if (lresult == ErrorWindow.Result.No)
            {
                // No keeps the rows and leaves the status and demat option combos editable, with
                // Save and Ok enabled.
                BtnEnableDissable(false, true, false);
                EnableDissableControl(false);
                cboDematOption.IsReadOnly = false;
                cboSelStatus.IsReadOnly = false;
                crudTrf.EnableButton(ButtonType.Ok, true);

            }

        }
        #endregion

        #region Client UDS
        private void ClientCodeLoad_Click(object sender, RoutedEventArgs e)
        {
            LoadSearchWin(); 
        }
        private void ClientCodeLoad_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                LoadSearchWin();
            }
        }
        /// <summary>
        /// A new window is created on every open, and its three handlers are attached here.
        /// frmSearch_Closed detaches them when the window closes.
        /// </summary>
        void LoadSearchWin()
        {
            frmSearch = new LDSearchWindow();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            GridSearchColumnGenerator();
            frmSearch.Show();
        }
        /// <summary>
        /// Defines twelve columns for the client range window, the first bound to NSelect so rows
        /// can be ticked. The lists are matched by position as in GridColumnGenerator.
        /// </summary>
        private void GridSearchColumnGenerator()
        {
            string listboxItem = string.Empty;
            string visiblestatus = string.Empty;
            string columnwidth = string.Empty;
            string lcCoulmnFormat = string.Empty;
            string lcEdiatable = string.Empty;
            string lcTotalSummary = string.Empty;
            SearchBox mSearchBoxUDS = new SearchBox();
            frmSearch.Columns.Clear();
            frmSearch.Title = "Client Demat Share Deletion ";
            listboxItem = "Select|Client Code|Client Name|Br. Code|Terminal Code|Family|Sub-Family|Remisser Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code";
            visiblestatus = "NSelect|CLIENTCODE|CLIENTNAME|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE";
            columnwidth = "70|150|200|100|100|100|100|100|100|100|100|100";
            lcCoulmnFormat = "K|C|C|C|C|C|C|C|C|C|C|C";
            lcEdiatable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lcTotalSummary = "N|N|N|N|N|N|N|N|N|N|N|N";
            mSearchBoxUDS.Generate(listboxItem, visiblestatus, lcEdiatable, columnwidth, lcCoulmnFormat, lcTotalSummary, frmSearch.GridControl, "", false, "", "");
        }
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
        }
        /// <summary>
        /// Joins the codes of ticked clients with commas into the client range, for example C1 and
        /// C3 give "C1,C3". The window is hidden rather than closed, and its letter-filter handler
        /// is detached.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    string strClientCode= string.Join(",", (from x in ClientlistDetails
                                                 where x.NSelect == true
                                                 select x.CLIENTCODE.Trim()));
                    leClAccount.Text = strClientCode;
                    frmSearch.Hide();
                    completedWork = false;
                    frmSearch.DataContext = null;
                    frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Turns the chosen filter label into a server filter: "All" becomes "Refresh", "0-9" is
        /// kept, and a letter such as "B" becomes "B%". "ClientCall" is sent as the user state so
        /// the shared reply handler knows which window to fill.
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

            if (!string.IsNullOrWhiteSpace(CashString) || !string.IsNullOrWhiteSpace(FoString))
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                frmSearch.GridControl.ShowLoadingPanel = true;
                loWebSrv.AutoDematCllistCompleted += new EventHandler<FenraTo.DayToDayProxy.AutoDematCllistCompletedEventArgs>(loWebSrv_AutoDematCllistCompleted);
                loWebSrv.AutoDematCllistAsync(CashString, FoString, "ClientCall", lcFilter, "ClientCall");
            }
            else
                MessageHelper.Show("No details exists for selected Settlement", "Settlement Selection Problem");
        }
        /// <summary>
        /// Filters the loaded clients locally. An empty filter keeps all of them, "0-9" keeps names
        /// whose first character is not a letter, and any other text keeps names starting with it.
        /// Duplicates are dropped by ClientlistComparer, and the rest is sorted by name then code.
        /// It needs loaded clients and a settlement text.
        /// </summary>
        void LoadClientList(string lcFilter)
        {
            if (ClientlistDetails.Count == 0 || string.IsNullOrWhiteSpace(leExchBookType.Text))
                MessageHelper.Show("First Select Settlement Filter");
            else
            {
                if (lcFilter.Trim() == string.Empty)
                    lstTempClientlist = ClientlistDetails;
                else if (lcFilter.Trim() == "0-9")
                    lstTempClientlist = ClientlistDetails.Where(x => (char.IsLetter(x.CLIENTNAME.ToArray()[0]) == false)).ToList();
                else if (lcFilter.Trim() != string.Empty)
                    lstTempClientlist = ClientlistDetails.Where(x => (x.CLIENTNAME.StartsWith(lcFilter))).ToList();

                frmSearch.GridControl.ItemsSource = (from p in lstTempClientlist select p).Distinct(new ClientlistComparer()).ToList().OrderBy(p => p.CLIENTNAME).ThenBy(p => p.CLIENTCODE).ToList();
                lstTempClientlist = null;
                lstTempClientlist = ClientlistDetails;
            }
        }

        #endregion

        #region Going to Client

        /// <summary>
        /// When the cached client already has this code, the marked rows are rewritten at once.
        /// Otherwise the client is fetched, and its reply only loads the DP code list, so the rows
        /// change on a later Ok with the same code. The existing loWebSrv is reused here.
        /// </summary>
        void getClientDetails(string vClientCode)
        {
            if (!string.IsNullOrWhiteSpace(vClientCode))
            {
                if (_CurrentClient != null && _CurrentClient.OOWNCODE.Trim() == vClientCode.Trim())
                {
                    UpdateModifedRecord();
                }
                else
                {
                    IsLoading = true;
                    loWebSrv.getParticularClientDetailsCompleted += new EventHandler<getParticularClientDetailsCompletedEventArgs>(loWebSrv_getParticularClientDetailsCompleted);
                    loWebSrv.getParticularClientDetailsAsync(1, vClientCode);
                }
            }
        }
        /// <summary>
        /// Every marked row gets the transfer client's code, name, branch and internal code, plus
        /// the DP code, DP ID, depository and product of selecteddpitem. The depository goes to the
        /// receiving side when the type text is Inward.
        /// </summary>
        void UpdateModifedRecord()
        {
            List<ModAutoDematModification> lstClientCodes = (from row in (List<ModAutoDematModification>)grdAutoBrTransTrf.ItemsSource where (row.ROWSTATE == "U") select row).ToList();
            foreach (ModAutoDematModification x in lstClientCodes)
            {
                if (x.CCLIENTCODE.Equals(x.CCLIENTCODE) & x.ROWSTATE.Equals("U"))
                {
                    x.CCLIENTCODE = _CurrentClient.OOWNCODE;
                    x.CCLIENTNAME = _CurrentClient.FIBSACCT;
                    x.CBRANCHCODE = _CurrentClient.BRCODE;
                    x.CDPCODE = selecteddpitem.CDPCODE;
                    x.CDPID = (selecteddpitem.CDPID);
                    x.CGIVDEPOSITORY = selecteddpitem.CGIVDEPOSITORY;

                    if (cboTransType.Text.Equals("Inward"))
                        x.CRECDEPOSITORY = selecteddpitem.CGIVDEPOSITORY; else x.CGIVDEPOSITORY = selecteddpitem.CGIVDEPOSITORY;
                    x.CINTERNALCODE = _CurrentClient.CINTERNALCODE;
                    x.NPRODUCTCODE = selecteddpitem.NPRODCODE;
                    x.CPRODUCTDESCRIPTION = selecteddpitem.CPRODUCTDESCRIPTION;
                }
            }
            // Pending cell edits are committed before the refresh, so an open editor does not hold
            // back a value.
            vwAutoBrTransTrf.CommitEditing();
            grdAutoBrTransTrf.RefreshData();
            IsLoading = false;
        }
        /// <summary>
        /// Caches the first returned client, then loads all of that client's DP entries and picks a
        /// default DP code from them. No client found clears the cache and shows a message. A
        /// failed reply only stops the loading indicator.
        /// </summary>
        void loWebSrv_getParticularClientDetailsCompleted(object sender, getParticularClientDetailsCompletedEventArgs e)
        {
            loWebSrv.getParticularClientDetailsCompleted -= new EventHandler<getParticularClientDetailsCompletedEventArgs>(loWebSrv_getParticularClientDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out lstMaster))
            {
                if (lstMaster != null && lstMaster.Count > 0)
                {
                    _CurrentClient = lstMaster[0];
                    IsLoading = true;
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.getDpCodeIDDepCompleted += new EventHandler<getDpCodeIDDepCompletedEventArgs>(delegate(object src, getDpCodeIDDepCompletedEventArgs we)
                    {
                        IsLoading = false;
                        List<ModADMDpIdDepository> lstDpCodeID = null;
                        if (DeCompressor.ErrorHandle(we.Error) && DeCompressor.Execute<List<ModADMDpIdDepository>>(we.Result, out lstDpCodeID))
                        {
                            // The list shows DP codes; selecting an entry sets selecteddpitem
                            // through the leDPCodeID handlers.
                            leDPCodeID.DisplayMember = "CDPCODE";
                            leDPCodeID.ValueMember = "cSelectionstring";
                            leDPCodeID.ItemsSource = lstDpCodeID.ToList();
                            // The focused row's exchange decides whether an entry counts as
                            // same-exchange in the tiers below.
                            string tcSelectedExchange = Convert.ToString(grdAutoBrTransTrf.GetCellValue(vwAutoBrTransTrf.FocusedRowHandle, "CEXCHCODE"));
                            string lcDPID = "";
                            string lcDPCODE = "";
                            Int16 lnProduct = 0;
                            // Clients whose internal code starts with "Br-" get no default, and
                            // neither does an empty DP list, so the DP code text is set to empty.
                            if (lstDpCodeID != null && lstDpCodeID.Count > 0 && !_CurrentClient.CINTERNALCODE.StartsWith("Br-"))
                            {
                               // When the first entry's payout status is "AR" or "AF", the tiers
                               // are tried in order: unrestricted, not firm-beneficiary, POA "Y"
                               // on the same exchange; the same on another exchange; unrestricted,
                               // not firm-beneficiary on the same exchange; then on another
                               // exchange. The first entry of the first non-empty tier wins.
                               if (lstDpCodeID[0].cPayoutstatusquo == "AR" || lstDpCodeID[0].cPayoutstatusquo == "AF")
                                {
                                    List<ModADMDpIdDepository> lstTemp = lstDpCodeID.Where(p => p.CRESTRICTOUTGOING.Equals("N") &&
                                                                                                        p.cFirmBen.Equals("N") &&
                                                                                                        p.cPOA.Equals("Y") &&
                                                                                                        p.cExchange.Equals(tcSelectedExchange)).ToList();
                                    if (lstTemp.Count == 0)
                                    {
                                        lstTemp = lstDpCodeID.Where(p => p.CRESTRICTOUTGOING.Equals("N") &&
                                                                            p.cFirmBen.Equals("N") &&
                                                                            p.cPOA.Equals("Y") &&
                                                                            !p.cExchange.Equals(tcSelectedExchange)).ToList();


                                        if (lstTemp.Count > 0)
                                        {
                                            lcDPCODE = lstTemp[0].CDPCODE;
                                            lcDPID = lstTemp[0].CDPID;    
                                            lnProduct = Convert.ToInt16(lstTemp[0].NPRODCODE);
                                        }
                                        else
                                        {
                                            lstTemp = lstDpCodeID.Where(p => p.CRESTRICTOUTGOING.Equals("N") &&
                                                                                p.cFirmBen.Equals("N") &&
                                                                                p.cExchange.Equals(tcSelectedExchange)).ToList();


                                            if (lstTemp.Count > 0)
                                            {
                                                lcDPCODE = lstTemp[0].CDPCODE;
                                                lcDPID = lstTemp[0].CDPID;
                                                lnProduct = Convert.ToInt16(lstTemp[0].NPRODCODE); 
                                            }
                                            else
                                            {
                                                lstTemp = lstDpCodeID.Where(p => p.CRESTRICTOUTGOING.Equals("N") &&
                                                                        p.cFirmBen.Equals("N") &&
                                                                        !p.cExchange.Equals(tcSelectedExchange)).ToList();
                                                if (lstTemp.Count > 0)
                                                 {
                                                    lcDPCODE = lstTemp[0].CDPCODE;
                                                    lcDPID = lstTemp[0].CDPID;
                                                    lnProduct = Convert.ToInt16(lstTemp[0].NPRODCODE); 
                                                }
                                            }
                                        }
                                    }
                                    else
                                    {
                                        lcDPCODE = lstTemp[0].CDPCODE;
                                        lcDPID = lstTemp[0].CDPID;
                                        lnProduct = Convert.ToInt16(lstTemp[0].NPRODCODE); 
                                    }
                                }
                                else
                                {
                                    // Any other payout status first prefers firm-beneficiary
                                    // entries on the same exchange, then on another exchange, and
                                    // only then falls back to the four tiers used above. For
                                    // example, with no firm entries and one unrestricted POA entry
                                    // on another exchange, that entry is chosen.
                                    List<ModADMDpIdDepository> lstTemp = lstDpCodeID.Where(p => p.cFirmBen.Equals("Y") &&
                                                                                                        p.cExchange.Equals(tcSelectedExchange)).ToList();
                                    if (lstTemp.Count == 0)
                                    {
                                        lstTemp = lstDpCodeID.Where(p => p.cFirmBen.Equals("Y") &&
                                                                            !p.cExchange.Equals(tcSelectedExchange)).ToList();

                                        if (lstTemp.Count > 0)
                                        {
                                            lcDPCODE = lstTemp[0].CDPCODE;
                                            lcDPID = lstTemp[0].CDPID;
                                            lnProduct = Convert.ToInt16(lstTemp[0].NPRODCODE);
                                        }
                                        else
                                        {
                                            lstTemp = lstDpCodeID.Where(p => p.CRESTRICTOUTGOING.Equals("N") &&
                                                                                p.cFirmBen.Equals("N") &&
                                                                                p.cPOA.Equals("Y") &&
                                                                                p.cExchange.Equals(tcSelectedExchange)).ToList();
                                            if (lstTemp.Count == 0)
                                            {
                                                lstTemp = lstDpCodeID.Where(p => p.CRESTRICTOUTGOING.Equals("N") &&
                                                                                    p.cFirmBen.Equals("N") &&
                                                                                    p.cPOA.Equals("Y") &&
                                                                                    !p.cExchange.Equals(tcSelectedExchange)).ToList();

                                                if (lstTemp.Count > 0)
                                                {
                                                    lcDPCODE = lstTemp[0].CDPCODE;
                                                    lcDPID = lstTemp[0].CDPID;
                                                    lnProduct = Convert.ToInt16(lstTemp[0].NPRODCODE);
                                                }
                                                else
                                                {
                                                    lstTemp = lstDpCodeID.Where(p => p.CRESTRICTOUTGOING.Equals("N") &&
                                                                                        p.cFirmBen.Equals("N") &&
                                                                                        p.cExchange.Equals(tcSelectedExchange)).ToList();

                                                    if (lstTemp.Count > 0)
                                                    {
                                                        lcDPCODE = lstTemp[0].CDPCODE;
                                                        lcDPID = lstTemp[0].CDPID;
                                                        lnProduct = Convert.ToInt16(lstTemp[0].NPRODCODE); 
                                                    }
                                                    else
                                                    {
                                                        lstTemp = lstDpCodeID.Where(p => p.CRESTRICTOUTGOING.Equals("N") &&
                                                                                p.cFirmBen.Equals("N") &&
                                                                                !p.cExchange.Equals(tcSelectedExchange)).ToList();
                                                        if (lstTemp.Count > 0)
                                                        {
                                                            lcDPCODE = lstTemp[0].CDPCODE;
                                                            lcDPID = lstTemp[0].CDPID;
                                                            lnProduct = Convert.ToInt16(lstTemp[0].NPRODCODE); 
                                                        }
                                                    }
                                                }
                                            }
                                            else
                                            {
                                                lcDPCODE = lstTemp[0].CDPCODE;
                                                lcDPID = lstTemp[0].CDPID;
                                                lnProduct = Convert.ToInt16(lstTemp[0].NPRODCODE); 
                                            }
                                        }
                                    }
                                    else
                                    {
                                        lcDPCODE = lstTemp[0].CDPCODE;
                                        lcDPID = lstTemp[0].CDPID;
                                        lnProduct = Convert.ToInt16(lstTemp[0].NPRODCODE); 
                                    }
                                }
                            }
                            // Only the default code's text is set. selecteddpitem changes only
                            // through the leDPCodeID selection handlers.
                            leDPCodeID.Text = lcDPCODE;
                            leDPCodeID.IsEnabled = true;
                        }
                    });
                    loWebSrv.getDpCodeIDDepAsync(_CurrentClient.CINTERNALCODE,"");
                }
                else
                {
                    _CurrentClient = null;
                    IsLoading = false;
                    MessageHelper.Show("No data found for selected Client", "No data found", leTrfClAccount);
                }
            }
            else
                IsLoading = false;
        }
        /// <summary>
        /// Starts from an empty product list; on a successful reply the decoded list replaces it.
        /// The handler detaches itself.
        /// </summary>
        void loWebSrv_getproductdetailsCompleted(object sender, FenraTo.DayToDayProxy.getproductdetailsCompletedEventArgs e)
        {
            lstProduct = new List<ProductMaster>();
            loWebSrv.getproductdetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.getproductdetailsCompletedEventArgs>(loWebSrv_getproductdetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ProductMaster>>(e.Result, out lstProduct))
            {
            }
        }
        #endregion

        /// <summary>
        /// Runs on validation and acts only when the cause is focus loss. A non-blank transfer code
        /// fetches that client and its DP list through the same handler as the Ok path.
        /// </summary>
        private void leTrfClAccount_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)            
	        {
            if (!string.IsNullOrWhiteSpace(leTrfClAccount.Text))
            {
                IsLoading = true;
                loWebSrv.getParticularClientDetailsCompleted += new EventHandler<getParticularClientDetailsCompletedEventArgs>(loWebSrv_getParticularClientDetailsCompleted);
                loWebSrv.getParticularClientDetailsAsync(1, leTrfClAccount.Text);
            }
            }
        }

        #region WCF Service

        /// <summary>
        /// Marks every settlement selected, rebuilds the shared strings through ExchDetail, enables
        /// Refresh and unlocks the settlement box. A failed decode blanks the strings instead.
        /// Focus is queued on the dispatcher so it is set after the current processing finishes.
        /// </summary>
        void _loWebServer_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs Se)
        {
            IsLoading = false;
            _loWebServer.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
            try
            {
                if (!bPageLoad | (bPageLoad & Se.Error == null))
                {
                    if (DeCompressor.ErrorHandle(Se.Error) && DeCompressor.Execute<List<getSettlementMaster>>(Se.Result, out lstStlemntMstr))
                    {
                        if (lstStlemntMstr.Count > 0)
                        {
                            foreach (var x in lstStlemntMstr)
                                x.NSelect = true;
                        }
                        leExchBookType.ItemsSource = lstStlemntMstr;
                        tcTempSettlement = string.Empty;
                        ExchDetail();
                        BtnEnableDissable(true, false, false);
                        leExchBookType.IsReadOnly = false;
                        Dispatcher.BeginInvoke(() =>
                        {
                            leExchBookType.Focus();
                        });
                    }
                    else
                        CashString = FoString = tcTempSettlement = string.Empty;
                }
                bPageLoad = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shared by the client and scrip searches; the user state "ClientCall" selects the client
        /// window, and anything else the scrip window. Only the first container is read. An empty
        /// list shows a message and clears that window. A non-empty result disables the transfer
        /// client box.
        /// </summary>
        void loWebSrv_AutoDematCllistCompleted(object sender, AutoDematCllistCompletedEventArgs e)
        {
            if (Convert.ToString(e.UserState) == "ClientCall")
                frmSearch.GridControl.ShowLoadingPanel = false;
            else
                mScripUDSSearchBox.GridControl.ShowLoadingPanel = false;
            IsLoading = false;
            loWebSrv.AutoDematCllistCompleted -= new EventHandler<AutoDematCllistCompletedEventArgs>(loWebSrv_AutoDematCllistCompleted);
            try
            {
                // This local list hides the mContainer field of the same name, which is left
                // unchanged here.
                List<ListContainer> mContainer = new List<ListContainer>();
                ScripDetails = new List<Scriplistcheck>();
                ClientlistDetails = new List<Clientlist>();

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    if (mContainer != null)
                    {
                        if (Convert.ToString(e.UserState) == "ClientCall")
                        {
                            ClientlistDetails = DeCompressor.Execute<List<Clientlist>>(mContainer[0].ListItem);
                            if (ClientlistDetails.Count == 0)
                            {
                                MessageHelper.Show("No data found for selection");
                                frmSearch.ItemsSource = null;
                                return;
                            }
                            frmSearch.ItemsSource = ClientlistDetails;
                        }
                        else
                        {
                            ScripDetails = DeCompressor.Execute<List<Scriplistcheck>>(mContainer[0].ListItem);
                            if (ScripDetails.Count == 0)
                            {
                                MessageHelper.Show("No data found for selection");
                                mScripUDSSearchBox.ItemsSource = null;
                                return;
                            }
                            mScripUDSSearchBox.ItemsSource = ScripDetails;
                        }
                        leTrfClAccount.IsEnabled = false;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// A non-empty result replaces the grid rows, locks the filters, opens marking and demat
        /// option choice, and enables only Save. Setting the source to null first forces the grid
        /// to rebind even if the list instance repeats. An empty result changes nothing and shows
        /// no message.
        /// </summary>
        void loWebSrv_GetAutoDematTransModificationCompleted(object sender, FenraTo.DayToDayProxy.GetAutoDematTransModificationCompletedEventArgs e)
        {
            loWebSrv.GetAutoDematTransModificationCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetAutoDematTransModificationCompletedEventArgs>(loWebSrv_GetAutoDematTransModificationCompleted);
            IsLoading = false;
            try
            {
                List<ModAutoDematModification> lstContractGrid = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModAutoDematModification>>(e.Result, out lstContractGrid))
                {
                    if (lstContractGrid != null && lstContractGrid.Count > 0)
                    {
                        grdAutoBrTransTrf.ItemsSource = null;
                        grdAutoBrTransTrf.ItemsSource = lstContractGrid;
                        EnableDissableControl(true);
                        BtnEnableDissable(false, true, false);
                        Dispatcher.BeginInvoke(() =>
                        {
                            grdAutoBrTransTrf.Focus();
                        });
                        grdAutoBrTransTrf.IsEnabled = true;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Upload

        /// <summary>
        /// After a successful upload of a save, the save service receives the file name, demat
        /// option, transaction type, date and both ranges with ';' turned into ','. The name ends
        /// in ".zip", so the ".txt" replacement leaves it unchanged. A "True" result resets the
        /// screen for the next settlement.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    if (cUserState.Equals("AutoDematTranSave"))
                    {
                        string lcSelDemMethod = (cboDematOption.SelectedItem as tblld).Str1;
                        string lcTransType = (cboTransType.SelectedItem as tblld).Str1;
                        loWebSrv = ServiceFactory.CreateDayToDayClient();
                        loWebSrv.setClientradesforModiCompleted += new EventHandler<setClientradesforModiCompletedEventArgs>(delegate(object src, setClientradesforModiCompletedEventArgs we)
                        {
                            IsLoading = false;
                            if (DeCompressor.ErrorHandle(we.Error))
                            {
                                if (we.Result == "True")
                                {
                                    MessageHelper.Show("Selected Transaction Transfered Successfully");
                                    BtnEnableDissable(true, false, false);
                                    leScrip.Text = leClAccount.Text = string.Empty;
                                    cboDematOption.SelectedIndex = -1;
                                    EnableDissableControl(false);
                                    grdAutoBrTransTrf.ItemsSource = null;
                                    leTrfClAccount.Text =string.Empty;
                                    leDPCodeID.Text = string.Empty;
                                    Dispatcher.BeginInvoke(() =>
                                    {
                                        leExchBookType.Focus();
                                    });
                                }
                                else
                                {
                                    MessageHelper.Show("Selected Transaction has not been Transfered");
                                }
                            }
                        });
                        loWebSrv.setClientradesforModiAsync(lcXmlFileName.Replace(".txt", ".xml"), lcSelDemMethod, lcTransType, dtTransDt.DateTime,
                            !string.IsNullOrWhiteSpace(leClAccount.Text) ? leClAccount.Text.Replace(";", ",") : string.Empty,
                            !string.IsNullOrWhiteSpace(leScrip.Text) ? leScrip.Text.Replace(";", ",") : string.Empty);
                        

                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shows the upload error text, stops the loading indicator and detaches itself.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }
        #endregion

        #region IBaseControl Member

        public string GetTitle()
        {
            return "Auto Demat Modification";
        }

        /// <summary>
        /// The transaction date box gets focus by default, since settlement loading starts from it.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtTransDt; }
        }

        /// <summary>
        /// Named handlers are detached before each proxy is aborted, so they cannot run against the
        /// controls set to null further down. Lists are cleared and released, combos and the grid
        /// are unbound, and the listed resources are removed.
        /// </summary>
        public void Dispose()
        {
            if (_loWebServer != null)
            {
                _loWebServer.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                _loWebServer.Abort();
                _loWebServer = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.GetAutoDematTransModificationCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetAutoDematTransModificationCompletedEventArgs>(loWebSrv_GetAutoDematTransModificationCompleted);
                loWebSrv.getproductdetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.getproductdetailsCompletedEventArgs>(loWebSrv_getproductdetailsCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (_ClientProxy != null)
            {
                _ClientProxy.getSearchClientCompleted -= new EventHandler<FenraTo.MasterProxy.getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                _ClientProxy.Abort();
                _ClientProxy = null;
            }
            // Detaches the control events handled by this class before the controls themselves are
            // set to null.
            dtTransDt.LostFocus -= dtTransDt_LostFocus;
            dtTransDt.LostKeyboardFocus -= dtTransDt_LostKeyboardFocus;
            vwAutoBrTransTrf.KeyDown -= vwAutoBrTransTrf_KeyDown;
            cboSelStatus.SelectedIndexChanged -= cboSelStatus_SelectedIndexChanged;
            leExchBookType.PopupClosed -= leExchBookType_PopupClosed;
            cboTransType.SelectedIndexChanged -= cboTransType_SelectedIndexChanged;
            cboDematOption.SelectedIndexChanged -= cboDematOption_SelectedIndexChanged;
            vwAutoBrTransTrf.CellValueChanged -= vwAutoBrTransTrf_CellValueChanged;
            vwAutoBrTransTrf.ShowingEditor -= vwAutoBrTransTrf_ShowingEditor;
            leTrfClAccount.Validate -= leTrfClAccount_LostFocus;
            leDPCodeID.SelectedIndexChanged -= leDPCodeID_SelectedIndexChanged;
            leDPCodeID.PopupClosed -= leDPCodeID_PopupClosed;

            tcTempSettlement = CashString = FoString = tcExchangecode = tcBooktypecode = lcXmlFileName = CurrCRUDState = cUserState = lcFilter = null;
            _SelectedSearchRecord = null;
            _CurrentClient = null;
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader = null;
            }
            if (frmSearch != null)
            {
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.Columns.Clear();
                frmSearch.GridControl.Columns.Clear();
                frmSearch.GridControl.ItemsSource = null;
                frmSearch.DataContext = null;
            }
            if (gcSearch != null)
            {
                gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
                gcSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                gcSearch.Closed -= new EventHandler(gcSearch_Closed);
                gcSearch.Columns.Clear();
                gcSearch.GridControl.Columns.Clear();
                gcSearch.GridControl.ItemsSource = null;
                gcSearch.DataContext = null;
            }
            // lstDematOption and lstOutwardDematOption are the same list, so the second Clear
            // finds it already empty.
            lstDematOption.Clear();
            lstDematOption = null;
            lstOutwardDematOption.Clear();
            lstOutwardDematOption = null;
            lstStlemntMstr.Clear();
            lstStlemntMstr = null;
            ClientlistDetails.Clear();
            ClientlistDetails = null;
            ScripDetails.Clear();
            ScripDetails = null;
            lstTempClientlist.Clear();
            lstTempClientlist = null;
            _lotblld.Clear();
            _lotblld = null;
            listgridclients.Clear();
            listgridclients = null;
            lstProduct.Clear();
            lstProduct = null;
            mContainer.Clear();
            mContainer = null;
            selecteddpitem = null;
            dtTransDt = null;
            // The settlement box's inner grid columns are cleared only when that grid exists.
            if (leExchBookType != null && leExchBookType.GetGridControl() != null)
            {
                leExchBookType.ItemsSource = null;
                leExchBookType.GetGridControl().Columns.Clear();
                leExchBookType = null;
            }
            if (cboTransType != null)
            {
                cboTransType.DataContext = null;
                cboTransType.ItemsSource = null;
                cboTransType.DisplayMember = null;
                cboTransType.ValueMember = null;
                cboTransType = null;
            }
            if (cboSelStatus != null)
            {
                cboSelStatus.DataContext = null;
                cboSelStatus.ItemsSource = null;
                cboSelStatus.DisplayMember = null;
                cboSelStatus.ValueMember = null;
                cboSelStatus = null;
            }
            if (cboDepository != null)
            {
                cboDepository.DataContext = null;
                cboDepository.ItemsSource = null;
                cboDepository.DisplayMember = null;
                cboDepository.ValueMember = null;
                cboDepository = null;
            }
            if (cboUploadMethod != null)
            {
                cboUploadMethod.DataContext = null;
                cboUploadMethod.ItemsSource = null;
                cboUploadMethod.DisplayMember = null;
                cboUploadMethod.ValueMember = null;
                cboUploadMethod = null;
            }
            if (cboDematOption != null)
            {
                cboDematOption.DataContext = null;
                cboDematOption.ItemsSource = null;
                cboDematOption.DisplayMember = null;
                cboDematOption.ValueMember = null;
                cboDematOption = null;
            }
            if (leDPCodeID != null)
            {
                leDPCodeID.DataContext = null;
                leDPCodeID.ItemsSource = null;
                leDPCodeID.DisplayMember = null;
                leDPCodeID.ValueMember = null;
                leDPCodeID = null;
            }
            leScrip = leClAccount = leTrfClAccount = null;
            crud = crudTrf = null;
            if (grdAutoBrTransTrf != null)
            {
                grdAutoBrTransTrf.DataContext = null;
                grdAutoBrTransTrf.TotalSummary.Clear();
                grdAutoBrTransTrf.ItemsSource = null;
                grdAutoBrTransTrf.Columns.Clear();
                grdAutoBrTransTrf = null;
                vwAutoBrTransTrf = null;
            }
            this.Resources["grdruntimestatusconverter"] = null;
            this.Resources["GridControlCellBorderThemeBrush"] = null;
            this.Resources["CellBorderThickness"] = null;
            this.Resources["CellForegroundConverter"] = null;
            this.Resources["CellContentPresenterTemplate"] = null;
            this.Resources["CustomCellStyle"] = null;
            this.DataContext = null;
            LayoutRoot = null;
        }

        #endregion

        #region Transfer Client Search

        /// <summary>
        /// Attaches the transfer client search handlers and opens the shared window as a dialog.
        /// Its columns are rebuilt on every open.
        /// </summary>
        private void clientUDS()
        {
            gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
            gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearch.Closed += new EventHandler(gcSearch_Closed);
            ClientColumnGenerator();
            gcSearch.ShowDialog();
        }
        /// <summary>
        /// Maps the filter label as the client range search does: "All" becomes "Refresh", "0-9" is
        /// kept, and a letter gets "%" appended. The adding and later removing of one copy of this
        /// handler leaves its subscription count as it was. Each click creates a new master service
        /// proxy.
        /// </summary>
        void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string lcClientFilter = ((ContentControl)sender).Content.ToString();
                gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                ClientColumnGenerator();
                if (lcClientFilter == "All")
                    lcClientFilter = "Refresh";
                else if (lcClientFilter == "0-9")
                    lcClientFilter = "0-9";
                else
                    lcClientFilter = lcClientFilter + "%";
                _ClientProxy = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                _ClientProxy.getSearchClientCompleted += new EventHandler<FenraTo.MasterProxy.getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                _ClientProxy.getSearchClientAsync(lcClientFilter, "");
                gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Rebuilds the columns before binding the results. An empty list shows a message and
        /// clears the window.
        /// </summary>
        void _ClientProxy_getSearchClientCompleted(object sender, FenraTo.MasterProxy.getSearchClientCompletedEventArgs e)
        {
            try
            {
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getSearchData> lstSearchData = new List<getSearchData>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getSearchData>>(e.Result, e.Error, out lstSearchData))
                {
                    gcSearch.Columns.Clear();
                    ClientColumnGenerator();
                    if (lstSearchData.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.ItemsSource = null;
                        return;
                    }
                    gcSearch.ItemsSource = lstSearchData;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Copies the selected row's client code into the transfer client box and hides the window.
        /// </summary>
        void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    _SelectedSearchRecord = gcSearch.GridControl.SelectedItem as getSearchData;
                    leTrfClAccount.Text = _SelectedSearchRecord.CCLIENTCODE;
                    gcSearch.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                gcSearch.Hide();
                gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
                gcSearch.Closed -= new EventHandler(gcSearch_Closed);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Eight columns for the transfer client search, matched by position as in
        /// GridColumnGenerator.
        /// </summary>
        private void ClientColumnGenerator()
        {
            try
            {
                SearchBox mClientSearchBox = new SearchBox();
                string listboxItem = string.Empty;
                string columnwidth = string.Empty;
                string lcCoulmnFormat = string.Empty;
                string visiblestatus = string.Empty;
                string lcEdiatable = string.Empty;
                string lcTotalSummary = string.Empty;
                listboxItem = "Client Code|Client Name|Branch Code|Term Code|A/C Open Date|PAN Number|E-Mail|Mobile No.";
                columnwidth = "80|250|120|120|120|180|180|150";
                lcCoulmnFormat = "C|C|C|C|C|C|C|C";
                visiblestatus = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|CTERMINALID|DACCOUNTOPENDON|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                lcEdiatable = "Y|Y|Y|Y|Y|Y|Y|Y";
                lcTotalSummary = "N|N|N|N|N|N|N|N";
                mClientSearchBox.Generate(listboxItem, visiblestatus, lcEdiatable, columnwidth, lcCoulmnFormat, lcTotalSummary, gcSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            clientUDS();
        }

        #endregion

             #region  Scrip UDS

        
             /// <summary>
             /// Three columns with a tickable NSelect first, built through the mScripBrowseBox
             /// field. ScripUDS later replaces the title set here.
             /// </summary>
             public void ScripColumnGenerator()
             {
                 try
                 {
                     mScripUDSSearchBox.Columns.Clear();
                     mScripUDSSearchBox.Title = "Range Search Window";
                     string listboxItem = "Select|Company Code|Company Name";
                     string visiblestatus = "NSelect|CSCRIPCODE|CSCRIPNAME";
                     string lcEdiatable = "Y|Y|Y";
                     string columnwidth = "70|100|250";
                     string lcCoulmnFormat = "K|C|C";
                     string lcTotalSummary = "N|N|N";
                     mScripBrowseBox.Generate(listboxItem, visiblestatus, lcEdiatable, columnwidth, lcCoulmnFormat, lcTotalSummary, mScripUDSSearchBox.GridControl, "", false, "", "");
                 }
                 catch (Exception ex)
                 {
                     LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                 }
             }
             /// <summary>
             /// Clears any earlier results before showing the dialog, then attaches the three scrip
             /// window handlers on every open.
             /// </summary>
             private void ScripUDS()
             {
                 ScripColumnGenerator();
                 mScripUDSSearchBox.ItemsSource = null;
                 mScripUDSSearchBox.Title = "Account Search";
                 mScripUDSSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mScripUDSSearchBox_SearchDone);
                 mScripUDSSearchBox.Closed += new EventHandler(mScripUDSSearchBox_Closed);
                 mScripUDSSearchBox.RadioButtonChecked += new EventHandler(mScripUDSSearchBox_RadioButtonChecked);
                 mScripUDSSearchBox.ShowDialog();

             }
             /// <summary>
             /// Local scrip filter: an empty filter keeps all scrips, "0-9" keeps names whose first
             /// character is not a letter, and other text keeps names starting with it. Results are
             /// sorted by name then code.
             /// </summary>
             void LoadScripList(string lcFilter)
             {
                 if (ScripDetails.Count == 0 || string.IsNullOrWhiteSpace(leExchBookType.Text))
                     MessageHelper.Show("First Select Settlement Filter");
                 else
                 {
                     if (lcFilter.Trim() == string.Empty)
                         lstTempScriplist = ScripDetails;
                     else if (lcFilter.Trim() == "0-9")
                         lstTempScriplist = ScripDetails.Where(x => (char.IsLetter(x.CSCRIPNAME.ToArray()[0]) == false)).ToList();
                     else if (lcFilter.Trim() != string.Empty)
                         lstTempScriplist = (from x in ScripDetails
                                             where x.CSCRIPNAME.StartsWith(lcFilter)
                                             select x).ToList<Scriplistcheck>();

                     mScripUDSSearchBox.GridControl.ItemsSource = (from p in lstTempScriplist
                                                                   select p).ToList().OrderBy(p => p.CSCRIPNAME).ThenBy(p => p.CSCRIPCODE).ToList();
                     lstTempScriplist = null;
                     lstTempScriplist = ScripDetails;
                 }
             }
             /// <summary>
             /// Builds a condition fragment for the server query. "All" sends nothing extra, "0-9"
             /// restricts to names whose first character's code lies outside 65 to 90, and a letter
             /// adds a prefix match on the name. "ScripCall" goes as both request kind and user
             /// state so the reply fills the scrip window.
             /// </summary>
             void mScripUDSSearchBox_RadioButtonChecked(object sender, EventArgs e)
             {
                 string lcsScripFilter = ((ContentControl)sender).Content.ToString();
                 if (lcsScripFilter == "All")
                     lcsScripFilter = string.Empty;
                 else if (lcsScripFilter == "0-9")
                     lcsScripFilter = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                 else
                     lcsScripFilter = " and Company.fibsacct like '" + lcsScripFilter + "%' ";

                 if (!string.IsNullOrWhiteSpace(CashString) || !string.IsNullOrWhiteSpace(FoString))
                 {
                     loWebSrv = ServiceFactory.CreateDayToDayClient();
                     mScripUDSSearchBox.GridControl.ShowLoadingPanel = true;
                     loWebSrv.AutoDematCllistCompleted += new EventHandler<AutoDematCllistCompletedEventArgs>(loWebSrv_AutoDematCllistCompleted);
                     loWebSrv.AutoDematCllistAsync(CashString, FoString, "ScripCall", lcsScripFilter, "ScripCall");
                 }
                 else
                     MessageHelper.Show("No details exists for selected Settlement", "Settlement Selection Problem");
             }
             /// <summary>
             /// Joins the ticked scrip codes with commas into the scrip range, for example S1 and
             /// S4 give "S1,S4". The window is hidden and its letter-filter handler detached.
             /// </summary>
             void mScripUDSSearchBox_SearchDone(bool completedWork)
             {
                 try
                 {
                     if (completedWork == true)
                     {
                         string lcScripRange = string.Join(",",(from x in ScripDetails
                                             where x.NSelect == true
                                             select x.CSCRIPCODE.Trim()));

                         leScrip.Text = lcScripRange;
                         mScripUDSSearchBox.Hide();
                         completedWork = false;
                         mScripUDSSearchBox.DataContext = null;
                         mScripUDSSearchBox.RadioButtonChecked -= new EventHandler(mScripUDSSearchBox_RadioButtonChecked);
                     }
                 }
                 catch (Exception ex)
                 {
                     LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                 }

             }
             /// <summary>
             /// Closing only hides the reused window and detaches its filter and close handlers,
             /// ready for the next ScripUDS.
             /// </summary>
             void mScripUDSSearchBox_Closed(object sender, EventArgs e)
             {
                 mScripUDSSearchBox.Hide();
                 mScripUDSSearchBox.RadioButtonChecked -= new EventHandler(mScripUDSSearchBox_RadioButtonChecked);
                 mScripUDSSearchBox.Closed -= new EventHandler(mScripUDSSearchBox_Closed);
             }
       #endregion   
             /// <summary>
             /// Selection changes keep selecteddpitem in step with the list; a cleared selection
             /// makes it null.
             /// </summary>
             private void leDPCodeID_SelectedIndexChanged(object sender, RoutedEventArgs e)
             {
                 selecteddpitem = leDPCodeID.SelectedItem as ModADMDpIdDepository;
             }

             /// <summary>
             /// Closing the popup reads the selection again, so a value chosen there reaches
             /// selecteddpitem.
             /// </summary>
             private void leDPCodeID_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
             {
                 selecteddpitem = leDPCodeID.SelectedItem as ModADMDpIdDepository ;
             }
    }
}
