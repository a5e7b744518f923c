/*
 * Runs a brokerage-sharing master screen. It loads one brokerage code at a time from a master
 * service and pages through codes. Each code has a header and a grid of chained rupee slabs, and
 * the user can add, edit, delete, search, browse, export to Excel and print them. Toolbar actions
 * reach the button handlers through lambdas wired in CrudAction, and those lambdas set
 * CurrCRUDState first. Every service request creates a fresh client whose Completed handler
 * decodes a list container and updates the form. Save depends on ValidateControls having packed
 * the grid rows into lcBrokdetail, which Assign then sends with the header fields.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.ServiceModel;
using System.Collections.Generic;
using System.ServiceModel.Description;
using System.ServiceModel.Channels;
using AppControls;
using FenraTo.MasterProxy;
using Model;
using TalteTra;
using DevExpress.Xpf.LayoutControl;
using System.Collections.ObjectModel;
using FenraTo.CustomControl;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Bars;
using FenraTo.ReportDataProxy;

namespace FenraTo.Master.BrokerageMaster
{
    public partial class BrokerageSharing : BaseControl, IBaseControl
    {
        #region Variables

        /// <summary>
        /// Backing collection for the slab grid. ClearControls resets it to one seed row, the
        /// row-adding paths append to it, and completed view responses replace it with a new
        /// collection built from the service's detail list.
        /// </summary>
        private ObservableCollection<GetBrokerageSharingDetails> loBrowse22 = new ObservableCollection<GetBrokerageSharingDetails>();
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Dialog window hosting the print options. btnPrnt_Click creates it, the print lookup
        /// response shows it, and its Closed handler clears it back to null.
        /// </summary>
        BaseDXWindow dxWindow = null;
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Print options control built fresh by each print request. Its From/To brokerage combos
        /// and the Entire Brokerage Code check are read again when the report request is built and
        /// when the preview is rendered.
        /// </summary>
        BillPrintOption usrReportBrokerageSharing = null;
        /// <summary>
        /// Combo editor settings offering "%" and "Rs.". They are assigned to grid columns 3, 5, 7
        /// and 9, the unit column next to each sharing rate.
        /// </summary>
        ComboBoxEditSettings loBrs = new ComboBoxEditSettings();
        DevExpress.Xpf.Printing.DocumentPreview documentPreview = new DevExpress.Xpf.Printing.DocumentPreview();

        /// <summary>
        /// Upper bound for a slab's ending amount. The last slab must end exactly at this value,
        /// and no new slab is appended after a row that ends here.
        /// </summary>
        double MAXLIMITRS = 9999999999.99;
        /// <summary>
        /// Record number for the pager. CrudAction's cancel lambda resets it to 1, and the pager,
        /// the lookup popup and the browse double-click overwrite it.
        /// </summary>
        int? ln_RecNo = 1;
        int? CurrentRecordNumber = 1;
        int ln_MaxRecNo = 0;
        string lcFirmumber = String.Empty;
        string lcFinancialYear = "";
        /// <summary>
        /// Packed slab rows built by ValidateControls and sent by Assign. Rows are joined as fields
        /// separated by "~", with each row ending in "~|".
        /// </summary>
        string lcBrokdetail = string.Empty;
        double lnMaxBrokAllowed;
        string lcBrokCode = String.Empty;
        bool llNewRow = false;
        /// <summary>
        /// Current toolbar action: "Inserted", "Updated", "Deleted" or "Print". The row-editing
        /// handlers act only in "Inserted" or "Updated", and Assign sends its first letter as the
        /// user action.
        /// </summary>
        string CurrCRUDState = String.Empty;
        string lcSql = String.Empty;
        string lo_MsgStr = String.Empty;
        string lcRowid = string.Empty;
        string lcStartrs = string.Empty;
        string lcEndrs = string.Empty;
        string lcBrokrate = string.Empty;
        string lcBrokrs = string.Empty;
        string lcDelvrate = string.Empty;
        string lcDelvrs = string.Empty;
        string lcFutrate = string.Empty;
        string lcFutrs = string.Empty;
        string lcOptrate = string.Empty;
        string lcOptrs = string.Empty;
        string lcFilterCriteria = string.Empty;
        string lcOowncode = string.Empty;
        string lcMainString = string.Empty;
        string lcOrderBy = String.Empty;
        string lcUDS_String = String.Empty;
        string lcFieldname = string.Empty;
        string lcBrokcode = string.Empty;
        string lcBrokname = string.Empty;
        string lcchargesinterval = string.Empty;
        string lcbrokschemetype = String.Empty;
        /// <summary>
        /// Points at whichever master client was created last. Each request replaces it, so the
        /// Browse and Update completed handlers, which unsubscribe through this field rather than
        /// through the sender, rely on no newer request having started.
        /// </summary>
        MasterServiceClient mClient = null;
        MyServiceClient mDos = null;

        /// <summary>
        /// Context-menu items added to the slab grid only when adding or editing. The cancel lambda
        /// and a successful save remove them again.
        /// </summary>
        BarButtonItem addRowItem = new BarButtonItem() { Content = "Add Record", Name = "addRowItem" };
        BarButtonItem deleteRowItem = new BarButtonItem() { Content = "Delete", Name = "deleteRowItem" };

        #endregion Variables

        #region Lists

        /// <summary>
        /// Header rows from the last view response. Browse and Excel reuse this list instead of
        /// calling the service when it holds more than one entry.
        /// </summary>
        public List<GetBrokerageSharing> loBrokerageSharingBrok;
        private List<String> RolesDet = new List<string>();
        /// <summary>
        /// Decoded response containers. For view responses, index 0 holds the headers, index 1 the
        /// slab details and index 2 the maximum-brokerage value.
        /// </summary>
        private List<ListContainer> mListContainer = null;
        private List<GetBrokerageSharingMaxBrokAllowed> loMaxBrokAllowed = null;
        private List<GetBrokerageSharingDetails> loBrowseData = null;
        private List<GetBrokerageSharingBrowse> loBrokerageSharingBrowse;
        #endregion Lists

        #region UserControl Defaults

        /// <summary>
        /// Setup order matters. The combos must have item sources before ClearControls selects
        /// index 0. The first record is then requested with state "Normal", which also initialises
        /// the pager, and CrudAction wires the toolbar last.
        /// </summary>
        public BrokerageSharing()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;

            #region Subscription Interval

            // Fixed choices for the subscription interval combo. Each display text doubles as the
            // stored value that Assign sends.
            List<GetSubscriptionInterval> l_objSubscriptionIntervalList = new List<GetSubscriptionInterval>();
            l_objSubscriptionIntervalList.Add(new GetSubscriptionInterval() { CHARGESINTERVAL = "Monthly" });
            l_objSubscriptionIntervalList.Add(new GetSubscriptionInterval() { CHARGESINTERVAL = "Quaterly" });
            l_objSubscriptionIntervalList.Add(new GetSubscriptionInterval() { CHARGESINTERVAL = "Half-Yearly" });
            l_objSubscriptionIntervalList.Add(new GetSubscriptionInterval() { CHARGESINTERVAL = "Yearly" });

            cbSubscriptionInterval.ItemsSource = l_objSubscriptionIntervalList;
            cbSubscriptionInterval.ValueMember = "CHARGESINTERVAL";
            cbSubscriptionInterval.DisplayMember = "CHARGESINTERVAL";

            #endregion Subscription Interval

            #region Brokerage Calculation

            // The two calculation schemes. The selected text goes to the service unchanged as the
            // scheme type.
            List<GetBrokerageCalculation> l_objBrokerageCalculation = new List<GetBrokerageCalculation>();
            l_objBrokerageCalculation.Add(new GetBrokerageCalculation() { BROKSCHEMETYPE = "Actual Brokerage" });
            l_objBrokerageCalculation.Add(new GetBrokerageCalculation() { BROKSCHEMETYPE = "Incremental Brokerage" });

            cbBrokerageCalculation.ItemsSource = l_objBrokerageCalculation;
            cbBrokerageCalculation.ValueMember = "BROKSCHEMETYPE";
            cbBrokerageCalculation.DisplayMember = "BROKSCHEMETYPE";

            #endregion Brokerage Calculation

            ClearControls();
            ShortCutBind();
            FillRecords("Normal", false, "");
            CrudAction();
        } 

        #region Crud Action Click
        /// <summary>
        /// Connects the shared CRUD toolbar to this screen. Add, Edit, Delete and Print set
        /// CurrCRUDState before calling their handlers, so every later handler can read the mode.
        /// Validation is passed as ValidateControls itself.
        /// </summary>
        void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };
            crud.ValidateFunc = ValidateControls;

            // Save leaves CurrCRUDState as Add or Edit set it, so the update request carries the
            // mode of the action that opened the edit.
            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };

            crud.PrintFunc = () =>
            {
                CurrCRUDState = "Print";
                btnPrnt_Click(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                btnFind_Click(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                btnBrws_Click(null, null);
                return true;
            };

            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            // Cancel drops the row menu items, reloads the first record as a fresh "Normal" load,
            // locks the fields, and resets the pager to record 1.
            crud.CancelFunc = () =>
            {
                grVwBSBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwBSBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                FillRecords("Normal", false, "");
                EnableDisableControls(true);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                return true;
            };         
        } 
        #endregion

        #region MyInfo
        /// <summary>
        /// Setting this base-control flag displays the shortcut list that ShortCutBind filled.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        } 
        #endregion

        #region Fill Records
        /// <summary>
        /// METHOD FILLING THE RECORD TO GRID
        /// </summary>
        public void FillRecords(string cCalledFor, bool SearchRecord, string lcOowncode)
        {
            // Asks the master service for a view whose user state equals cCalledFor, so the
            // completed handler can branch on the caller. Browse and Excel may skip the service
            // entirely and reuse the cached header list.
            try
            {
                lcSql = String.Empty;
                Boolean llLocalMst = false;
                EnableDisableControls(true);

                // With more than one cached header row, Browse and Excel bind that list straight
                // to the search box and return. Otherwise they show the loading panel and ask for
                // the local master list.
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    if (loBrokerageSharingBrok.Count > 1)
                    {
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loBrokerageSharingBrok;
                        return;
                    }
                    else
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        llLocalMst = true;
                    }
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // A "Search" call also asks the service for the local master list, which is
                    // the list that fills the lookup.
                    llLocalMst = true;
                }

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBrokerageSharingViewCompleted += new EventHandler<GetBrokerageSharingViewCompletedEventArgs>(mClient_GetBrokerageSharingViewCompleted);
                // A specific search passes record number 0 together with the brokerage code. Other
                // calls pass a null record number.
                if (SearchRecord)
                {
                    mClient.GetBrokerageSharingViewAsync(0, llLocalMst, SearchRecord, lcOowncode, cCalledFor, cCalledFor);
                }
                else
                {
                    mClient.GetBrokerageSharingViewAsync(null, llLocalMst, SearchRecord, lcOowncode, cCalledFor, cCalledFor);
                }
            }
            catch (Exception err)
            {
                AppControls.MessageHelper.Show("01~Error Description : " + err.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }  
        #endregion

        #region Fetching Records
        /// <summary>
        /// Loads the record at the given pager position. User state "Fetching" sends the response
        /// to the completed handler's default branch, which fills the header and the slab grid.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBrokerageSharingViewCompleted += new EventHandler<GetBrokerageSharingViewCompletedEventArgs>(mClient_GetBrokerageSharingViewCompleted);

                mClient.GetBrokerageSharingViewAsync(nRecordNo, false, false, "", "View", "Fetching");
            }
            catch (Exception err)
            {
                AppControls.MessageHelper.Show("01~Error Description : " + err.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        } 
        #endregion

        #region EnableDisableControls
        /// <summary>
        /// METHOD ENABLING / DISABLING CONTROLS
        /// </summary>
        public object EnableDisableControls(Boolean tcEnable)
        {
            // The parameter is inverted: true makes the header fields read-only and locks slab
            // columns 1 to 9, while false unlocks everything. Column 0 stays editable in both
            // cases.
            ctxtBrokCode.IsReadOnly = tcEnable;
            ctxtBrokDescription.IsReadOnly = tcEnable;
            cbSubscriptionInterval.IsReadOnly = tcEnable;
            cbBrokerageCalculation.IsReadOnly = tcEnable;


            // Edit mode: all ten slab columns become editable. grVwBS_ShowingEditor still blocks
            // the STARTS editor on data rows.
            if (tcEnable == false)
            {
                GrConBSBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConBSBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConBSBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConBSBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConBSBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConBSBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConBSBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConBSBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConBSBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConBSBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            else
            {
                // Browse mode: only column 0 keeps editing allowed.
                GrConBSBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConBSBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConBSBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConBSBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConBSBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConBSBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConBSBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConBSBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConBSBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConBSBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }

            return null;
        } 
        #endregion

        #region Validation Checks
        /// <summary>
        /// Checks the header and the slab grid before saving, and rebuilds lcBrokdetail from every
        /// visible row as a side effect. Each failure cancels the CRUD transaction, shows a
        /// message, and queues focus onto the offending control through the dispatcher so the focus
        /// change runs after the current event.
        /// </summary>
        public Boolean ValidateControls()
        {
            Boolean llTmp = false;
            ErrorWindow.Result ldResult;
            lo_MsgStr = string.Empty;
            llTmp = true;
            // The brokerage code must hold at least one non-space character.
            if (ctxtBrokCode.Text.Trim() == string.Empty)
            {
                crud.CancelTransaction();
                ldResult = AppControls.MessageHelper.Show("Brokerage Code Cannot be Left Empty", "Brokerage Code Problem", MsgBoxBtnType.Ok);
                this.Dispatcher.BeginInvoke(() => { ctxtBrokCode.Focus(); });
                return false;
            }
            else if (ctxtBrokDescription.Text.Trim() == string.Empty || ctxtBrokDescription.Text.Length <= 1)
            {
                // Rejects a blank description and also any description of one character or less.
                // For example, "A" fails while "AB" passes.
                crud.CancelTransaction();
                ldResult = AppControls.MessageHelper.Show("Brokerage Description Cannot be Left Empty", "Brokerage Description Problem", MsgBoxBtnType.Ok);
                this.Dispatcher.BeginInvoke(() => { ctxtBrokDescription.Focus(); });
                return false;
            }
            else if (GrConBSBrok.VisibleRowCount == 0)
            {
                crud.CancelTransaction();
                ldResult = AppControls.MessageHelper.Show("No Brokerage Slab Details Has been Added", "Brokerage Slab Problem", MsgBoxBtnType.Ok);
                this.Dispatcher.BeginInvoke(() => { grVwBSBrok.Focus(); });
                return false;
            }
            else
            {
                // Working values for the slab checks. lndendrs ends up holding the ending amount
                // of the last visible row.
                int li_Cnt = 0;
                Boolean llDispSlab = false;
                double lndendrs = 0;

                // Reads column 1, the ending amount, of each row in turn. After the loop only the
                // last row's value remains in lndendrs.
                for (int gvRow = 0; gvRow <= GrConBSBrok.VisibleRowCount - 1; gvRow++)
                {
                    lndendrs = (double)(GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[1]));

                    double lnBrokrate = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "BROKRATE"));
                    string lcBrokrs = (string)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "BROKRS"));
                    double lnDelrate = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "DBROKRATE"));
                    string lcDelrss = (string)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "DBROKRS"));
                }

                if (llDispSlab == true && lndendrs == 0)
                {
                    crud.CancelTransaction();
                    ldResult = AppControls.MessageHelper.Show("End Slab Rate has to be greater than Zero", "Brokerage Slab Problem", MsgBoxBtnType.Ok);
                    this.Dispatcher.BeginInvoke(() => { grVwBSBrok.Focus(); });
                    return false;
                }
                else if (li_Cnt == 0 && lndendrs != MAXLIMITRS)
                {
                    // The last slab must end at MAXLIMITRS. For example, slabs 0.01–50000 and
                    // 50000.01–9999999999.99 pass, while a grid whose last row ends at 100000 gets
                    // this message.
                    crud.CancelTransaction();
                    ldResult = AppControls.MessageHelper.Show("End Slab Rate of Rs 9999999999.99 not entered", "End Slab Problem", MsgBoxBtnType.Ok);
                    this.Dispatcher.BeginInvoke(() => { grVwBSBrok.Focus(); });
                    return false;
                }

                // The packed detail string is rebuilt from scratch, so rows deleted since the last
                // validation are not sent.
                lcRowid = string.Empty;
                lcBrokdetail = string.Empty;
                for (int gvRow = 0; gvRow <= GrConBSBrok.VisibleRowCount - 1; gvRow++)
                {
                    lcStartrs = string.Empty;
                    lcEndrs = string.Empty;
                    lcBrokrate = string.Empty;
                    lcBrokrs = string.Empty;
                    lcDelvrate = string.Empty;
                    lcDelvrs = string.Empty;
                    lcFutrate = string.Empty;
                    lcFutrs = string.Empty;
                    lcOptrate = string.Empty;
                    lcOptrs = string.Empty;

                    lcStartrs = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[0]).ToString().Trim();
                    lcEndrs = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[1]).ToString().Trim();
                    lcBrokrate = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[2]).ToString().Trim();
                    lcBrokrs = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[3]).ToString().Trim();
                    lcDelvrate = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[4]).ToString().Trim();
                    lcDelvrs = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[5]).ToString().Trim();
                    lcFutrate = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[6]).ToString().Trim();
                    lcFutrs = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[7]).ToString().Trim();
                    lcOptrate = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[8]).ToString().Trim();
                    lcOptrs = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[9]).ToString().Trim();

                    // The row id from column 10 is packed only when CurrCRUDState equals "Update".
                    // In every other case the slot is left empty.
                    if (CurrCRUDState == "Update")
                    {
                        lcRowid = GrConBSBrok.GetCellValue(gvRow, GrConBSBrok.Columns[10]).ToString().Trim(); ;
                    }
                    else
                    {
                        lcRowid = "";
                    }

                    // Each row adds eleven "~"-separated fields and "~|". For example, 0.01 to
                    // 50000 at 0.5 % jobbing with other rates zero in Rs. gives
                    // "0.01~50000~0.5~%~0~Rs.~0~Rs.~0~Rs.~~|".
                    lcBrokdetail = lcBrokdetail + lcStartrs + "~" + lcEndrs + "~" + lcBrokrate + "~" + lcBrokrs + "~" + lcDelvrate + "~" + lcDelvrs + "~" + lcFutrate + "~" + lcFutrs + "~" + lcOptrate + "~" + lcOptrs + "~" + lcRowid + "~|";
                }

                // Validation fails here only when lo_MsgStr holds text. It was cleared at the
                // start of this method.
                if (lo_MsgStr != "")
                {
                    crud.CancelTransaction();
                    AppControls.MessageHelper.Show(lo_MsgStr);
                    llTmp = false;
                }
                else
                {
                    llTmp = true;
                }
                return llTmp;
            }
        }
        #endregion

        #region Clear Records
        /// <summary>
        /// METHOD CLEARING RECORDS
        /// </summary>
        public void ClearControls()
        {
            // Resets the form for a new entry. The header is blanked, both combos go back to their
            // first choice, and the grid is rebound to a fresh collection holding one seed slab.
            try
            {
                ctxtBrokCode.Text = string.Empty;
                ctxtBrokDescription.Text = string.Empty;
                cbSubscriptionInterval.SelectedIndex = 0;
                cbBrokerageCalculation.SelectedIndex = 0;
                GrConBSBrok.ItemsSource = null;

                loBrowse22.Clear();

                // The seed slab starts at 0.01 and ends at 0.00 with every rate zero in "Rs.". The
                // end must be edited before a new slab can follow, because an end of zero is
                // rejected when a row is added.
                loBrowse22.Add(new GetBrokerageSharingDetails() { STARTS = 0.01, ENDRS = 0.00, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", FUTURESSHAREPER = 0, FUTRSORPER = "Rs.", OPTIONSSHAREPER = 0, OPTRSORPER = "Rs." });

                List<GetNormalBrokRs> lcBrsall = new List<GetNormalBrokRs>();
                lcBrsall.Add(new GetNormalBrokRs() { STR1 = "%" });
                lcBrsall.Add(new GetNormalBrokRs() { STR1 = "Rs." });

                // A new settings object is shared by all four unit columns, so each column offers
                // the same "%" / "Rs." choices with auto-complete.
                loBrs = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings()
                {
                    ItemsSource = lcBrsall,
                    DisplayMember = "STR1",
                    ValueMember = "STR1",
                    ImmediatePopup = true,
                    AutoComplete = true
                };

                GrConBSBrok.Columns[3].EditSettings = loBrs;
                GrConBSBrok.Columns[5].EditSettings = loBrs;
                GrConBSBrok.Columns[7].EditSettings = loBrs;
                GrConBSBrok.Columns[9].EditSettings = loBrs;

                GrConBSBrok.ItemsSource = loBrowse22;
                // Places the cursor on the column named "Endrs", the first value a user types for
                // the seed slab.
                GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["Endrs"];
            }
            catch (Exception err)
            {
                AppControls.MessageHelper.Show("01~Error Description : " + err.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        } 
        #endregion
        #endregion UserControlDefault

        #region User Events

        #region Check Criteria
        /// <summary>
        /// Builds the report request from the print dialog. The filter is "From|To", or empty when
        /// Entire Brokerage Code is checked.
        /// </summary>
        public void Function_chkCriteria()
        {
            IsLoading = true;
            lcFilterCriteria = String.Empty;

            // Only an explicit unchecked state builds the From/To filter, so a null check state is
            // treated like "entire".
            if (usrReportBrokerageSharing.chkEntAcc.IsChecked == false)
            {
                lcFilterCriteria = usrReportBrokerageSharing.cboBrokA.Text + "|" + usrReportBrokerageSharing.cboBrokB.Text;
            }
            int noofcopies;
            // Output indexes 0 and 1 (Printer and File in the OK handler's mapping) use the copies
            // entered by the user. Every other output prints one copy.
            if (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1)
            {
                noofcopies = Convert.ToInt32(_PrintOptionsSC.NoofCopies);
            }
            else
            {
                noofcopies = 1;
            }

            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosBrokerageSharingCompleted += new EventHandler<ReportDataProxy.GetDosBrokerageSharingCompletedEventArgs>(mDos_DosBrokerageSharingCompleted);
            // The print option text is the request's user state, and
            // mDos_DosBrokerageSharingCompleted branches on it.
            mDos.GetDosBrokerageSharingAsync(lcFilterCriteria, _PrintOptionsSC.cFileName, noofcopies, _PrintOptionsSC.OutputIndex, "", "", _PrintOptionsSC.PrintOption);
        } 
        #endregion

        #region GeneratePrintWindow
        /// <summary>
        /// Opens a report model in a new document preview tab titled for this master. The document
        /// is created before the tab is added.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            documentPreview = new DevExpress.Xpf.Printing.DocumentPreview();
            documentPreview.Model = model;

            string title = String.Format("{0}", "Brokerage Sharing Master Report");
            model.CreateDocument();
            base.AddTabItem(documentPreview, title);
        } 
        #endregion

        #region GenerateExcelData Browse
        /// <summary>
        /// Sets up the search box columns shared by Browse and Excel. There are fourteen entries in
        /// each array, for header, interval, scheme, slab range and four rate/unit pairs. The
        /// field-name, data-type, width, visibility and summary arrays must stay aligned by
        /// position.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            mSearchBox.SetTitle("Browse Brokerage Sharing Master");
            mSearchBox.SetFieldHeader(new string[] { "Code", "Description", "S.Level", "B.Calculation", "Start", "End", "Jobbing Sharing",  "Rs. / %", "Delivery Sharing",  "Rs. / %", "Futures Sharing",  "Rs. / %", "Options Sharing",  "Rs. / %" });
            mSearchBox.SetColumnWidth(new string[] { "80", "150", "100", "100", "140", "140", "140", "70", "140","70","140","70","140","70" });

            // Both modes set the same data types and field names. N2 formats the slab amounts and
            // N4 the sharing rates.
            if (lcBrExcel == "Browse")
            {
                mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "N2", "N2", "N4", "C", "N4", "C","N4","C","N4","C" });
                mSearchBox.SetFieldName(new string[] { "BROKCODE", "BROKNAME", "CHARGESINTERVAL", "BROKSCHEMETYPE", "STARTS", "ENDRS", "BROKRATE", "BROKRS", "DBROKRATE", "DBROKRS","FUTURESSHAREPER","FUTRSORPER","OPTIONSSHAREPER","OPTRSORPER"});
            }
            else
            {
                mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "N2", "N2", "N4", "C", "N4", "C", "N4", "C", "N4", "C" });
                mSearchBox.SetFieldName(new string[] { "BROKCODE", "BROKNAME", "CHARGESINTERVAL", "BROKSCHEMETYPE", "STARTS", "ENDRS", "BROKRATE", "BROKRS", "DBROKRATE", "DBROKRS", "FUTURESSHAREPER", "FUTRSORPER", "OPTIONSSHAREPER", "OPTRSORPER" });
            }

            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
        } 
        #endregion

        #region GenerateExcelData
        /// <summary>
        /// Exports the brokerage sharing list. A new search box is prepared as the Excel grid and
        /// the browse data is requested with state "Excel", and that response triggers the export.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                mSearchBox = new SearchBox();
                // Work starts only when the new search box grid has no data bound yet.
                if (mSearchBox.GridControl.ItemsSource == null)
                {
                    GenerateBrowseWindow("Excel");
                    mSearchBox.Open(true);
                    BrowseRecords("Excel");
                }
            }
            catch (Exception err)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        } 
        #endregion

        #region BrowseRecords
        /// <summary>
        /// Requests the browse list. The caller's mode is passed as both a service argument and the
        /// user state, so the completed handler knows whether to show a tab or export.
        /// </summary>
        public void BrowseRecords(string tcCalledFor)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBrokerageSharingBrowseCompleted += new EventHandler<GetBrokerageSharingBrowseCompletedEventArgs>(mClient_GetBrokerageSharingBrowseCompleted);
                mClient.GetBrokerageSharingBrowseAsync("", "", tcCalledFor, "", tcCalledFor);
            }
            catch (Exception err)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        } 
        #endregion

        #endregion User Events

        #region GridView Events


        /// <summary>
        /// True when Tab is pressed on any row except the last while the current column is visible.
        /// The key handler then carries this row's end into the next row's start.
        /// </summary>
        private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, System.Windows.Input.KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && e.Key == Key.Tab;
        }

        /// <summary>
        /// True only for Tab on the last visible column of the last row, the point at which a new
        /// slab row is appended. A null current column returns false.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, System.Windows.Input.KeyEventArgs e)
        {
            if (grid.CurrentColumn == null)
                return false;

            return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 && e.Key == Key.Tab;
        }

        /// <summary>
        /// Appends a slab after the focused row when adding or editing. The focused row's end must
        /// be non-zero, not below its start, and not above MAXLIMITRS, and each failure moves the
        /// cursor to ENDRS instead.
        /// </summary>
        void CreateRow()
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {                
                double? startslab = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "STARTS"));
                double? endslab = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "ENDRS"));
                double? brkrate = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "BROKRATE"));
                string brkrs = (string)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "BROKRS"));
                double? delverrate = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "DBROKRATE"));
                string delverrs = (string)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "DBROKRS"));

                // The focused row's STARTS and ENDRS are cast straight to double, so these checks
                // run on concrete numbers from the grid.
                if (endslab == 0)
                {
                    AppControls.MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                }
                else if (endslab < startslab)
                {
                    AppControls.MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                }
                else if(endslab > MAXLIMITRS)
                {
                    AppControls.MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999.99");
                    GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                }
                else
                {
                    // The new row uses the seed defaults. The grid is rebound, pending edits are
                    // committed, and focus moves to the new last row before its start is set.
                    llNewRow = true;
                    loBrowse22.Add(new GetBrokerageSharingDetails() { STARTS = 0.01, ENDRS = 0.00, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", FUTURESSHAREPER = 0, FUTRSORPER = "Rs.", OPTIONSSHAREPER = 0, OPTRSORPER= "Rs." });
                    GrConBSBrok.ItemsSource = loBrowse22;
                    GrConBSBrok.View.CommitEditing();
                    grVwBSBrok.MoveLastRow();
                    // The new start is the previous end plus 0.01. For example, an end of 50000
                    // gives a next start of 50000.01, so slabs never overlap.
                    GrConBSBrok.SetCellValue(grVwBSBrok.FocusedRowHandle, "STARTS", endslab + 0.01);

                    GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                }
            }
        }

        void btnExcel_Click(object sender, AppControls.BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        #region GridDoubleClickHandler

        /// <summary>
        /// Opens the record chosen in the browse grid. The BROKCODE is read from the clicked row
        /// and requested as a "Search" view on a new client with its own inline completed handler.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            TabControl.SelectedIndex = 0;
            int SelectRecord = 0;
            lcOowncode = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "BROKCODE"));
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetBrokerageSharingViewCompleted += new EventHandler<GetBrokerageSharingViewCompletedEventArgs>((object src, GetBrokerageSharingViewCompletedEventArgs e) =>
            {
                mListContainer = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                // The inline handler uses container 0 for the header, 1 for the slabs and 2 for
                // the maximum-brokerage list, the same layout the main view handler reads.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mListContainer))
                {
                    loMaxBrokAllowed = DeCompressor.Execute<List<GetBrokerageSharingMaxBrokAllowed>>(mListContainer[2].ListItem, "");
                    loBrokerageSharingBrok = DeCompressor.Execute<List<GetBrokerageSharing>>(mListContainer[0].ListItem, "");
                    // Only a "Search" response fills the form. It also syncs the pager to the row
                    // number the service returned for this code.
                    if (e.UserState.Equals("Search"))
                    {
                        LayoutRoot.DataContext = loBrokerageSharingBrok[0];
                        ctxtBrokCode.Text = loBrokerageSharingBrok[0].BROKCODE;
                        SelectRecord = loBrokerageSharingBrok[0].NROWNUMBER;

                        CurrentRecordNumber = loBrokerageSharingBrok[0].NROWNUMBER;
                        myPager._CurrRec = CurrentRecordNumber.Value;
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);

                        loBrowseData = DeCompressor.Execute<List<GetBrokerageSharingDetails>>(mListContainer[1].ListItem, "");
                        ObservableCollection<GetBrokerageSharingDetails> brok = new ObservableCollection<GetBrokerageSharingDetails>(loBrowseData);
                        loBrowse22 = brok;
                        GrConBSBrok.ItemsSource = loBrowse22;
                        ln_RecNo = SelectRecord;
                    }
                }
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            });


            // Nothing is requested when the clicked row yields an empty code.
            if (lcOowncode != String.Empty)
            {
                mClient.GetBrokerageSharingViewAsync(0, false, true, lcOowncode, "Search", "Search");
            }
        }
        #endregion GridDoubleClickHandler

        #endregion GridView Events

        #region Button Click

        /// <summary>
        /// Captures the firm number and financial year when the control loads. Assign sends both
        /// with every update.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        #region Add Click
        /// <summary>
        /// Starts a new entry. Detaching the menu handlers before attaching them keeps one
        /// subscription each when Add is used repeatedly. The pager is disabled so the record
        /// cannot change mid-entry.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            grVwBSBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwBSBrok.RowCellMenuCustomizations.Add(deleteRowItem);

            myPager.IsEnabled = false;
            ClearControls();
            EnableDisableControls(false);
            ctxtBrokCode.Focus();           
        } 
        #endregion

        #region Edit Click
        /// <summary>
        /// Edit needs a loaded record, meaning LayoutRoot has a data context. Without one it shows
        /// a message and commits the CRUD transaction, which ends the edit state.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result ldResult;
                ldResult = AppControls.MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
                deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
                deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
                grVwBSBrok.RowCellMenuCustomizations.Add(addRowItem);
                grVwBSBrok.RowCellMenuCustomizations.Add(deleteRowItem);

                // Rebuilds the "%" / "Rs." editor for the four unit columns, as ClearControls
                // does, but keeps the loaded slab rows.
                loBrs = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                List<GetBrokerageSharingBrokRs> lcBrsall = new List<GetBrokerageSharingBrokRs>();
                lcBrsall.Add(new GetBrokerageSharingBrokRs() { STR1 = "%" });
                lcBrsall.Add(new GetBrokerageSharingBrokRs() { STR1 = "Rs." });
                loBrs.ImmediatePopup = true;
                loBrs.AutoComplete = true;
                loBrs.ItemsSource = lcBrsall;
                loBrs.DisplayMember = "STR1";
                loBrs.ValueMember = "STR1";

                GrConBSBrok.Columns[3].EditSettings = loBrs;
                GrConBSBrok.Columns[5].EditSettings = loBrs;
                GrConBSBrok.Columns[7].EditSettings = loBrs;
                GrConBSBrok.Columns[9].EditSettings = loBrs;

                myPager.IsEnabled = false;
                EnableDisableControls(false);
                // The brokerage code stays locked during an edit even though the other fields
                // unlock, so the record's key cannot change.
                ctxtBrokCode.IsReadOnly = true;
                ctxtBrokDescription.Focus();
            }
            return;
        } 
        #endregion

        #region Delete Click
        /// <summary>
        /// Deletes the loaded record by sending an update with state "Deleted". The header comes
        /// from the form and the packed slabs from whatever lcBrokdetail last held.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result ldResult;
                ldResult = AppControls.MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBrokerageSharingUpdateCompleted += new EventHandler<GetBrokerageSharingUpdateCompletedEventArgs>(mClient_GetBrokerageSharingUpdateCompleted);
                // The result is handled in mClient_GetBrokerageSharingUpdateCompleted, which
                // reloads the first record after a successful delete.
                mClient.GetBrokerageSharingUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
            } 
        }
        #endregion

        #region Find Click
        /// <summary>
        /// Switches the code field to the lookup and loads the code list with state "Search".
        /// Choosing an entry in the lookup then loads that record.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result ldResult;
                ldResult = AppControls.MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                EnableDisableControls(true);
                ctxtBrokCode.Visibility = Visibility.Collapsed;
                lkpBrokCode.Visibility = Visibility.Visible;
                lkpBrokCode.Text = ctxtBrokCode.Text;
                FillRecords("Search", false, "");
            }

        } 
        #endregion

        #region Browse Click
        /// <summary>
        /// Opens the browse grid. The double-click handler is attached to the new search box before
        /// data arrives, so a clicked row can load that record.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result ldResult;
                ldResult = AppControls.MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                GenerateBrowseWindow("Browse");
                mSearchBox.Open(true);
                mSearchBox.GridControl.ShowLoadingPanel = true;
                BrowseRecords("Browse");
            }
        } 
        #endregion

        #region Refresh Click
        /// <summary>
        /// Refresh reloads from the first record with state "Normal".
        /// </summary>
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Normal", false, "");
        } 
        #endregion

        #region Save Click
        /// <summary>
        /// 1)ADD 2)DELETE  3)UPDATE RECORDS TO THE DATABASE
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {            
            // Sends the header and the packed slabs with the current CRUD state. lcBrokdetail
            // comes from the last ValidateControls run, so validation must have run first.
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetBrokerageSharingUpdateCompleted += new EventHandler<GetBrokerageSharingUpdateCompletedEventArgs>(mClient_GetBrokerageSharingUpdateCompleted);
            mClient.GetBrokerageSharingUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
        }

        #endregion

        #region Print Click
        /// <summary>
        /// Builds the print options dialog for this report. The dialog opens only after the code
        /// list for the From/To combos has arrived from the service.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            Boolean llLocalMst = true;
            Boolean llSearchRecord = false;

            usrReportBrokerageSharing = new BillPrintOption(" ");
            // Once loaded, the output choices drop Export to PDF and Email, so only the remaining
            // outputs can be picked.
            usrReportBrokerageSharing.Loaded += delegate (object Src, RoutedEventArgs ex)
            {
                usrReportBrokerageSharing.ccboOutput.ItemsSource = (usrReportBrokerageSharing.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };
            usrReportBrokerageSharing.OkClickEvent += new EventHandler(usrReportBrokerageSharing_OkClickEvent);
            // The window is placed at the top-left. The options control's OK navigation is its
            // action control.
            dxWindow = new BaseDXWindow()
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.Both,
                Title = "Brokerage Sharing Master Report",
                Content = usrReportBrokerageSharing,
                _CurrActionControl = usrReportBrokerageSharing.navPrintOk
            };

            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            // Defaults: output index 2, which the OK handler maps to "Window Preview", and file
            // name "BROKSHAR". Only the brokerage-code range group is shown.
            usrReportBrokerageSharing.ccboOutput.SelectedIndex = 2;
            usrReportBrokerageSharing.ctxtFilename.Text = "BROKSHAR";
            usrReportBrokerageSharing.lytGrpClient.Visibility = Visibility.Visible;
            usrReportBrokerageSharing.lytGrpClient.View = LayoutGroupView.Group;

            usrReportBrokerageSharing.lytItemEntAcc.Visibility = Visibility.Visible;
            usrReportBrokerageSharing.lytItemEntAcc.Label = " Entire Brokerage Code";

            usrReportBrokerageSharing.lytitmBrokageA.Visibility = Visibility.Visible;
            usrReportBrokerageSharing.lytitmBrokageB.Visibility = Visibility.Visible;
            usrReportBrokerageSharing.cboBrokA.Visibility = Visibility.Visible;
            usrReportBrokerageSharing.cboBrokB.Visibility = Visibility.Visible;

            usrReportBrokerageSharing.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrReportBrokerageSharing.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrReportBrokerageSharing.lytAlphaTo.Visibility = Visibility.Collapsed;

            usrReportBrokerageSharing.layoutItem12.Visibility = Visibility.Collapsed;
            usrReportBrokerageSharing.lytClientRange.Visibility = Visibility.Collapsed;

            usrReportBrokerageSharing.lytClientUds.Visibility = Visibility.Collapsed;
            usrReportBrokerageSharing.ctxtUdsSel.Visibility = Visibility.Collapsed;

            usrReportBrokerageSharing.lytAccountFrom.Visibility = Visibility.Collapsed;

            usrReportBrokerageSharing.lytAccountTo.Visibility = Visibility.Collapsed;
            usrReportBrokerageSharing.lytGrpCompany.Visibility = Visibility.Collapsed;

            mClient = ServiceFactory.CreateMasterClient();
            // The "Print" view response fills both range combos from container 0 using BROKCODE
            // and selects the first code in each before showing the dialog modally.
            mClient.GetBrokerageSharingViewCompleted += new EventHandler<GetBrokerageSharingViewCompletedEventArgs>((object src, GetBrokerageSharingViewCompletedEventArgs ex) =>
            {
                mListContainer = null;
                if (DeCompressor.ErrorHandle(ex.Error, "", null, "") && DeCompressor.Execute(ex.Result, out mListContainer))
                {
                    usrReportBrokerageSharing.cboBrokA.ItemsSource = DeCompressor.Execute<List<GetBrokerageSharing>>(mListContainer[0].ListItem, "");
                    usrReportBrokerageSharing.cboBrokB.ItemsSource = DeCompressor.Execute<List<GetBrokerageSharing>>(mListContainer[0].ListItem, "");
                    usrReportBrokerageSharing.cboBrokA.ValueMember = "BROKCODE";
                    usrReportBrokerageSharing.cboBrokA.DisplayMember = "BROKCODE";
                    usrReportBrokerageSharing.cboBrokB.ValueMember = "BROKCODE";
                    usrReportBrokerageSharing.cboBrokB.DisplayMember = "BROKCODE";
                    usrReportBrokerageSharing.cboBrokA.SelectedIndex = 0;
                    usrReportBrokerageSharing.cboBrokB.SelectedIndex = 0;
                    dxWindow.ShowDialog();
                }
            });
            mClient.GetBrokerageSharingViewAsync(null, llLocalMst, llSearchRecord, "", "Print", null);
        }
        #endregion

        #region dxBillPrint_Opened
        /// <summary>
        /// Moves focus to the output combo through delayed execution, so the focus is applied after
        /// the window has opened.
        /// </summary>
        void dxBillPrint_Opened(object sender, EventArgs e)
        {
            System.Action focusAction = () => { usrReportBrokerageSharing.ccboOutput.Focus(); };
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, focusAction);
        }
        #endregion

        #region dxBillPrint_Closed
        /// <summary>
        /// Clears the window reference when the dialog closes.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        } 
        #endregion

        #region usrReportBrokerageSharing_OkClickEvent
        /// <summary>
        /// Handles OK in the print dialog. The sender carries the chosen options and replaces
        /// _PrintOptionsSC.
        /// </summary>
        void usrReportBrokerageSharing_OkClickEvent(object sender, EventArgs e)
        {
            lcMainString = string.Empty;
            lcOrderBy = string.Empty;
            lcUDS_String = string.Empty;
            _PrintOptionsSC = (PrintOptionsSC)sender;

            // The non-short-circuit & evaluates all three tests. The request is blocked only when
            // Entire is unchecked and both the From and To codes are blank.
            if (usrReportBrokerageSharing.chkEntAcc.IsChecked == false & usrReportBrokerageSharing.cboBrokA.Text.Trim() == string.Empty & usrReportBrokerageSharing.cboBrokB.Text.Trim() == string.Empty)
            {
                AppControls.MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
                return;
            }

            // Maps output indexes 0–3 to "Printer", "File", "Window Preview" and "Dos Preview",
            // and any other index to an empty string. This text becomes the report request's user
            // state.
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" :_PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
            if (_PrintOptionsSC.PrintOption != null)
            {
                dxWindow.Content = null;
                dxWindow.Close();
                Function_chkCriteria();
            }
            else
                AppControls.MessageHelper.Show("Output Type not Selected");
        }
        #endregion
        #endregion Button Click

        #region Events
        #region PopupClose
        /// <summary>
        /// Runs when the lookup popup closes. A chosen header fills the code, description and data
        /// context, then its slabs are requested as a specific search, and the lookup is swapped
        /// back for the text box.
        /// </summary>
        void lkpBrokSharingCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (lkpBrokCode.SelectedItem == null)
                    return;

                lcBrokCode = (lkpBrokCode.SelectedItem as GetBrokerageSharing).BROKCODE;
                ctxtBrokCode.Text = (lkpBrokCode.SelectedItem as GetBrokerageSharing).BROKCODE;
                ctxtBrokDescription.Text = (lkpBrokCode.SelectedItem as GetBrokerageSharing).BROKNAME;
                LayoutRoot.DataContext = lkpBrokCode.SelectedItem as GetBrokerageSharing;
                // SearchRecord true sends record number 0 with this code. The "Search" response
                // rebinds the slab grid.
                FillRecords("Search", true, lcBrokCode);

                lkpBrokCode.Visibility = Visibility.Collapsed;
                ctxtBrokCode.Visibility = Visibility.Visible;

                // ln_RecNo takes the lookup's list index, while the pager shows the service row
                // number NROWNUMBER, so the two can differ.
                int l_SelectedIndex = lkpBrokCode.SelectedIndex;

                ln_RecNo = l_SelectedIndex;
                CurrentRecordNumber = (lkpBrokCode.SelectedItem as GetBrokerageSharing).NROWNUMBER;

                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                myPager._CurrRec = CurrentRecordNumber.Value;
            }
            catch (Exception err)
            {
                MessageHelper.Show(err.Message);
            }
        } 
        #endregion

        #region GrConBSBrok Grid_Events

        /// <summary>
        /// Keyboard driver for slab entry, active only in "Inserted" or "Updated" with no
        /// validation error on the view.
        /// </summary>
        private void GrConBSBrok_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            double? startslab = 0;
            double? endslab = 0;
            TableView view = sender as TableView;

            GridControl grid = view.Grid;
            
            // Tab on the last cell of the last row appends a slab. When the row already ends at
            // MAXLIMITRS no row is added, because that row closes the range.
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated"))
            {
                startslab = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "STARTS"));
                endslab = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "ENDRS"));
                // After CreateRow, the cursor goes to the last row and the first column.
                if (endslab != MAXLIMITRS)
                {
                    CreateRow();
                    view.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }
            }
            else if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated"))
            {
                // Tab on an earlier row commits the edit so the new end value can be read. The
                // next row's start is rewritten from it.
                GrConBSBrok.View.CommitEditing();
                startslab = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "STARTS"));
                endslab = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "ENDRS"));
                if (e.KeyEventArgs.Key == Key.Return || e.KeyEventArgs.Key == Key.Tab)
                {
                    GrConBSBrok.View.CommitEditing();
                    // Moves down, sets STARTS to this end plus 0.01, moves back and advances one
                    // cell. For example, editing row one's end to 25000 makes row two start at
                    // 25000.01.
                    grVwBSBrok.MoveNextRow();
                    GrConBSBrok.SetCellValue(grVwBSBrok.FocusedRowHandle, "STARTS", (endslab + 0.01));
                    grVwBSBrok.MovePrevRow();
                    grVwBSBrok.MoveNextCell();
                }
            }
        }
       

        #region Hidden Editor
        /// <summary>
        /// Commits the value as soon as the ENDRS editor closes, so the handlers that read ENDRS
        /// through GetCellValue see the edited amount.
        /// </summary>
        private void grVwBS_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (e.Column.FieldName != "ENDRS") return;
            GrConBSBrok.View.CommitEditing();
        }  
        #endregion

        #region Showing Editor
        /// <summary>
        /// STARTS is never edited by hand on data rows. Starts come only from the previous row's
        /// end plus 0.01 or the seed value.
        /// </summary>
        private void grVwBS_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (e.Column.FieldName == "STARTS")
            {
                e.Cancel = true;
            }
        } 
        #endregion

        #region Delete Row Clicked
        /// <summary>
        /// Context-menu delete. It works only in add or edit mode and never removes the first slab,
        /// so the 0.01 starting row always remains.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                // Row handle 0 is the first row, which holds the 0.01 start.
                if (grVwBSBrok.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                }
                else
                {
                    grVwBSBrok.DeleteRow(grVwBSBrok.FocusedRowHandle);
                }
            } 
        }
        #endregion

        #region Add Row Clicked
        /// <summary>
        /// Context-menu add. It uses the same end-amount checks and the same append as CreateRow,
        /// without setting llNewRow.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                double? startslab = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "STARTS"));
                double? endslab = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "ENDRS"));
                double? brkrate = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "BROKRATE"));
                string brkrs = (string)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "BROKRS"));
                double? delverrate = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "DBROKRATE"));
                string delverrs = (string)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "DBROKRS"));

                if (endslab == 0)
                {
                    AppControls.MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                }
                else if (endslab < startslab)
                {
                    AppControls.MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                }
                else if (endslab > MAXLIMITRS)
                {
                    AppControls.MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999.99");
                    GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                }
                else
                {
                    loBrowse22.Add(new GetBrokerageSharingDetails() { STARTS = 0.01, ENDRS = 0.00, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", FUTURESSHAREPER = 0, FUTRSORPER = "Rs.", OPTIONSSHAREPER = 0, OPTRSORPER = "Rs."});
                    GrConBSBrok.ItemsSource = loBrowse22;
                    GrConBSBrok.View.CommitEditing();
                    grVwBSBrok.MoveLastRow();
                    // Chains the new row's start to the focused row's end plus 0.01.
                    GrConBSBrok.SetCellValue(grVwBSBrok.FocusedRowHandle, "STARTS", (endslab + 0.01));

                    GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                }
            }
        } 
        #endregion

        #region CellValueChanged
        /// <summary>
        /// Reacts only to edits of a column whose field name is "Opposrs". An accepted change
        /// appends a chained slab unless the row already ends at MAXLIMITRS.
        /// </summary>
        private void grVwBS_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            lcFieldname = e.Column.FieldName;
            if (lcFieldname == "Opposrs")
            {
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    double? startslab = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "STARTS"));
                    double? endslab = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "ENDRS"));
                    double? brkrate = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "BROKRATE"));
                    string brkrs = (string)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "BROKRS"));
                    double? delverrate = (double)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "DBROKRATE"));
                    string delverrs = (string)(GrConBSBrok.GetCellValue(grVwBSBrok.FocusedRowHandle, "DBROKRS"));


                    if (endslab == 0)
                    {
                        AppControls.MessageHelper.Show("End Slab Rate Cannot be Zero");
                        GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                        return;
                    }
                    else if (endslab < startslab)
                    {
                        AppControls.MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                        GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                        return;
                    }
                    else if (endslab > MAXLIMITRS)
                    {
                        AppControls.MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999.99");
                        GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                        return;
                    }
                    else
                    {
                        // A row ending exactly at MAXLIMITRS is final, so no row is added after
                        // it.
                        if (endslab != MAXLIMITRS)
                        {
                            loBrowse22.Add(new GetBrokerageSharingDetails() { STARTS = 0.01, ENDRS = 0.00, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", FUTURESSHAREPER = 0, FUTRSORPER = "Rs.", OPTIONSSHAREPER = 0, OPTRSORPER = "Rs." });
                            GrConBSBrok.ItemsSource = loBrowse22;
                            GrConBSBrok.View.CommitEditing();
                            grVwBSBrok.MoveLastRow();
                            GrConBSBrok.SetCellValue(grVwBSBrok.FocusedRowHandle, "STARTS", (endslab + 0.01));

                            GrConBSBrok.CurrentColumn = GrConBSBrok.Columns["ENDRS"];
                        }
                    }
                }
            }
        }
        #endregion

        #region cbSubscriptionInterval Events

        #region KeyDown
        /// <summary>
        /// Space opens the interval combo's dropdown from the keyboard.
        /// </summary>
        private void cbSubscriptionInterval_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (cbSubscriptionInterval as ComboBoxEdit).ShowPopup();
            }
        } 
        #endregion

        #region PopupOpened
        /// <summary>
        /// Closes the popup at once while the combo is read-only, so browsing cannot change the
        /// value.
        /// </summary>
        private void cbSubscriptionInterval_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbSubscriptionInterval.IsReadOnly)
            {
                cbSubscriptionInterval.IsPopupOpen = false;
            }
            else
            {
                cbSubscriptionInterval.IsPopupOpen = true;
            }
        } 
        #endregion

        #endregion

        #region cbBrokerageCalculation Events

        #region KeyDown
        /// <summary>
        /// Space opens the calculation combo's dropdown.
        /// </summary>
        private void cbBrokerageCalculation_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (cbBrokerageCalculation as ComboBoxEdit).ShowPopup();
            }
        } 
        #endregion

        #region PopupOpened
        /// <summary>
        /// Same read-only guard as the interval combo.
        /// </summary>
        private void cbBrokerageCalculation_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbBrokerageCalculation.IsReadOnly)
            {
                cbBrokerageCalculation.IsPopupOpen = false;
            }
            else
            {
                cbBrokerageCalculation.IsPopupOpen = true;
            }
        } 
        #endregion

        #endregion

        #region myPager_PagerIndexChanged
        /// <summary>
        /// Pager navigation loads the record at the new index through FetchingRecord.
        /// </summary>
        void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        } 
        #endregion
        #endregion
        #endregion

        #region AssignMstParams
        /// <summary>
        /// Collects the header fields and the packed slabs into the update parameter. The interval
        /// and scheme are sent as their displayed text.
        /// </summary>
        private BrokerageSharingMasterParam Assign()
        {
            lcBrokcode = ctxtBrokCode.Text;
            lcBrokname = ctxtBrokDescription.Text;
            lcchargesinterval = cbSubscriptionInterval.Text;
            lcbrokschemetype = cbBrokerageCalculation.Text;

            // The user action is the first letter of CurrCRUDState, for example "Inserted" → "I",
            // "Updated" → "U", "Deleted" → "D".
            BrokerageSharingMasterParam mloParam = new BrokerageSharingMasterParam()
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                icbrokcode = lcBrokcode,
                icbrokname = lcBrokname,
                icchargesinterval = lcchargesinterval,
                icbrokschemetype = lcbrokschemetype,
                icbrokdetail = lcBrokdetail
            };

            return mloParam;
        } 
        #endregion

        #region Completed Events
        /// <summary>
        /// Main view response handler. It detaches itself from the sending client so each client
        /// reports once. It then applies role rights to the toolbar and fills the form, lookup or
        /// search box according to the user state passed with the request.
        /// </summary>
        private void mClient_GetBrokerageSharingViewCompleted(object sender, GetBrokerageSharingViewCompletedEventArgs e)
        {
            ((MasterServiceClient)sender).GetBrokerageSharingViewCompleted -= new EventHandler<GetBrokerageSharingViewCompletedEventArgs>(mClient_GetBrokerageSharingViewCompleted);
            mListContainer = null;
            // Both the error check and the decoding must succeed, otherwise only the loading
            // indicators are reset.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mListContainer))
            {
                // The roles returned with the view set which CRUD buttons are enabled.
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);

                loMaxBrokAllowed = DeCompressor.Execute<List<GetBrokerageSharingMaxBrokAllowed>>(mListContainer[2].ListItem, "");
                loBrokerageSharingBrok = DeCompressor.Execute<List<GetBrokerageSharing>>(mListContainer[0].ListItem, "");

                // Searches leave the pager count alone. Any other response with headers stores the
                // total count, but only "Normal" rebuilds the pager.
                if (!e.UserState.Equals("Search"))
                {
                    if (loBrokerageSharingBrok.Count > 0) ln_MaxRecNo = e.vCount;
                    if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                }

                // Reads the first entry of container 2 as the maximum brokerage allowed.
                lnMaxBrokAllowed = Convert.ToDouble(loMaxBrokAllowed[0].MAXBROKALLOWED);

                // Browse shows the headers in the search box and hides its loading panel. Excel
                // binds them without touching the panel.
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loBrokerageSharingBrok;
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ItemsSource = loBrokerageSharingBrok;
                }
                else if (e.UserState.Equals("Search"))
                {
                    // A search fills the lookup from the header list and rebinds the slab grid to
                    // the returned details before focusing the lookup.
                    lkpBrokCode.ItemsSource = DeCompressor.Execute<List<GetBrokerageSharing>>(mListContainer[0].ListItem, "");
                    lkpBrokCode.PopupWidth = 360;
                    lkpBrokCode.PopupHeight = 440;
                    loBrowse22 = new ObservableCollection<GetBrokerageSharingDetails>(DeCompressor.Execute<List<GetBrokerageSharingDetails>>(mListContainer[1].ListItem, ""));
                    GrConBSBrok.ItemsSource = loBrowse22;
                    lkpBrokCode.Focus();
                }
                else
                {
                    // "Normal" and "Fetching" show the first returned header and its slabs, or
                    // report that no data exists when the list is empty.
                    if (loBrokerageSharingBrok.Count() > 0)
                    {
                        lkpBrokCode.Visibility = Visibility.Collapsed;
                        ctxtBrokCode.Visibility = Visibility.Visible;
                        LayoutRoot.DataContext = loBrokerageSharingBrok[0];
                        ctxtBrokCode.Text = loBrokerageSharingBrok[0].BROKCODE;
                        

                        loBrowseData = DeCompressor.Execute<List<GetBrokerageSharingDetails>>(mListContainer[1].ListItem, "");
                        ObservableCollection<GetBrokerageSharingDetails> brok = new ObservableCollection<GetBrokerageSharingDetails>(loBrowseData);
                        loBrowse22 = brok;
                        GrConBSBrok.ItemsSource = loBrowse22;
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("No Detail Found.", "No Data", MsgBoxBtnType.Ok);
                    }
                }
            }
            // Loading indicators are cleared whether or not the response decoded.
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Browse list response. It binds the rows to the search box, then either opens the browse
        /// tab or exports the same grid to Excel.
        /// </summary>
        private void mClient_GetBrokerageSharingBrowseCompleted(object sender, GetBrokerageSharingBrowseCompletedEventArgs e)
        {
            mClient.GetBrokerageSharingBrowseCompleted -= new EventHandler<GetBrokerageSharingBrowseCompletedEventArgs>(mClient_GetBrokerageSharingBrowseCompleted);
            mListContainer = null;
            if(DeCompressor.ErrorHandle(e.Error,"",null,"") && DeCompressor.Execute(e.Result, out mListContainer))
            {
                loBrokerageSharingBrowse = DeCompressor.Execute<List<GetBrokerageSharingBrowse>>(mListContainer[0].ListItem, "");
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = loBrokerageSharingBrowse;

                // The browse grid opens as a tab once. A tab with the same title is reused instead
                // of duplicated.
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridView.ReportCode = "371";
                    if (!base.ContainsTab(string.Format("{0}-Browse Window", base.TitleHint))) base.AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", base.TitleHint));
                }
                else if (e.UserState.Equals("Excel"))
                {
                    // Clears any filter so the export covers every row. Names and colours are
                    // passed as "|"-terminated lists.
                    mSearchBox.GridControl.FilterString = string.Empty;
                    string ln_TitleString = "Brokerage Sharing Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                    string ln_SheetFormat = "BROKNAME|BROKDEFAULT|";
                    string ln_CellColor = "Cyan|Yellow|";
                    string lcMsgErr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "BrokerageSharing", "BrokerageSharing", ln_TitleString, CurrentCompany.Telnofen, ln_SheetFormat, ln_CellColor, AppResources.XLVersion);

                    if (!string.IsNullOrWhiteSpace(lcMsgErr)) AppControls.MessageHelper.Show(lcMsgErr, "Export Done");
                }
            }
        }

        /// <summary>
        /// Save and delete response. Errors re-enable the pager and cancel the transaction, and
        /// success shows a message whose result decides the follow-up.
        /// </summary>
        private void mClient_GetBrokerageSharingUpdateCompleted(object sender, GetBrokerageSharingUpdateCompletedEventArgs e)
        {
            ErrorWindow.Result ldResult;
            mClient.GetBrokerageSharingUpdateCompleted -= new EventHandler<GetBrokerageSharingUpdateCompletedEventArgs>(mClient_GetBrokerageSharingUpdateCompleted);
            IsLoading = false;
            if (e.Error != null)
            {
                AppControls.MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
            }
            else
            {
                ldResult = AppControls.MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                // Follow-up runs only when the message returns Yes.
                if (ldResult == ErrorWindow.Result.Yes)
                {
                    grVwBSBrok.RowCellMenuCustomizations.Remove(addRowItem);
                    grVwBSBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                    // After a delete, the first record is reloaded and the toolbar roles are
                    // reapplied.
                    if (CurrCRUDState.ToString() == "Deleted")
                    {
                        FillRecords("Normal", false, "");

                        myPager.IsEnabled = true;
                        Helper.RoleButton(crud, RolesDet);
                        crud.CancelTransaction();
                    }
                    else if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert, the screen goes straight back into entry mode with
                        // cleared fields and the row menu reattached, ready for the next code.
                        addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
                        deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                        addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
                        deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
                        grVwBSBrok.RowCellMenuCustomizations.Add(addRowItem);
                        grVwBSBrok.RowCellMenuCustomizations.Add(deleteRowItem);

                        ClearControls();
                        EnableDisableControls(false);
                        crud.CancelTransaction();
                        this.Dispatcher.BeginInvoke(() => { ctxtBrokCode.Focus(); });
                    }
                    else
                    {
                        // After an update, the fields lock, the transaction commits and paging
                        // resumes.
                        EnableDisableControls(true);
                        crud.CommitTransaction();
                        myPager.IsEnabled = true;
                    }
                }
            }
        }

        /// <summary>
        /// Report response. "Window Preview" unzips the XML and renders the report locally, while
        /// the other outputs pass the zip to the print factory.
        /// </summary>
        private void mDos_DosBrokerageSharingCompleted(object sender, ReportDataProxy.GetDosBrokerageSharingCompletedEventArgs e)
        {
            IsLoading = false;
            mDos.GetDosBrokerageSharingCompleted += new EventHandler<ReportDataProxy.GetDosBrokerageSharingCompletedEventArgs>(mDos_DosBrokerageSharingCompleted);
            // The preview branch needs both the matching state and a clean error check.
            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                string lcFilterData = string.Empty;
                if (usrReportBrokerageSharing.chkEntAcc.IsChecked == false)
                {
                    lcFilterData = usrReportBrokerageSharing.cboBrokA.Text + "|" + usrReportBrokerageSharing.cboBrokB.Text;
                }

                // The XML file's name is the zip name without ".zip", passed to the report as
                // IMXMLFile.
                DeCompressor.UnZipFile(e.Result,".xml");

                FenraTo.Web.Reports.BrokerageSharingReport report = new Web.Reports.BrokerageSharingReport();
                report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                report.Parameters["pcTelnoFen"].Visible = false;
                report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                report.Parameters["lcFinancialYear"].Visible = false;
                report.Parameters["lcFilterString"].Value = lcFilterData;
                report.Parameters["lcFilterString"].Visible = false;
                // The report reads its data from the unzipped file named here. The filter text
                // uses the same "From|To" form sent in the request.
                report.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");

                new ReportModel(report, this, null, true);
            }
            else if (e.UserState.Equals("Dos Preview") || e.UserState.Equals("File") || e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    // Print option codes: "File" → 2, "Printer" → 1, anything else, meaning "Dos
                    // Preview" here, → 4.
                    int lnPrintOption = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnPrintOption, null, true);
                }
            }
        }
        #endregion

        #region ICrudable Members

        /// <summary>
        /// Title text for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Brokerage Sharing Master";
        }

        #region DefaultFocusableControl
        /// <summary>
        /// ctxtBrokCode receives focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return ctxtBrokCode;
            }
        } 
        #endregion

        #region Dispose

        /// <summary>
        /// Aborts any live service clients, unhooks event handlers and releases references so the
        /// control can be collected.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetBrokerageSharingUpdateCompleted -= new EventHandler<GetBrokerageSharingUpdateCompletedEventArgs>(mClient_GetBrokerageSharingUpdateCompleted);
                mClient.GetBrokerageSharingBrowseCompleted -= new EventHandler<GetBrokerageSharingBrowseCompletedEventArgs>(mClient_GetBrokerageSharingBrowseCompleted);
                mClient.GetBrokerageSharingViewCompleted -= new EventHandler<GetBrokerageSharingViewCompletedEventArgs>(mClient_GetBrokerageSharingViewCompleted);
                mClient = null;
            }

            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosBrokerageSharingCompleted -= new EventHandler<ReportDataProxy.GetDosBrokerageSharingCompletedEventArgs>(mDos_DosBrokerageSharingCompleted);
                mDos = null;
            }
            // Detaches the pager, grid, combo, lookup and load handlers.
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);

            #region Events Unhook
            grVwBSBrok.ShowingEditor -= new ShowingEditorEventHandler(grVwBS_ShowingEditor);
            grVwBSBrok.CellValueChanged -= new CellValueChangedEventHandler(grVwBS_CellValueChanged);
            #endregion

            #region cbSubscriptionInterval
            cbSubscriptionInterval.KeyDown -= cbSubscriptionInterval_KeyDown;
            cbSubscriptionInterval.PopupOpened -= cbSubscriptionInterval_PopupOpened;
            #endregion

            #region cbBrokerageCalculation
            cbBrokerageCalculation.KeyDown -= cbBrokerageCalculation_KeyDown;
            cbBrokerageCalculation.PopupOpened -= cbBrokerageCalculation_PopupOpened;
            #endregion

            lkpBrokCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lkpBrokSharingCode_PopupClosed);
            Loaded -= new RoutedEventHandler(UserControl_Loaded);

            #region Object Dispose
            // Drops the cached lists and the search box and print objects, then clears the
            // counters and state strings.
            loBrokerageSharingBrok = null;
            RolesDet = null;
            mListContainer = null;
            loMaxBrokAllowed = null;
            loBrowseData = null;
            loBrokerageSharingBrowse = null;
            loBrowse22 = null;

            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }

            if (usrReportBrokerageSharing != null)
            {
                usrReportBrokerageSharing.OkClickEvent -= new EventHandler(usrReportBrokerageSharing_OkClickEvent);
                usrReportBrokerageSharing = null;
            }

            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow.Opened -= new EventHandler(dxBillPrint_Opened);
                dxWindow = null;
            }

            _PrintOptionsSC = null;
            usrReportBrokerageSharing = null;
            lcFirmumber = lcFinancialYear = lcBrokdetail = lcBrokCode = null;
            llNewRow = false;
            loBrokerageSharingBrok = null;
            CurrCRUDState = null; addRowItem = deleteRowItem = null;
            lnMaxBrokAllowed = MAXLIMITRS = 0;
            ln_RecNo = CurrentRecordNumber = ln_MaxRecNo = 0;
            _CurrCRUDControl = null;
            LayoutRoot = null;
            DataContext = null;
            Content = null;
            #endregion
        } 
        #endregion

        #endregion ICrudable Members

        #region Shortcut Keys
        /// <summary>
        /// Fills the shortcut help grid with nine actions and their Alt keys. Only Add, Edit and
        /// Delete carry a fourth key string.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> LdsShortKeyList = new List<tbllds>();
            LdsShortKeyList.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "BROKSHARINGMASTERADD" });
            LdsShortKeyList.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "BROKSHARINGMASTEREDIT" });
            LdsShortKeyList.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "BROKSHARINGMASTERDELETE" });
            LdsShortKeyList.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            LdsShortKeyList.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            LdsShortKeyList.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            LdsShortKeyList.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            LdsShortKeyList.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            LdsShortKeyList.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(LdsShortKeyList, true);
        }
        #endregion

        #region classes

        #region Classes

        #region Sub Class
        /// <summary>
        /// Item shape for the subscription interval combo, bound by CHARGESINTERVAL.
        /// </summary>
        public class GetSubscriptionInterval
        {
            public string CHARGESINTERVAL { get; set; }
        }

        /// <summary>
        /// Item shape for the brokerage calculation combo, bound by BROKSCHEMETYPE.
        /// </summary>
        public class GetBrokerageCalculation
        {
            public string BROKSCHEMETYPE { get; set; }
        }
        #endregion

        #endregion
        #endregion

    }
}
