/*
 * Runs a master-data screen for family records in one of two modes, chosen by the option string
 * passed to the constructor. The full mode has branch, domicile, status and a segment-activation
 * grid. The "brGeneralMas2897" mode hides most of that and keeps code, name, address and one
 * allow-switching check. Reads go through FillData, which starts an asynchronous master-service
 * call; its completion handler fills the form, pager, search lookup or browse grid according to
 * the state string sent as the call's user state. The crud delegates set CurrCRUDState before
 * acting, and read-only rules, the save payload and the save completion later branch on it. In the
 * full mode the segment grid's two date columns switch between display fields (cAgrmntDate,
 * cClsrDate) and editable date fields (AgrmntDate, ClsrDate) on entering and leaving edit, and
 * saving reads the editable ones.
 */
using System;
using System.Collections.Generic;
using System.IO.Compression;
using System.Linq;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using AppControls;
using Model;
using DevExpress.Xpf.Printing;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.ComponentModel;
using DevExpress.Xpf.LayoutControl;
using System.IO;
using TalteTra;
using DevExpress.Xpf.Editors.Settings;
using System.Data;
using DevExpress.Xpf.Core;
using System.Data.OleDb;
using System.Data.Odbc;
using DevExpress.XtraReports.Native.Persistence;
using System.Collections;
using DevExpress.XtraReports.Parameters;
using FenraTo.CustomControl;

namespace FenraTo.Master.GeneralMaster
{
    public partial class FamilyMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Application instance; here it is read only for lcLicVal in AssignValueControls, and
        /// Dispose sets it to null.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Holds the print-options window while it is open; dxBillPrint_Closed resets it to null,
        /// and the OK handler empties and closes it before asking for report data.
        /// </summary>
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Print options from the last OK in the print dialog; mDos_GetDosFamilyMasterCompleted
        /// reads its codes, selection text and order to fill the report parameters.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Browse grid window. GenerateBrowseWindow and GenerateBrowseWindow1 replace it with a new
        /// one, the GetFamilyDetails completion fills it in Browse and Excel states, and
        /// ExportFmlyGrid and btnExcel_Click export it.
        /// </summary>
        SearchBox lo_BrwsGrid = new SearchBox();
        /// <summary>
        /// Search window the print dialog uses to pick an account range or a set of accounts;
        /// usrReportFamilyMaster_UDSClickEvent creates a new one on each click.
        /// </summary>
        LDSearchWindow lo_UdsWnd = new LDSearchWindow();

        /// <summary>
        /// Y/N drop-down editor for the segment grid's Flag column. Each segment-activation reply
        /// sets its items, and it is attached to the column only while adding or editing.
        /// </summary>
        ComboBoxEditSettings OpnTypeCombo = new ComboBoxEditSettings();
        TextEditSettings OpnTypeText = new TextEditSettings();
        /// <summary>
        /// Date editor that IsReadOnlyControls puts on the agreement and closure columns, both when
        /// it unlocks the grid and when it locks it.
        /// </summary>
        DateEditSettings OpnTypeDate = new DateEditSettings();
        /// <summary>
        /// Print options control shown in the report dialog; its OK and UDS events are handled
        /// below and detached in Dispose.
        /// </summary>
        BillPrintOption usrReportFamilyMaster = null;
        SearchBox generateCol = new SearchBox();
        /// <summary>
        /// Preview control that PrintReport creates anew for each report and places in a tab.
        /// </summary>
        DocumentPreview documentPreview = new DocumentPreview();
        /// <summary>
        /// Row of the status-type combo; its one property is both value and display member, so the
        /// status text shown is the text saved.
        /// </summary>
        public class GetStatusType
        {
            public String CSTATUSTYPE { get; set; }
        }
        /// <summary>
        /// The four status types for cbStatusType, built in AssignValueControls only in the full
        /// mode.
        /// </summary>
        List<GetStatusType> loStatusType = null;

        /// <summary>
        /// Zero-based index into the received family list of the record shown on the form; the
        /// details completion sets it before reading any field.
        /// </summary>
        int lnLstNo = 0;
        /// <summary>
        /// One-based record number used by the pager and by GetRecord loads; it is also set from
        /// the browse grid double click and the search lookup, and the details completion turns it
        /// into a list index for Search, Browse and Excel replies.
        /// </summary>
        int? ln_RecNo = 1;
        int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count from the last Normal reply; it sizes the pager, and the full-mode
        /// Excel export needs it above zero.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Branch code of the shown record, kept so the branch combo can reselect it when the full
        /// branch list arrives.
        /// </summary>
        string lc_BranchCode = string.Empty;
        /// <summary>
        /// Domicile country code of the shown record, kept so the domicile lookup can reselect it
        /// when its list is bound.
        /// </summary>
        string lc_Domicile = string.Empty;
        /// <summary>
        /// Name of the print-dialog button that opened the search window ("UDS", "ClientFrom" or
        /// "ClientTo"), taken from the event sender; GridSearchColumnGenerator picks the column
        /// layout by it.
        /// </summary>
        string OptionCalledFor = string.Empty;
        string lc_UDSStr = string.Empty;
        string vZipFileName = string.Empty;
        /// <summary>
        /// Action in progress: "Inserted", "Updated", "Deleted", "Print" or "Cancel", set by the
        /// crud delegates. Its first letter goes out as USERACTION, and IsReadOnlyControls, the
        /// segment replies and the save completion branch on it.
        /// </summary>
        string CurrCRUDState = string.Empty;
        string _FieldHeader = string.Empty;
        string _FieldName = string.Empty;
        string _ColumnVisible = string.Empty;
        string _Datatype = string.Empty;
        string _Summary = string.Empty;
        string _ColumnWidth = string.Empty;
        string lcSql = string.Empty;
        string lcExch = string.Empty;
        string lcSgmnt = string.Empty;
        string lcFlag = string.Empty;
        string lcArgmntDt = string.Empty;
        string lcClsrDt = string.Empty;
        string vMainString = string.Empty;
        /// <summary>
        /// Segment grid flattened for saving: one entry per visible data row in the form
        /// exchange~segment~flag~agreement~closure~|.
        /// </summary>
        string lcSgmntDtls = string.Empty;
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnSummary = string.Empty;
        string lcMainString = string.Empty;
        string lcOrderBy = string.Empty;
        string lcUDS_String = string.Empty;
        string SelectedText = string.Empty;
        string tcMainstring = string.Empty;
        string lcFilter = string.Empty;
        string lcStr = string.Empty;
        string sRepHdr = string.Empty;
        string lo_MsgStr = string.Empty;
        /// <summary>
        /// Option name given to the constructor. "brGeneralMas2897" selects the reduced mode
        /// throughout the class, and any other value selects the full family mode.
        /// </summary>
        string tcopt = string.Empty;


        /// <summary>
        /// Report service client, created anew for each print request in the OK handler.
        /// </summary>
        ReportDataProxy.MyServiceClient mDos = null;
        /// <summary>
        /// Master service client. Every request creates a new one and overwrites this field, and
        /// each completion handler detaches itself from the client then held here.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Branch source for the combo: either a one-item list holding the shown record's branch,
        /// or the full list from the GetFamilyOtherDetails reply.
        /// </summary>
        List<GetBranchMaster> loBrnMst = new List<GetBranchMaster>();
        List<GetBranchMaster> loDomcile = new List<GetBranchMaster>();
        List<Model.tblld> repOutput = new List<Model.tblld>();
        /// <summary>
        /// Last family list received. The reduced-mode Excel export needs it non-empty and binds it
        /// to the browse grid.
        /// </summary>
        List<FullFamilyMaster> loFmailyMst;
        /// <summary>
        /// Role list sent with each details reply and applied to the crud bar; it is applied again
        /// after saves that are neither insert nor update.
        /// </summary>
        List<string> RolesDet = new List<string>();

        List<getSegmentActivation> loExchTmp = null;
        /// <summary>
        /// Account row picked in the search window in range mode; its name fills the print dialog's
        /// From or To box.
        /// </summary>
        FullFamilyMaster obj = null;
        /// <summary>
        /// Every row gathered from the search window's selection dictionary, ticked or not; only
        /// rows with NSelect true become codes.
        /// </summary>
        IList<FullFamilyMaster> loSelectedList = null;
        List<ListContainer> mListContainer = null;
        List<FullFamilyMaster> ListSearchComp = null;
        List<FullFamilyMaster> FmlyLst = null;
        /// <summary>
        /// Outer lists of the last details or branch reply. In a details reply index 0 holds the
        /// families, 1 the segment rows and, when sent, 2 the countries.
        /// </summary>
        List<ListContainer> lo_FamilyList = null;
        List<getSegmentActivation> loSegAct = null;
        List<getSegmentActivation> lstOpnType = null;
        List<ListContainer> lo_FamilyActivationList = null;
        List<getSegmentActivation> ListSegmentActivation = null;

        /// <summary>
        /// Rows of the shortcut help grid; ShortCutBind fills it.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        /// <summary>
        /// Builds the screen for the given option. The reduced mode shows the first state group and
        /// hides the right-hand layout, the other state groups, several labels, print, search and
        /// the pager, then relabels the apply-changes check. The full mode fills the status and
        /// flag sources and creates the five segment columns that later code looks up by field
        /// name. Both modes then request the first record in Normal state, bind shortcuts, clear
        /// the form, mark required fields (full mode only) and wire the crud bar.
        /// </summary>
        public FamilyMaster(string optname)
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            tcopt = optname;
            // Grid-column code in Add, Edit, Cancel, Save and IsReadOnlyControls is guarded by
            // this same check, because the reduced mode never generates the segment columns.
            if (tcopt == "brGeneralMas2897")
            {
                lgstate1.Visibility = Visibility.Visible;
                lblMobile.Visibility = Visibility.Hidden;
                lblApplyChng.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                lblApplyChng.Label = "Allow Switching of Accounts";
                lytRight.Visibility = lytRight.Visibility = lyt1.Visibility = lgstate2.Visibility = lgstate3.Visibility = lgstate4.Visibility = lgstate5.Visibility = Visibility.Hidden;
                lblBrnCd.Visibility = lblDmcl.Visibility = lblEmlID.Visibility = lblRemarks.Visibility = lblFaxNo.Visibility = Visibility.Hidden;
                crud.ShowPrint = false;
                crud.ShowSearch = false;
                myPager.Visibility = Visibility.Hidden;
                ((DXTabItem)TabControl.Items[0]).Header = "Real Family Master";
            }
            else
            {
                // The status and flag sources are set up before the first load, so the reply can
                // select a status by text and attach the Flag editor.
                AssignValueControls();
                GridColumnGenerator();
            }
            // First load in Normal state with IsLoadCountry true; the completion sets the record
            // total, the pager and, when a third list comes back, the domicile source.
            FillData(null, false, "", "Normal", true);
            ShortCutBind();
            // The request above is asynchronous, so its reply fills the form after this clear.
            ClearControls();
            // Required markers are set here only in the full mode; the reduced mode sets them on
            // code and name when Add is pressed.
            if (tcopt != "brGeneralMas2897")
            {
                MyControlManager.SetIsRequired(txtFmlyCode, true);
                MyControlManager.SetIsRequired(txtFmlyName, true);
                MyControlManager.SetIsRequired(cboBrnchCode, true);
            }
            CrudAction();
        }

        /// <summary>
        /// Fills the shortcut help grid. On Add, Edit and Delete the fourth value is a key that
        /// depends on the mode, chosen by the option string.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>()
            {
                new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = (tcopt == "brGeneralMas2897") ? "REALFAMILYADDEDIT" :"FAMILYDETAILADD" },
                new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4=(tcopt == "brGeneralMas2897") ? "REALFAMILYADDEDIT" :"FAMILYDETAILEDIT" },
                new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4=(tcopt == "brGeneralMas2897") ? "REALFAMILYDEL" :"FAMILYDETAILDEL"},
                new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data"},
                new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" },
                new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data"},
                new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data"},
                new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" },
                new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" },
            };

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Rebuilds the five segment-grid columns from pipe-separated lists, where entries at the
        /// same position describe one column. This order makes the agreement date column 3 and the
        /// closure date column 4, which the details completion uses by index. Both date columns
        /// start bound to their display fields cAgrmntDate and cClsrDate.
        /// </summary>
        void GridColumnGenerator()
        {
            grdFmlyMast.Columns.Clear();
            _FieldHeader = "Exchange|Segment Activated|Flag|Agreement Date|Closure Date";
            _FieldName = "Exchange|Segment|Flag|cAgrmntDate|cClsrDate";
            _ColumnVisible = "Y|Y|Y|Y|Y";
            _Datatype = "C|C|C|D|D";
            _Summary = "N|N|N|N|N";
            _ColumnWidth = "95|141|52|100|100";
            // A local SearchBox, disposed right after use, generates the columns; inside this
            // block it hides the generateCol field of the same name.
            using (SearchBox generateCol = new SearchBox())
            {
                generateCol.Generate(_FieldHeader, _FieldName, _ColumnVisible, _ColumnWidth, _Datatype, _Summary, grdFmlyMast);
            }
        }

        /// <summary>
        /// Full-mode setup. It fills the four status types, sets the flag editor to show and store
        /// the Flag property with autocomplete, and adds the two report orders.
        /// </summary>
        void AssignValueControls()
        {
            loStatusType = new List<GetStatusType>();
            loStatusType.Add(new GetStatusType() { CSTATUSTYPE = "Branch Office" });
            loStatusType.Add(new GetStatusType() { CSTATUSTYPE = "Personal Family" });
            loStatusType.Add(new GetStatusType() { CSTATUSTYPE = "Franchise InHouse" });
            loStatusType.Add(new GetStatusType() { CSTATUSTYPE = "Franchise" });
            cbStatusType.ItemsSource = loStatusType;
            cbStatusType.ValueMember = "CSTATUSTYPE";
            cbStatusType.DisplayMember = "CSTATUSTYPE";

            OpnTypeCombo.DisplayMember = "Flag";
            OpnTypeCombo.ValueMember = "Flag";
            OpnTypeCombo.AutoComplete = true;

            repOutput.Add(new Model.tblld() { Str1 = "Alphabetical" });
            repOutput.Add(new Model.tblld() { Str1 = "Codewise" });

            // The fax mask becomes 1 to 15 characters from the bracketed set only when the licence
            // value equals the given key or Helper.MyCondition returns true; otherwise the mask is
            // not changed here.
            if (app.lcLicVal == "QUAVOVEX-000001" || Helper.MyCondition())
                txtFax.Mask = @"[/A-Z0-9$\ \[\] \-_.+!*'(),?:@=~#%^|;{}>// &quot;&lt;&gt;&amp;]{1,15}";
        }

        /// <summary>
        /// Starts an asynchronous family-details request and returns at once. cRecordNumber is the
        /// one-based record number in GetRecord calls and null elsewhere, cAllRecords asks for the
        /// whole list (Search, Browse, Excel), and cUserState ("Normal", "GetRecord", "Search",
        /// "Browse", "Excel") comes back with the reply so mClient_GetFamilyDetailsCompleted knows
        /// where the result goes. The form stays read-only and the loading flag stays on until that
        /// handler runs.
        /// </summary>
        public void FillData(int? cRecordNumber, bool cAllRecords, string cFamilyCode, string cUserState, bool IsLoadCountry = false)
        {
            try
            {
                // Search state swaps the code text box for the lookup, so a family can be picked
                // from the fetched list; every other state shows the text box.
                if (cUserState == "Search")
                {
                    txtFmlyCode.Visibility = Visibility.Hidden;
                    lkpFmlyCode.Visibility = Visibility.Visible;
                }
                else
                {
                    txtFmlyCode.Visibility = Visibility.Visible;
                    lkpFmlyCode.Visibility = Visibility.Hidden;
                }

                lcSql = string.Empty;
                // The loading indicator stays on until the completion handler clears it.
                IsLoading = true;
                IsReadOnlyControls(true);
                // A new client for each request; the completion handler is attached before the
                // call, and the handler detaches it again.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetFamilyDetailsCompleted += new EventHandler<MasterProxy.GetFamilyDetailsCompletedEventArgs>(mClient_GetFamilyDetailsCompleted);
                // The reduced mode sends the option string where the full mode sends the state
                // string a second time; in both calls the last argument is the user state the
                // completion reads.
                if (tcopt == "brGeneralMas2897")
                    mClient.GetFamilyDetailsAsync(cRecordNumber, cAllRecords, cFamilyCode, IsLoadCountry, tcopt, cUserState);
                else
                    mClient.GetFamilyDetailsAsync(cRecordNumber, cAllRecords, cFamilyCode, IsLoadCountry, cUserState, cUserState);
                // When the whole list is requested, the branch and domicile sources are also
                // loaded, or reselected if already bound.
                if (cAllRecords)
                {
                    GetBranchDomicile();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests the empty segment-activation rows for a new family;
        /// mClient_GetBlankFamilySegmentActivationCompleted binds them and attaches the Flag editor
        /// while adding or editing.
        /// </summary>
        public void GetBlankFamilyActivation()
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBlankFamilySegmentActivationCompleted += new EventHandler<MasterProxy.GetBlankFamilySegmentActivationCompletedEventArgs>(mClient_GetBlankFamilySegmentActivationCompleted);
                mClient.GetBlankFamilySegmentActivationAsync(null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Makes sure the branch and domicile sources exist, or reselects the remembered codes when
        /// both are bound. Only the branch list is filled by this request's reply
        /// (mClient_GetFamilyOtherDetailsCompleted); the domicile list comes with a details reply.
        /// </summary>
        public void GetBranchDomicile()
        {
            try
            {
                // The non-short-circuit | tests both sources, so a missing source of either kind
                // starts a server fetch, for example after Add clears the branch combo's source.
                if (cboBrnchCode.ItemsSource == null | lkpDomcile.ItemsSource == null)
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetFamilyOtherDetailsCompleted += new EventHandler<MasterProxy.GetFamilyOtherDetailsCompletedEventArgs>(mClient_GetFamilyOtherDetailsCompleted);
                    mClient.GetFamilyOtherDetailsAsync(null);
                }
                else
                {
                    // Both sources are bound: the items are matched against the trimmed remembered
                    // codes. SingleOrDefault selects nothing when no item matches, and throws when
                    // several do, which the catch below logs.
                    if (cboBrnchCode.ItemsSource != null)
                        cboBrnchCode.SelectedItem = ((IList<GetBranchMaster>)cboBrnchCode.ItemsSource).SingleOrDefault(item => item.BRANCHCODE == lc_BranchCode.Trim());
                    if (lkpDomcile.ItemsSource != null)
                        lkpDomcile.SelectedItem = ((IList<getCountryMaster>)lkpDomcile.ItemsSource).SingleOrDefault(item => item.CCOUNTRY == lc_Domicile.Trim());
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests the segment-activation rows of one family code;
        /// mClient_GetFamilySegmentActivationCompleted replaces the grid source with them.
        /// </summary>
        public void GetFamilySegmentActivation(string vFamilyCode)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetFamilySegmentActivationCompleted += new EventHandler<MasterProxy.GetFamilySegmentActivationCompletedEventArgs>(mClient_GetFamilySegmentActivationCompleted);
                mClient.GetFamilySegmentActivationAsync(vFamilyCode, null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Wires the crud bar's actions to the handlers. Add, edit, delete and print store their
        /// state name in CurrCRUDState first, because work that runs later (save, the save
        /// completion, IsReadOnlyControls, the segment replies) branches on it. Save, Excel,
        /// search, browse and info leave the state as it is.
        /// </summary>
        void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.control = txtFmlyCode;
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; btnAdd_Click(); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
            crud.PrintFunc = () => { CurrCRUDState = "Print"; btnPrnt_Click(null, null); return true; };
            crud.SaveFunc = () => { btnSave_Click(null, null); return true; };
            crud.ExcelFunc = () => { btnExcel_Click(null, null); return true; };
            crud.SearchFunc = () => { btnFind_Click(null, null); return true; };
            crud.BrowseFunc = () => { btnBrws_Click(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };

            // Cancel reloads the first record in Normal state, locks the form and, in the full
            // mode, resets the pager to record 1 and rebinds both date columns to their display
            // fields.
            crud.CancelFunc = () =>
            {
                CurrCRUDState = "Cancel";
                FillData(null, false, "", "Normal", true);
                IsReadOnlyControls(true);

                if (tcopt != "brGeneralMas2897")
                {
                    ln_RecNo = 1;
                    myPager._CurrRec = 1;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                    myPager.IsEnabled = true;
                    // A column is found under its current field name, so the lookup tries the
                    // display name first and falls back to the editable name set by Add or Edit;
                    // the closure date below is handled the same way.
                    if (grdFmlyMast.Columns["cAgrmntDate"] != null)
                        grdFmlyMast.Columns["cAgrmntDate"].FieldName = "cAgrmntDate";
                    else
                        grdFmlyMast.Columns["AgrmntDate"].FieldName = "cAgrmntDate";
                    if (grdFmlyMast.Columns["cClsrDate"] != null)
                        grdFmlyMast.Columns["cClsrDate"].FieldName = "cClsrDate";
                    else
                        grdFmlyMast.Columns["ClsrDate"].FieldName = "cClsrDate";
                }
                return true;
            };
        }
        /// <summary>
        /// Only raises the base-class flag that shows the shortcut key panel.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// A pager move loads the record with the new one-based number in GetRecord state and keeps
        /// that number in ln_RecNo for later reloads.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FillData(ln_RecNo, false, "", "GetRecord");
        }

        /// <summary>
        /// Prepares the form for a new family. The reduced mode marks code and name as required,
        /// clears, unlocks and defaults the country. The full mode also blocks paging, points the
        /// date columns at their editable fields so dates can be typed and saving can read them,
        /// fetches blank segment rows and the full branch list, and keeps the apply-changes check
        /// locked.
        /// </summary>
        public void btnAdd_Click()
        {
            try
            {
                // The constructor marks these fields as required only in the full mode, so the
                // reduced mode marks them here.
                if (tcopt == "brGeneralMas2897")
                {
                    MyControlManager.SetIsRequired(txtFmlyCode, true);
                    MyControlManager.SetIsRequired(txtFmlyName, true);
                    ClearControls();
                    IsReadOnlyControls(false);
                    SetFocusToControl(vControlName: "txtFmlyCode");
                    txtCountry.Text = "INDIA";
                }
                else
                {
                    if (lkpDomcile.ItemsSource != null)
                    {
                        lkpDomcile.SelectedIndex = 0;
                    }
                    ClearControls();
                    // Paging is blocked while a new family is entered, so a page move cannot load
                    // a record over the form.
                    myPager.IsEnabled = false;
                    // The date columns are rebound to AgrmntDate and ClsrDate, the field names
                    // btnSave_Click reads; the else branch covers columns that an earlier Add or
                    // Edit already rebound.
                    if (grdFmlyMast.Columns["cAgrmntDate"] != null)
                        grdFmlyMast.Columns["cAgrmntDate"].FieldName = "AgrmntDate";
                    else
                        grdFmlyMast.Columns["AgrmntDate"].FieldName = "AgrmntDate";
                    if (grdFmlyMast.Columns["cClsrDate"] != null)
                        grdFmlyMast.Columns["cClsrDate"].FieldName = "ClsrDate";
                    else
                        grdFmlyMast.Columns["ClsrDate"].FieldName = "ClsrDate";
                    // Clearing the source makes GetBranchDomicile below fetch the full branch list
                    // instead of reselecting from the one-item list left by the last record.
                    cboBrnchCode.ItemsSource = null;
                    // Blank segment rows and the branch list are requested one after the other;
                    // both replies arrive later and fill the grid and the combo.
                    GetBlankFamilyActivation();
                    GetBranchDomicile();
                    // Unlocking runs with CurrCRUDState "Inserted", so IsReadOnlyControls also
                    // enables the branch combo and the code box.
                    IsReadOnlyControls(false);
                    // IsReadOnlyControls has just unlocked this check, so it has to be locked
                    // again after that call.
                    chkApplyChanges.IsReadOnly = true;
                    SetFocusToControl(vControlName: "txtFmlyCode");
                    txtCountry.Text = "INDIA";
                    if (lkpDomcile.ItemsSource != null)
                    {
                        // The domicile defaults to the item whose code equals the country text
                        // (INDIA); nothing is selected when that country is not in the list.
                        lkpDomcile.SelectedItem = ((IList<getCountryMaster>)lkpDomcile.ItemsSource).SingleOrDefault(item => item.CCOUNTRY == txtCountry.Text.Trim());
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unlocks the shown record for editing. In the full mode it closes the lookup popup,
        /// requests blank segment rows only when the grid holds no segment list, blocks paging,
        /// reloads or reselects branch and domicile, rebinds the date columns to their editable
        /// fields and disables the branch combo. In the reduced mode it unlocks the form but keeps
        /// code and name read-only.
        /// </summary>
        void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                // A blank code means no record is shown, so there is nothing to edit.
                if (string.IsNullOrWhiteSpace(txtFmlyCode.Text))
                {
                    MessageHelper.Show("No Record To Edit .", "Edit Record", MsgBoxBtnType.Ok, "Edit");
                    return;
                }

                if (tcopt != "brGeneralMas2897")
                {

                    if (lkpFmlyCode.IsPopupOpen)
                    {
                        lkpFmlyCode.ClosePopup();
                    }

                    // The as cast yields null when the grid has no source or holds another type,
                    // and that case requests the blank rows.
                    loExchTmp = grdFmlyMast.ItemsSource as List<getSegmentActivation>;
                    if (loExchTmp == null)
                    {
                        GetBlankFamilyActivation();
                    }
                    myPager.IsEnabled = false;

                    GetBranchDomicile();
                    // With CurrCRUDState "Updated", this unlock keeps the code box read-only and
                    // the branch combo disabled and out of the tab order.
                    IsReadOnlyControls(false);

                    if (grdFmlyMast.Columns["cAgrmntDate"] != null)
                        grdFmlyMast.Columns["cAgrmntDate"].FieldName = "AgrmntDate";
                    else
                        grdFmlyMast.Columns["AgrmntDate"].FieldName = "AgrmntDate";
                    if (grdFmlyMast.Columns["cClsrDate"] != null)
                        grdFmlyMast.Columns["cClsrDate"].FieldName = "ClsrDate";
                    else
                        grdFmlyMast.Columns["ClsrDate"].FieldName = "ClsrDate";
                    cboBrnchCode.IsEnabled = false;
                }

                if (tcopt == "brGeneralMas2897")
                {
                    IsReadOnlyControls(false);
                    txtFmlyCode.IsReadOnly = true;
                    txtFmlyName.IsReadOnly = true;
                }
                // Focus goes to the name, since the code cannot be changed while editing.
                SetFocusToControl(vControlName: "txtFmlyName");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Deletes the family whose code is on the form. Only firm, financial year and code are
        /// sent. The "Delete" user state sends the reply to the non-save branch of
        /// mClient_SetFamilyDetailsCompleted, which either reports why the delete failed or clears
        /// the form and reloads the first record.
        /// </summary>
        void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                // A blank code means nothing is shown to delete; the message carries the current
                // state name as its tag.
                if (string.IsNullOrWhiteSpace(txtFmlyCode.Text))
                {
                    MessageHelper.Show("Family Master Does Not Contain Any Records For Deletion.", "Delete Record", MsgBoxBtnType.Ok, Convert.ToString(CurrCRUDState));
                    return;
                }

                IsReadOnlyControls(true);
                FullFamilyMaster obj = new FullFamilyMaster()
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CFINANCIALYEAR = CurrentCompany.FinancialYear,
                    COOWNCODE = txtFmlyCode.Text,
                };

                mClient = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                // The reduced mode tags the request with its option string; the full mode sends a
                // single space.
                obj.cTcoption = tcopt == "brGeneralMas2897" ? "brGeneralMas2897" : " ";
                mClient.SetFamilyDetailsCompleted += new EventHandler<MasterProxy.SetFamilyDetailsCompletedEventArgs>(mClient_SetFamilyDetailsCompleted);
                mClient.SetFamilyDetailsAsync(obj, Convert.ToString(CurrCRUDState), "Delete");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Switches to search. It locks the form and the pager and fetches the whole list in Search
        /// state; the reply fills the lookup and preselects the current record.
        /// </summary>
        void btnFind_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                IsReadOnlyControls(true);
                myPager.IsEnabled = false;
                FillData(null, true, "", "Search");
                // The lookup source is cleared after the request is started; the asynchronous
                // reply binds the new list to it.
                lkpFmlyCode.ItemsSource = null;
                lkpFmlyCode.IsReadOnly = false;
                SetFocusToControl(vControlName: "lkpFmlyCode");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the browse window and fetches all records in Browse state. The reply binds them,
        /// focuses the current record, attaches the double-click handler and adds the browse tab if
        /// it is not open yet.
        /// </summary>
        void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                IsLoading = true;
                lo_BrwsGrid = new SearchBox();
                lo_BrwsGrid.GridDoubleClickHandler += new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
                // GenerateBrowseWindow replaces lo_BrwsGrid with a new SearchBox, so the window
                // opened below is that new one.
                GenerateBrowseWindow();
                lo_BrwsGrid.Open();
                // The loading panel stays on until the Browse reply has been bound.
                lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
                FillData(null, true, "", "Browse");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reloads the first record in Normal state, without the country flag.
        /// </summary>
        void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                FillData(null, false, "", "Normal");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Validates the form, then sends it to the service in "Save" state; the completion decides
        /// what follows by CurrCRUDState. ValidateControls fills blank optional fields with a space
        /// (the pin code with 0) before the payload is built. In the full mode the visible segment
        /// rows are first flattened into lcSgmntDtls.
        /// </summary>
        void btnSave_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                vMainString = string.Empty;
                if (ValidateControls(out vMainString))
                {
                    if (tcopt != "brGeneralMas2897")
                    {
                        lcSgmntDtls = string.Empty;
                        // Rows are walked by visible index and group rows are skipped, so only
                        // data rows reach the segment string, in on-screen order.
                        for (int i = 0; i <= grdFmlyMast.VisibleRowCount - 1; i++)
                        {
                            int rh = grdFmlyMast.GetRowHandleByVisibleIndex(i);
                            if (!grdFmlyMast.IsGroupRowHandle(rh))
                            {
                                lcExch = Convert.ToString(grdFmlyMast.GetCellValue(rh, "Exchange"));
                                lcSgmnt = Convert.ToString(grdFmlyMast.GetCellValue(rh, "Segment"));
                                lcFlag = Convert.ToString(grdFmlyMast.GetCellValue(rh, "Flag"));

                                // The cells are read under the editable field names, so the date
                                // columns must be bound to AgrmntDate and ClsrDate, as Add and
                                // Edit arrange. An empty (null) cell converts to
                                // DateTime.MinValue.
                                lcArgmntDt = Convert.ToDateTime(grdFmlyMast.GetCellValue(rh, "AgrmntDate")).ToShortDateString();
                                lcClsrDt = Convert.ToDateTime(grdFmlyMast.GetCellValue(rh, "ClsrDate")).ToShortDateString();

                                // DateTime.MinValue becomes an empty date here. The comparison
                                // matches only when the current culture's short date format prints
                                // MinValue as the compared text.
                                if (lcArgmntDt == "01/01/0001")
                                {
                                    lcArgmntDt = string.Empty;
                                }
                                if (lcClsrDt == "01/01/0001")
                                {
                                    lcClsrDt = string.Empty;
                                }

                                // Example: a row with exchange X, segment "S ", flag Y, an
                                // agreement date D and an empty closure cell adds X~S~Y~D~~|. The
                                // segment is trimmed, an empty date leaves two tildes side by
                                // side, and every row ends in ~|.
                                lcSgmntDtls += lcExch + "~" + lcSgmnt.Trim() + "~" + lcFlag + "~" + lcArgmntDt + "~" + lcClsrDt + "~|";
                            }
                        }
                    }

                    FullFamilyMaster obj;

                    // Reduced-mode payload. The spaces ValidateControls put into blank fields
                    // count as whitespace here, so those fields go out as empty strings. The
                    // allow-switching check goes in NALLOWACC as "1" or "0".
                    if (tcopt == "brGeneralMas2897")
                    {
                        obj = new FullFamilyMaster()
                        {
                            CFIRMNUMBER = CurrentCompany.Firmnumber,
                            CFINANCIALYEAR = CurrentCompany.FinancialYear,
                            COOWNCODE = txtFmlyCode.Text.ToString(),
                            CFIBSACCT = txtFmlyName.Text.ToString(),
                            CADDRESS1 = string.IsNullOrWhiteSpace(txtAddress1.Text) ? "" : txtAddress1.Text.ToString(),
                            CADDRESS2 = string.IsNullOrWhiteSpace(txtAddress2.Text) ? "" : txtAddress2.Text.ToString(),
                            CADDRESS3 = string.IsNullOrWhiteSpace(txtAddress3.Text) ? "" : txtAddress3.Text.ToString(),
                            CCITY = string.IsNullOrWhiteSpace(txtCity.Text) ? "" : txtCity.Text.ToString(),
                            NPINCODE = (!string.IsNullOrWhiteSpace(txtPinCode.Text) ? Convert.ToInt32(txtPinCode.Text.Trim()) : 0),
                            CPINCODE = (!string.IsNullOrWhiteSpace(txtPinCode.Text) ? txtPinCode.Text.Trim() : "0"),
                            CCOUNTRY = string.IsNullOrWhiteSpace(txtCountry.Text) ? "" : txtCountry.Text.ToString(),
                            CSTATE = string.IsNullOrWhiteSpace(txtState.Text) ? "" : txtState.Text.ToString(),

                            USERACTION = Convert.ToString(CurrCRUDState).Substring(0, 1),
                            NALLOWACC = chkApplyChanges.IsChecked == true ? "1" : "0",
                            cTcoption = tcopt == "brGeneralMas2897" ? "brGeneralMas2897" : ""
                        };

                        mClient = ServiceFactory.CreateMasterClient();
                        IsLoading = true;
                        mClient.SetFamilyDetailsCompleted += new EventHandler<MasterProxy.SetFamilyDetailsCompletedEventArgs>(mClient_SetFamilyDetailsCompleted);
                        mClient.SetFamilyDetailsAsync(obj, Convert.ToString(CurrCRUDState), "Save");
                    }

                    else
                    {
                        // Full-mode payload. Text fields go as typed, so blank optional fields
                        // carry the single space set by validation. Check boxes become "1"/"0"
                        // (NAPPLYCHANGES and NACTIVE the numbers 1/0), the domicile is a space
                        // when none is selected, the branch comes from the selected combo item,
                        // and CSEGMENTDETAILS carries the flattened grid.
                        obj = new FullFamilyMaster()
                        {
                            CFIRMNUMBER = CurrentCompany.Firmnumber,
                            CFINANCIALYEAR = CurrentCompany.FinancialYear,
                            COOWNCODE = txtFmlyCode.Text.ToString(),
                            CFIBSACCT = txtFmlyName.Text.ToString(),
                            CADDRESS1 = txtAddress1.Text.ToString(),
                            CADDRESS2 = txtAddress2.Text.ToString(),
                            CADDRESS3 = txtAddress3.Text.ToString(),
                            CCITY = txtCity.Text.ToString(),
                            NPINCODE = txtPinCode.Text.Trim() == string.Empty ? 0 : Convert.ToInt32(txtPinCode.Text.ToString()),
                            CPINCODE = txtPinCode.Text.Trim() == string.Empty ? "0" : txtPinCode.Text.Trim(),
                            CCOUNTRY = txtCountry.Text.ToString(),
                            CSTATE = txtState.Text.ToString(),
                            CBRCODE = (cboBrnchCode.SelectedItem as GetBranchMaster).BRANCHCODE,
                            CINTAC = txtIntAc.Text.ToString(),
                            COMGACRY = txtOmgAcry.Text.ToString(),
                            CINSTITUTE = chkInstitute.IsChecked == true ? "1" : "0",
                            NAPPLYCHANGES = chkApplyChanges.IsChecked == true ? 1 : 0,
                            CMOBILE = txtMobile.Text.ToString(),
                            CSEGMENTDETAILS = lcSgmntDtls,
                            CBLKFMLY = chkBlkFmly.IsChecked == true ? "1" : "0",
                            COMGCTM = chkOmgCTM.IsChecked == true ? "1" : "0",
                            CATLASID = txtAtlasID.Text.ToString(),
                            COPTFLG = chkOptFlg.IsChecked == true ? "1" : "0",
                            CDOMICILE = lkpDomcile.SelectedItem == null ? " " : Convert.ToString((lkpDomcile.SelectedItem as getCountryMaster).CCOUNTRY),
                            CEMAILID = txtEmailID.Text.ToString(),
                            CFAX = txtFax.Text.ToString(),
                            NACTIVE = chkActive.IsChecked == true ? 1 : 0,
                            CSTATUSTYPE = string.IsNullOrWhiteSpace(cbStatusType.Text) ? " " : cbStatusType.Text.ToString(),
                            CBROKPAIDACCT = txtBrokPaidAcct.Text.ToString(),
                            CFUNDEPOSITACCT = txtFundDepositAcct.Text.ToString(),
                            CSHAREDEPOSITACCT = txtSharedDepositAcct.Text.ToString(),
                            CMASTERFRANCHISE = txtMasterFranchise.Text.ToString(),
                            CGSTNO = txtGSTNo.Text.ToString(),
                            CREMARKS = txtRemarks.Text.ToString(),
                            DOPENINGDATE = ddpOpeningDate.DateTime,
                            DCLOSEDATE = ddpClosingDate.DateTime,
                            USERACTION = Convert.ToString(CurrCRUDState).Substring(0, 1),
                            CPANNO = ctxtPANNO.Text.ToString(),
                        };
                        mClient = ServiceFactory.CreateMasterClient();
                        IsLoading = true;
                        mClient.SetFamilyDetailsCompleted += new EventHandler<MasterProxy.SetFamilyDetailsCompletedEventArgs>(mClient_SetFamilyDetailsCompleted);
                        mClient.SetFamilyDetailsAsync(obj, Convert.ToString(CurrCRUDState), "Save");
                    }
          
                }

                // Runs after the save request is sent, and also when validation failed. It leaves
                // the date columns on their editable field names; a successful save completion
                // switches them back to the display names.
                if (tcopt != "brGeneralMas2897")
                {
                    if (grdFmlyMast.Columns["cAgrmntDate"] != null)
                        grdFmlyMast.Columns["cAgrmntDate"].FieldName = "AgrmntDate";
                    if (grdFmlyMast.Columns["cClsrDate"] != null)
                        grdFmlyMast.Columns["cClsrDate"].FieldName = "ClsrDate";
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the print options dialog modally. The output list leaves out PDF export and
        /// e-mail, the client From/To boxes are read-only so only the search window fills them, the
        /// default file name is FAMILY, and the brokerage and company groups are hidden. The focus
        /// call is queued on the dispatcher, so it runs once the modal window is processing
        /// messages.
        /// </summary>
        void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            usrReportFamilyMaster = new BillPrintOption(" ");
            usrReportFamilyMaster.Loaded += new RoutedEventHandler((Src, ex) =>
            {
                // The filter runs each time the dialog's control loads, on the list taken from its
                // ComboFill resource.
                usrReportFamilyMaster.ccboOutput.ItemsSource = (usrReportFamilyMaster.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            });
            usrReportFamilyMaster.UDSClickEvent += new EventHandler(usrReportFamilyMaster_UDSClickEvent);
            usrReportFamilyMaster.OkClickEvent += new EventHandler(usrReportFamilyMaster_OkClickEvent);
            dxWindow = new BaseDXWindow()
            {
                AnimationType = WindowAnimationType.ZoomInOut,
                Title = "Family Master Report",
                Content = usrReportFamilyMaster,
                _CurrActionControl = usrReportFamilyMaster.navPrintOk
            };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);

            usrReportFamilyMaster.lytitmBrokageA.Visibility = System.Windows.Visibility.Hidden;
            usrReportFamilyMaster.lytitmBrokageB.Visibility = System.Windows.Visibility.Hidden;
            
            usrReportFamilyMaster.ccboOutput.SelectedIndex = 2;
            usrReportFamilyMaster.ctxtClientFrom.IsReadOnly = true;
            usrReportFamilyMaster.ctxtClientTo.IsReadOnly = true;
            usrReportFamilyMaster.ctxtFilename.Text = "FAMILY";
            usrReportFamilyMaster.lytGrpCompany.Visibility = System.Windows.Visibility.Hidden;
            this.Dispatcher.BeginInvoke(() =>
            {
                usrReportFamilyMaster.ccboOutput.Focus();
            });
            dxWindow.ShowDialog();
        }

        void dxBillPrint_Opened(object sender, EventArgs e)
        {
            this.Dispatcher.BeginInvoke(() =>
            {
                usrReportFamilyMaster.ccboOutput.Focus();
            });
        }

        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// Opens the account search window for the print dialog. The sender is the name of the
        /// button that asked for it, which picks the column layout. Each click starts a new window
        /// with an empty selection dictionary keyed on COOWNCODE and clears the earlier selection
        /// text.
        /// </summary>
        void usrReportFamilyMaster_UDSClickEvent(object sender, EventArgs e)
        {
            OptionCalledFor = (string)sender;
            lo_UdsWnd = new LDSearchWindow();
            usrReportFamilyMaster.ctxtUdsSel.Text = string.Empty;

            lo_UdsWnd.msUniqueColumn = "COOWNCODE";
            lo_UdsWnd.molSelectedItems = new Dictionary<string, dynamic>();
            lo_UdsWnd.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            lo_UdsWnd.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            lo_UdsWnd.Closed += new EventHandler(UdsSearch_Closed);

            GridSearchColumnGenerator();
            lo_UdsWnd.Title = "Search Window";
            lo_UdsWnd.Show();
        }
        /// <summary>
        /// Rebuilds the search window's columns for the caller named in OptionCalledFor. The UDS
        /// layout adds a leading check column (type K) bound to NSelect so several accounts can be
        /// ticked; range callers and any other value get code, name and branch only.
        /// </summary>
        void GridSearchColumnGenerator()
        {
            try
            {
                FieldHeader = string.Empty;
                FieldName = string.Empty;
                ColumnWidth = string.Empty;
                DataType = string.Empty;
                ColumnVisible = string.Empty;
                ColumnSummary = string.Empty;

                generateCol = new SearchBox();

                // Multi-select layout; UdsSearch_SearchDone later collects the rows whose NSelect
                // is true.
                if (OptionCalledFor == "UDS")
                {
                    lo_UdsWnd.Columns.Clear();
                    lo_UdsWnd.Title = "Range Search Window";
                    FieldHeader = "Select|Account Code|Account Name|Branch Code";
                    FieldName = "NSelect|COOWNCODE|CFIBSACCT|CBRCODE";
                    ColumnVisible = "Y|Y|Y|Y";
                    ColumnWidth = "60|100|250|120";
                    DataType = "K|C|C|C";
                    ColumnSummary = "N|N|N|N";
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, lo_UdsWnd.GridControl);
                }
                else if (OptionCalledFor == "ClientFrom" || OptionCalledFor == "ClientTo")
                {
                    // Range layout; UdsSearch_SearchDone takes the current row's name as the From
                    // or To value.
                    lo_UdsWnd.Columns.Clear();
                    lo_UdsWnd.Title = "Range Search Window";
                    FieldHeader = "Account Code|Account Name|Branch Code";
                    FieldName = "COOWNCODE|CFIBSACCT|CBRCODE";
                    ColumnVisible = "Y|Y|Y";
                    ColumnWidth = "100|250|120";
                    DataType = "C|C|C";
                    ColumnSummary = "N|N|N|N";
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, lo_UdsWnd.GridControl);
                }
                else
                {
                    lo_UdsWnd.Columns.Clear();
                    lo_UdsWnd.Title = "Range Search Window";
                    FieldHeader = "Account Code|Account Name|Branch Code";
                    FieldName = "COOWNCODE|CFIBSACCT|CBRCODE";
                    ColumnVisible = "Y|Y|Y";
                    ColumnWidth = "100|250|120";
                    DataType = "C|C|C";
                    ColumnSummary = "N|N|N|N";
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, lo_UdsWnd.GridControl);
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles OK in the print dialog. Unless entire accounts or alphabetical selection is
        /// ticked, both From and To codes must be filled, and the dialog stays open with a message
        /// otherwise. It then closes the dialog, names the output and asks the report service for
        /// data with a filter clause; the output name is also the call's user state, which
        /// mDos_GetDosFamilyMasterCompleted branches on.
        /// </summary>
        void usrReportFamilyMaster_OkClickEvent(object sender, EventArgs e)
        {
            if (usrReportFamilyMaster.chkEntAcc.IsChecked == false && usrReportFamilyMaster.chkAlphaSel.IsChecked == false && (usrReportFamilyMaster.ctxtAlphaSelFrom.Text.Trim() == string.Empty || usrReportFamilyMaster.ctxtAlphaSelTo.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From & To Code Cannot be Left Empty", "From / To Code Error");
            }
            else
            {
                lcMainString = string.Empty;
                lcOrderBy = string.Empty;
                lcUDS_String = string.Empty;

                // The sender is the options object the dialog filled; it is kept in the field
                // because the completion reads its codes and order for the report parameters.
                _PrintOptionsSC = (PrintOptionsSC)sender;
                dxWindow.Content = null;
                dxWindow.Close();
                IsLoading = true;

                // Output index to name: 0 Printer, 1 File, 2 Window Preview, 3 Dos Preview; any
                // other index gives an empty name.
                _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File"
                    : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";

                if (_PrintOptionsSC.PrintOption != null)
                {
                    // Alphabetical order sorts by name and the other order by code; the clause is
                    // appended to whichever filter is built below.
                    if (_PrintOptionsSC.IsReportOrderAlpha)
                    {
                        lcOrderBy = " Order by FIBSACCT ";
                    }
                    else
                    {
                        lcOrderBy = " Order by OOWNCODE ";
                    }

                    // Code range with single quotes doubled. Example: From A1 and To B9 give and
                    // OOWNCODE >= 'A1' and OOWNCODE <= 'B9' followed by the order clause.
                    if (_PrintOptionsSC.AlphaSelFrom.Trim() != string.Empty & _PrintOptionsSC.AlphaSelTo.Trim() != string.Empty)
                    {
                        lcMainString = "and OOWNCODE >= '" + _PrintOptionsSC.AlphaSelFrom.Replace("'", "''") + "' and OOWNCODE <= '" + _PrintOptionsSC.AlphaSelTo.Replace("'", "''") + "'" + lcOrderBy;
                    }

                    // A picked account list replaces any range filter. Example: A1,B'2 becomes
                    // ('A1','B''2'), giving and OOWNCODE IN ('A1','B''2') plus the order clause.
                    // With neither filter lcMainString stays empty and no order clause is sent.
                    if (_PrintOptionsSC.UdsSelTxt.Trim() != string.Empty)
                    {
                        lcUDS_String = _PrintOptionsSC.UdsSelTxt.Replace("'", "''").Replace(",", "','");
                        lcUDS_String = "('" + lcUDS_String + "')";
                        lcMainString = "and OOWNCODE IN " + lcUDS_String + " " + lcOrderBy;
                    }


                    mDos = ServiceFactory.CreateMyReportsClient();
                    // The dialog's copy count is used only for Printer and File output; previews
                    // always ask for one copy.
                    int pNoOfCopies = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
                    mDos.GetDosFamilyMasterCompleted += new EventHandler<ReportDataProxy.GetDosFamilyMasterCompletedEventArgs>(mDos_GetDosFamilyMasterCompleted);
                    mDos.GetDosFamilyMasterAsync(lcMainString, _PrintOptionsSC.cFileName, pNoOfCopies, _PrintOptionsSC.OutputIndex, CurrentCompany.Telnofen, _PrintOptionsSC.PrintOption);
                }
                else
                    MessageHelper.Show("Output Type not Selected");

            }
        }

        /// <summary>
        /// Builds the report document from the model and shows the preview control in a new tab
        /// titled Family Master Report.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            documentPreview = new DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
            AddTabItem(documentPreview, string.Format("Family Master Report"));
        }
        /// <summary>
        /// Detaches the handlers attached in usrReportFamilyMaster_UDSClickEvent when the search
        /// window closes.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            lo_UdsWnd.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            lo_UdsWnd.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            lo_UdsWnd.Closed -= new EventHandler(UdsSearch_Closed);
            lo_UdsWnd.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
        }

        /// <summary>
        /// Applies the search window's result to the print dialog; with completedWork false it only
        /// hides the window. In range mode the first pick fills From with the current row's account
        /// name, and a later pick fills To unless that name sorts before From, in which case To is
        /// cleared and a message shown. In UDS mode the ticked codes are joined with commas.
        /// </summary>
        void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    short i;
                    if (usrReportFamilyMaster.rdRange.IsChecked == true)
                    {
                        // The search grid's current row is the account picked in range mode; a row
                        // of another type gives null and changes nothing.
                        obj = lo_UdsWnd.GridControl.CurrentItem as FullFamilyMaster;
                        if (obj != null)
                        {
                            if (usrReportFamilyMaster.rdRange.IsChecked == true)
                            {
                                if (usrReportFamilyMaster.ctxtClientFrom.Text == string.Empty)
                                {
                                    usrReportFamilyMaster.ctxtClientFrom.Text = obj.CFIBSACCT;
                                }
                                else if (usrReportFamilyMaster.ctxtClientFrom.Text != string.Empty)
                                {
                                    // string.Compare uses the current culture. Example: with From
                                    // set to Beta, picking Alpha compares greater than zero and
                                    // gives the message; picking Gamma fills To.
                                    if (string.Compare(usrReportFamilyMaster.ctxtClientFrom.Text, obj.CFIBSACCT) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        usrReportFamilyMaster.ctxtClientTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        usrReportFamilyMaster.ctxtClientTo.Text = obj.CFIBSACCT;
                                    }
                                }
                            }
                        }
                    }

                    if (usrReportFamilyMaster.rdUds.IsChecked == true)
                    {
                        usrReportFamilyMaster.ctxtUdsSel.Clear();
                        SelectedText = string.Empty;
                        loSelectedList = new List<FullFamilyMaster>();
                        // Each entry of the selection dictionary holds a list of rows; all lists
                        // are merged into one before the ticked rows are picked.
                        for (i = 0; i < lo_UdsWnd.molSelectedItems.Count; i++)
                        {
                            KeyValuePair<string, dynamic> pair = lo_UdsWnd.molSelectedItems.ElementAt(i);
                            foreach (object item in pair.Value as IList<object>)
                            {
                                loSelectedList.Add(item as FullFamilyMaster);
                            }
                        }

                        // Example: ticked codes A and C build A,C, and the trailing comma is cut
                        // off below, leaving A,C. With nothing ticked the box stays empty.
                        foreach (FullFamilyMaster Item in loSelectedList)
                        {
                            if (Item.NSelect == true)
                            {
                                SelectedText = SelectedText + Item.COOWNCODE + ",";
                            }
                        }
                        if (SelectedText.Length > 0)
                        {
                            usrReportFamilyMaster.ctxtUdsSel.Text = SelectedText.Substring(0, SelectedText.Length - 1);
                        }
                    }
                }
                // The window is hidden, not closed, so it is reused for the next pick.
                lo_UdsWnd.Hide();
                completedWork = false;
                lo_UdsWnd.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reacts to the search window's filter buttons by their content text. All sends no filter,
        /// 0-9 keeps names whose first character code is outside 65 to 90 (ASCII A to Z), a letter
        /// such as M sends and Fibsacct like 'M%', Refresh reloads with no filter, and Confirm
        /// sends nothing. The reply fills the search grid, or shows No Data Found when empty.
        /// </summary>
        void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                tcMainstring = string.Empty;
                lo_UdsWnd.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
                GridSearchColumnGenerator();
                lo_UdsWnd.Columns.Clear();
                lo_UdsWnd.DataContext = null;
                // The filter is the clicked button's content text.
                lcFilter = ((ContentControl)sender).Content.ToString();
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        tcMainstring = "";
                    else if (lcFilter == "0-9")
                        tcMainstring = " and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) ";
                    else
                        tcMainstring = tcMainstring + " and Fibsacct like '" + lcFilter + "%'";

                    // Each request uses its own proxy with an inline completion handler; the
                    // handler rebuilds the columns before binding the rows and turns the loading
                    // panel off.
                    var proxy = ServiceFactory.CreateMasterClient();
                    proxy.getfamilyMasterSearchCompleted += (src, eE) =>
                    {
                        mListContainer = null;
                        if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute(eE.Result, out mListContainer, true))
                        {

                            ListSearchComp = DeCompressor.Execute<List<FullFamilyMaster>>(mListContainer[0].ListItem);
                            lo_UdsWnd.Columns.Clear();

                            GridSearchColumnGenerator();
                            if (ListSearchComp.Count > 0)
                            {
                                lo_UdsWnd.ItemsSource = ListSearchComp;
                            }
                            else
                            {
                                lo_UdsWnd.ItemsSource = null;
                                MessageHelper.Show("No Data Found", "Data");
                            }
                            lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                        }
                    };
                    lo_UdsWnd.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                    proxy.getfamilyMasterSearchAsync(tcMainstring, null);
                    // The loading panel is turned on after the call is made and off when the reply
                    // is bound.
                    lo_UdsWnd.GridControl.ShowLoadingPanel = true;
                }
                // Refresh repeats the same request with an empty filter.
                if (lcFilter == "Refresh")
                {
                    tcMainstring = string.Empty;
                    var proxy = ServiceFactory.CreateMasterClient();
                    proxy.getfamilyMasterSearchCompleted += (src, eE) =>
                    {
                        mListContainer = null;
                        if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute(eE.Result, out mListContainer, true))
                        {

                            ListSearchComp = DeCompressor.Execute<List<FullFamilyMaster>>(mListContainer[0].ListItem);
                            lo_UdsWnd.Columns.Clear();
                            GridSearchColumnGenerator();
                            if (ListSearchComp.Count > 0)
                            {
                                lo_UdsWnd.ItemsSource = ListSearchComp;
                            }
                            else
                            {
                                lo_UdsWnd.ItemsSource = null;
                                MessageHelper.Show("No Data Found", "Data");
                            }
                            lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                        }
                    };
                    lo_UdsWnd.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                    proxy.getfamilyMasterSearchAsync(tcMainstring, null);
                    lo_UdsWnd.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports the family list to Excel. The reduced mode needs a list already loaded: it
        /// builds a new browse grid, shows that list and fetches all records in Excel state, and
        /// that reply rebinds the grid and exports it. The full mode needs a positive record count:
        /// with no column widths set on the browse grid it builds one and fetches the same way,
        /// otherwise it exports the browse grid as it stands.
        /// </summary>
        void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                if (tcopt == "brGeneralMas2897")
                {
                    if (loFmailyMst != null && loFmailyMst.Count > 0)
                    {
                        sRepHdr = "Real Family Master Details For Financial Year : " + CurrentCompany.FinancialYear;
                        // The fetch is asynchronous, so its reply is handled after
                        // GenerateBrowseWindow1 below has created the new grid, and it binds and
                        // exports that grid.
                        FillData(null, true, "", "Excel");
                        GenerateBrowseWindow1();
                        lo_BrwsGrid.Open();
                        lo_BrwsGrid.GridControl.ItemsSource = loFmailyMst;
                    }
                }
                else
                {
                    if (ln_MaxRecNo > 0)
                    {
                        sRepHdr = "Family Master Details For Financial Year : " + CurrentCompany.FinancialYear;
                        // A null ColumnWidth on the browse grid leads to building one with
                        // GenerateBrowseWindow and fetching all records.
                        if (lo_BrwsGrid.ColumnWidth == null)
                        {
                            FillData(null, true, "", "Excel");
                            GenerateBrowseWindow();
                            lo_BrwsGrid.GridControl.ItemsSource = loFmailyMst;
                            lo_BrwsGrid.Open();
                        }
                        else
                        {
                            IsLoading = true;
                            // Exports the existing browse grid with the financial-year heading; a
                            // non-blank return text is shown as the result.
                            lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "FamilyMaster", "FamilyMaster", sRepHdr, CurrentCompany.Telnofen, "CFIBSACCT", "Cyan", AppResources.XLVersion);
                            if (!string.IsNullOrWhiteSpace(lcStr))
                            {
                                MessageHelper.Show(lcStr, "Export Done");
                            }
                            IsLoading = false;
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No records found for Export to Excel");
                    }
                }


            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports the browse grid when it has rows, naming the sheet and workbook after the mode;
        /// the details completion calls it in Excel state once the grid is bound. A non-blank
        /// return text is shown as the result.
        /// </summary>
        private void ExportFmlyGrid()
        {
            if (lo_BrwsGrid.GridControl.VisibleRowCount > 0)
            {
                IsLoading = true;
                string lcSheet = tcopt == "brGeneralMas2897" ? "RealFamilyMaster" : "FamilyMaster";
                lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, lcSheet, lcSheet, sRepHdr, CurrentCompany.Telnofen, "CFIBSACCT", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export Done");
                }
                IsLoading = false;
            }
        }

        void IsProgressBarVisible(bool cStatus)
        {
            try
            {
                if (cStatus)
                {
                    IsLoading = true;
                }
                else
                {
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Locks (true) or unlocks (false) the form. In the reduced mode only the shared fields
        /// change. The full mode also changes the other fields, applies the CurrCRUDState rules to
        /// code and branch, and sets editing on the segment grid's Flag and date columns.
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            try
            {
                // Fields present in both modes.
                txtFmlyCode.IsReadOnly = cStatus;
                cboBrnchCode.IsReadOnly = cStatus;
                txtFmlyName.IsReadOnly = cStatus;
                txtAddress1.IsReadOnly = cStatus;
                txtAddress2.IsReadOnly = cStatus;
                txtAddress3.IsReadOnly = cStatus;
                txtCity.IsReadOnly = cStatus;
                txtPinCode.IsReadOnly = cStatus;
                txtState.IsReadOnly = cStatus;
                txtCountry.IsReadOnly = cStatus;
                chkApplyChanges.IsReadOnly = cStatus;

                if (tcopt != "brGeneralMas2897")
                {
                    txtMobile.IsReadOnly = cStatus;
                    txtIntAc.IsReadOnly = cStatus;
                    txtOmgAcry.IsReadOnly = cStatus;
                    lkpDomcile.IsReadOnly = cStatus;
                    txtAtlasID.IsReadOnly = cStatus;
                    chkApplyChanges.IsReadOnly = cStatus;
                    chkInstitute.IsReadOnly = cStatus;
                    chkBlkFmly.IsReadOnly = cStatus;
                    chkOmgCTM.IsReadOnly = cStatus;
                    chkOptFlg.IsReadOnly = cStatus;
                    txtEmailID.IsReadOnly = cStatus;
                    txtFax.IsReadOnly = cStatus;
                    chkActive.IsReadOnly = cStatus;
                    cbStatusType.IsReadOnly = cStatus;
                    txtBrokPaidAcct.IsReadOnly = cStatus;
                    txtFundDepositAcct.IsReadOnly = cStatus;
                    txtSharedDepositAcct.IsReadOnly = cStatus;
                    txtMasterFranchise.IsReadOnly = cStatus;
                    txtGSTNo.IsReadOnly = cStatus;
                    ctxtPANNO.IsReadOnly = cStatus;
                    txtRemarks.IsReadOnly = cStatus;
                    ddpOpeningDate.IsReadOnly = cStatus;
                    ddpClosingDate.IsReadOnly = cStatus;

                    // These rules override cStatus. "Updated" keeps code and branch locked and out
                    // of the tab order, and "Inserted" unlocks and enables them. Any other state
                    // keeps what was set above and returns both to the tab order.
                    if (CurrCRUDState.ToString() == "Updated")
                    {
                        cboBrnchCode.IsEnabled = false;
                        txtFmlyCode.IsReadOnly = true;
                        txtFmlyCode.IsTabStop = false;
                        cboBrnchCode.IsTabStop = false;
                    }
                    else if (CurrCRUDState.ToString() == "Inserted")
                    {
                        cboBrnchCode.IsEnabled = true;
                        txtFmlyCode.IsReadOnly = false;
                        txtFmlyCode.IsTabStop = true;
                        cboBrnchCode.IsTabStop = true;
                    }
                    else
                    {
                        txtFmlyCode.IsTabStop = true;
                        cboBrnchCode.IsTabStop = true;
                    }

                    // Unlocking gives Flag the Y/N combo and makes both date columns editable;
                    // each column is found under whichever field name it has at that moment.
                    if (cStatus == false)
                    {

                        grdFmlyMast.Columns["Flag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdFmlyMast.Columns["Flag"].ReadOnly = false;

                        grdFmlyMast.Columns["Flag"].EditSettings = OpnTypeCombo;
                        if (grdFmlyMast.Columns["cClsrDate"] != null)
                        {
                            grdFmlyMast.Columns["cClsrDate"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdFmlyMast.Columns["cClsrDate"].ReadOnly = false;
                        
                        grdFmlyMast.Columns["cClsrDate"].EditSettings = OpnTypeDate; 
                        }
                        else
                        {
                            grdFmlyMast.Columns["ClsrDate"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdFmlyMast.Columns["ClsrDate"].ReadOnly = false;

                            grdFmlyMast.Columns["ClsrDate"].EditSettings = OpnTypeDate;
                        }
                        if (grdFmlyMast.Columns["cAgrmntDate"] != null)
                        {
                            grdFmlyMast.Columns["cAgrmntDate"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdFmlyMast.Columns["cAgrmntDate"].ReadOnly = false;
                        
                        grdFmlyMast.Columns["cAgrmntDate"].EditSettings = OpnTypeDate; 
                        }
                        else
                        {
                            grdFmlyMast.Columns["AgrmntDate"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdFmlyMast.Columns["AgrmntDate"].ReadOnly = false;

                            grdFmlyMast.Columns["AgrmntDate"].EditSettings = OpnTypeDate;
 
                        }

                    }
                    else
                    {
                        // Locking removes the Flag editor and makes the date columns read-only,
                        // but leaves the date editor on them for display.
                        grdFmlyMast.Columns["Flag"].EditSettings = null;
                        grdFmlyMast.Columns["Flag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdFmlyMast.Columns["Flag"].ReadOnly = true;

                        if (grdFmlyMast.Columns["cClsrDate"] != null)
                        { grdFmlyMast.Columns["cClsrDate"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdFmlyMast.Columns["cClsrDate"].ReadOnly =  true;
                        grdFmlyMast.Columns["cClsrDate"].EditSettings = OpnTypeDate; }
                        else
                        {
                            grdFmlyMast.Columns["ClsrDate"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            grdFmlyMast.Columns["ClsrDate"].ReadOnly = true;
                            grdFmlyMast.Columns["ClsrDate"].EditSettings = OpnTypeDate;
 
                        }
                        if (grdFmlyMast.Columns["cAgrmntDate"] != null)
                        { grdFmlyMast.Columns["cAgrmntDate"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdFmlyMast.Columns["cAgrmntDate"].ReadOnly = true;
                        grdFmlyMast.Columns["cAgrmntDate"].EditSettings = OpnTypeDate; }
                        else
                        {
                            grdFmlyMast.Columns["AgrmntDate"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            grdFmlyMast.Columns["AgrmntDate"].ReadOnly = true;                            
                            grdFmlyMast.Columns["AgrmntDate"].EditSettings = OpnTypeDate;
 
                        }

                    }                
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Empties the form; the reduced mode clears only the shared fields. The dates are reset
        /// through EditValue null, so the pickers show no date.
        /// </summary>
        public void ClearControls(bool IsPrinting = false)
        {
            try
            {
                txtFmlyCode.Text = string.Empty;
                cboBrnchCode.Text = string.Empty;
                txtFmlyName.Text = string.Empty;
                txtAddress1.Text = string.Empty;
                txtAddress2.Text = string.Empty;
                txtAddress3.Text = string.Empty;
                txtCity.Text = string.Empty;
                txtPinCode.Text = string.Empty;
                txtState.Text = string.Empty;
                txtCountry.Text = string.Empty;
                chkApplyChanges.IsChecked = false;

                // Full-mode fields; in the reduced mode these controls are hidden and left as they
                // are.
                if (tcopt != "brGeneralMas2897")
                {
                    txtMobile.Text = string.Empty;
                    txtIntAc.Text = string.Empty;
                    txtOmgAcry.Text = string.Empty;
                    txtAtlasID.Text = string.Empty;
                    lkpDomcile.Text = string.Empty;
                    // The domicile tooltip goes back to its prompt text.
                    lkpDomcile.ToolTip = "Select Domicile";
                    txtEmailID.Text = string.Empty;
                    txtFax.Text = string.Empty;
                    chkInstitute.IsChecked = false;
                    chkBlkFmly.IsChecked = false;
                    chkOmgCTM.IsChecked = false;
                    chkOptFlg.IsChecked = false;
                    chkActive.IsChecked = false;
                    cbStatusType.Text = string.Empty;
                    txtBrokPaidAcct.Text = string.Empty;
                    txtFundDepositAcct.Text = string.Empty;
                    txtSharedDepositAcct.Text = string.Empty;
                    txtMasterFranchise.Text = string.Empty;
                    txtGSTNo.Text = string.Empty;
                    ctxtPANNO.Text = string.Empty;
                    txtRemarks.Text = string.Empty;
                    ddpOpeningDate.EditValue = null;
                    ddpClosingDate.EditValue = null;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checks the form and fills blanks. Each error adds one line to lo_MsgStr: empty code,
        /// empty branch (full mode only), empty name, a name that starts with a space, or a trimmed
        /// name over 70 characters. If any line exists, the crud transaction is cancelled, all
        /// lines are shown together and false is returned. vMainSring is returned empty, and a
        /// vCalledFrom other than Page skips every check and returns true.
        /// </summary>
        public bool ValidateControls(out string vMainSring, string vCalledFrom = "Page")
        {
            bool lReturn = false;
            this.lo_MsgStr = string.Empty;
            vMainSring = string.Empty;
            lReturn = true;
            try
            {
                if (vCalledFrom == "Page")
                {
                    // An empty code adds the first message line; later messages are appended, so
                    // one message box lists every problem.
                    if (txtFmlyCode.Text == null || txtFmlyCode.Text == string.Empty)
                    {
                        lo_MsgStr = "Family Code cannot be Left Empty..." + Environment.NewLine;
                    }
                    // Only the full mode has a branch, so only it requires one.
                    if (tcopt != "brGeneralMas2897")
                        if (cboBrnchCode.Text == null || cboBrnchCode.Text == string.Empty)
                        {
                            lo_MsgStr = lo_MsgStr + "Branch Code cannot be Left Empty..." + Environment.NewLine;
                        }
                    if (txtFmlyName.Text == null || txtFmlyName.Text == string.Empty)
                    {
                        lo_MsgStr = lo_MsgStr + "Family Name cannot be Left Empty..." + Environment.NewLine;
                    }
                    else
                    {
                        // This runs only for non-empty text, so the first character exists.
                        // Example: " Smith" fails on the leading space; a name of 71 characters
                        // after trimming fails on length.
                        if (txtFmlyName.Text.Substring(0, 1) == " ")
                        {
                            lo_MsgStr = lo_MsgStr + "Family Name cannot begin with Space..." + Environment.NewLine;
                        }
                        if (txtFmlyName.Text.Trim().Length > 70)
                        {
                            lo_MsgStr = lo_MsgStr + "Family Name cannot be more than 70 character..." + Environment.NewLine;
                        }
                    }
                    // Blank optional fields are set to a single space and a blank pin code to 0,
                    // so the full-mode payload never carries empty text; the reduced-mode payload
                    // turns those spaces back into empty strings.
                    if (txtAddress1.Text.Trim() == null | txtAddress1.Text.Trim() == string.Empty)
                    {
                        txtAddress1.Text = " ";
                    }
                    if (txtAddress2.Text.Trim() == null | txtAddress2.Text.Trim() == string.Empty)
                    {
                        txtAddress2.Text = " ";
                    }
                    if (txtAddress3.Text.Trim() == null | txtAddress3.Text.Trim() == string.Empty)
                    {
                        txtAddress3.Text = " ";
                    }
                    if (txtCity.Text.Trim() == null | txtCity.Text.Trim() == string.Empty)
                    {
                        txtCity.Text = " ";
                    }
                    if (txtPinCode.Text.Trim() == null | txtPinCode.Text.Trim() == string.Empty)
                    {
                        txtPinCode.Text = "0";
                    }
                    if (txtState.Text.Trim() == null | txtState.Text.Trim() == string.Empty)
                    {
                        txtState.Text = " ";
                    }
                    if (txtCountry.Text.Trim() == null | txtCountry.Text.Trim() == string.Empty)
                    {
                        txtCountry.Text = " ";
                    }
                    // The same blank-to-space rule for the full-mode fields below; in the reduced
                    // mode they are hidden and still filled.
                    if (txtOmgAcry.Text == null | txtOmgAcry.Text.Trim() == string.Empty)
                    {
                        txtOmgAcry.Text = " ";
                    }
                    if (txtAtlasID.Text == null || txtAtlasID.Text == string.Empty)
                    {
                        txtAtlasID.Text = " ";
                    }
                    // An e-mail with a validation error is replaced by a space rather than
                    // reported, so that address is not saved.
                    if (txtEmailID.HasValidationError)
                    {
                        txtEmailID.Text = " ";
                    }
                    else if (txtEmailID.Text == null | txtEmailID.Text.Trim() == string.Empty)
                    {
                        txtEmailID.Text = " ";
                    }
                    if (txtFax.Text == null | txtFax.Text.Trim() == string.Empty)
                    {
                        txtFax.Text = " ";
                    }
                    if (txtMobile.Text == null | txtMobile.Text.Trim() == string.Empty)
                    {
                        txtMobile.Text = " ";
                    }
                    else
                    {
                        // Lengths 2 to 9 are rejected, while one character or 10 and more pass.
                        // Example: 98765 (5 digits) adds the mobile message.
                        if (txtMobile.Text.Length > 1 && txtMobile.Text.Length < 10)
                        {
                            lo_MsgStr = lo_MsgStr + "Mobile number has to be 10 digits in length..." + Environment.NewLine;
                        }
                    }
                    if (txtBrokPaidAcct.Text == null | txtBrokPaidAcct.Text.Trim() == string.Empty)
                    {
                        txtBrokPaidAcct.Text = " ";
                    }
                    if (txtFundDepositAcct.Text == null | txtFundDepositAcct.Text.Trim() == string.Empty)
                    {
                        txtFundDepositAcct.Text = " ";
                    }
                    if (txtSharedDepositAcct.Text == null | txtSharedDepositAcct.Text.Trim() == string.Empty)
                    {
                        txtSharedDepositAcct.Text = " ";
                    }
                    if (txtMasterFranchise.Text == null | txtMasterFranchise.Text.Trim() == string.Empty)
                    {
                        txtMasterFranchise.Text = " ";
                    }
                    if (txtGSTNo.Text == null | txtGSTNo.Text.Trim() == string.Empty)
                    {
                        txtGSTNo.Text = " ";
                    }
                    // PAN uses IsNullOrWhiteSpace, so text of spaces only is also replaced by one
                    // space.
                    if(string.IsNullOrWhiteSpace(ctxtPANNO.Text))
                    {
                        ctxtPANNO.Text = " ";
                    }

                    if (txtRemarks.Text == null | txtRemarks.Text.Trim() == string.Empty)
                    {
                        txtRemarks.Text = " ";
                    }
                }
                // Any collected line fails validation, and btnSave_Click then sends nothing.
                if (lo_MsgStr != string.Empty)
                {
                    crud.CancelTransaction();
                    MessageHelper.Show(lo_MsgStr);
                    lReturn = false;
                }
                else
                {
                    lReturn = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            return lReturn;
        }

        /// <summary>
        /// Browse layout for the reduced-mode Excel export: code and name come from the real-family
        /// fields, and allow-switching is shown as text. Entries at the same position across the
        /// Set calls describe one column.
        /// </summary>
        void GenerateBrowseWindow1()
        {
            try
            {
                lo_BrwsGrid = new SearchBox();
                lo_BrwsGrid.SearchTitle = " Browse Family Master Data";

                lo_BrwsGrid.GridView.ShowGroupPanel = false;

                lo_BrwsGrid.SetFieldHeader("Family Code", "Family Name", "Address Line (1)", "Address Line (2)", "Address Line (3)", "City", "Pincode", "State", "Country", "Allow Switching of Accounts");
                lo_BrwsGrid.SetColumnWidth("120", "300", "300", "300", "300", "200", "100", "150", "150", "150");
                lo_BrwsGrid.SetFieldName("crealfamilycode", "crealfamilyname", "CADDRESS1", "CADDRESS2", "CADDRESS3", "CCITY", "CPINCODE", "CSTATE", "CCOUNTRY", "NALLOWACC");
                lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
                lo_BrwsGrid.SetDataType("C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Creates a new browse grid laid out for the mode. Entries at the same position across the
        /// Set calls describe one column, so every call must change together when a column is
        /// added. Both layouts end with a hidden Sr.No. column bound to NROWNUMBER, which
        /// lo_BrwsGrid_GridDoubleClickHandler reads to jump to a record.
        /// </summary>
        void GenerateBrowseWindow()
        {
            try
            {
                lo_BrwsGrid = new SearchBox();
                if (tcopt == "brGeneralMas2897")
                {
                    // Report code 1049 for the reduced layout and 517 for the full one; the Browse
                    // reply later sets the grid view's report code to 380.
                    lo_BrwsGrid.SetReportCode("1049");
                    lo_BrwsGrid.SearchTitle = " Browse Family Master Data";

                    lo_BrwsGrid.GridView.ShowGroupPanel = false;

                    lo_BrwsGrid.SetFieldHeader("Family Code", "Family Name", "Address Line (1)", "Address Line (2)", "Address Line (3)", "City", "Pincode", "State", "Country", "Allow Switching of Accounts", "Sr.No.");
                    lo_BrwsGrid.SetColumnWidth("120", "300", "300", "300", "300", "200", "100", "150", "150", "150", "40");
                    lo_BrwsGrid.SetFieldName("crealfamilycode", "crealfamilyname", "CADDRESS1", "CADDRESS2", "CADDRESS3", "CCITY", "CPINCODE", "CSTATE", "CCOUNTRY", "NALLOWACC", "NROWNUMBER");
                    lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N");
                    lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
                    lo_BrwsGrid.SetDataType("C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "NR");
                }
                else
                {
                    lo_BrwsGrid.SetReportCode("517");
                    lo_BrwsGrid.SearchTitle = " Browse Family Master Data";

                    lo_BrwsGrid.GridView.ShowGroupPanel = false;

                    // The full layout has 33 columns in every list; the opening and close dates
                    // are typed D, the hidden row number NR, and the rest C.
                    lo_BrwsGrid.SetFieldHeader("Family Code", "Family Name", "Branch Code",
                        "Address Line (1)", "Address Line (2)", "Address Line (3)", "City", "Pincode", "State", "Country",
                        "Mobile #", "Interest A/c", "Omgeo Acronym", "Institution", "Block Family",
                        "Omgeo CTM", "Atlas ID", "Domicile", "OPT Out Flag", "Email ID", "Fax No.",
                        "Active", "Status", "Brok. Paid A/c", "Fund Deposit A/c", "Share Deposit A/c", "Master Franchise",
                        "GST No.", "Opening Dt.", "Close Dt.", "Remarks", "AP PAN No.", "Sr.No.");
                    lo_BrwsGrid.SetColumnWidth("120", "300", "100",
                        "300", "300", "300", "200", "100", "150", "150",
                        "120", "100", "100", "70", "70", "70", "100", "100",
                        "100", "300", "120",
                        "50", "80", "80", "80", "80", "80",
                        "120", "80", "80", "150", "150", "40");
                    lo_BrwsGrid.SetFieldName("COOWNCODE", "CFIBSACCT", "CBRCODE",
                        "CADDRESS1", "CADDRESS2", "CADDRESS3", "CCITY", "CPINCODE", "CSTATE", "CCOUNTRY",
                        "CMOBILE", "CINTAC", "COMGACRY", "CINSTITUTE", "CBLKFMLY",
                        "COMGCTM", "CATLASID", "CDOMICILE", "COPTFLG", "CEMAILID", "CFAX",
                        "NACTIVE", "CSTATUSTYPE", "CBROKPAIDACCT", "CFUNDEPOSITACCT", "CSHAREDEPOSITACCT", "CMASTERFRANCHISE",
                        "CGSTNO", "DOPENINGDATE", "DCLOSEDATE", "CREMARKS", "CPANNO", "NROWNUMBER");

                    lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y",
                        "Y", "Y", "Y", "Y", "Y", "Y", "Y",
                        "Y", "Y", "Y", "Y", "Y",
                        "Y", "Y", "Y", "Y", "Y", "Y",
                        "Y", "Y", "Y", "Y", "Y", "Y",
                        "Y", "Y", "Y", "Y", "Y", "N");

                    lo_BrwsGrid.SetColumnSummary("N", "N", "N",
                        "N", "N", "N", "N", "N", "N", "N",
                        "N", "N", "N", "N", "N",
                        "N", "N", "N", "N", "N", "N",
                        "N", "N", "N", "N", "N", "N",
                        "N", "N", "N", "N", "N", "N");

                    lo_BrwsGrid.SetDataType("C", "C", "C",
                        "C", "C", "C", "C", "C", "C", "C",
                        "C", "C", "C", "C", "C",
                        "C", "C", "C", "C", "C", "C",
                        "C", "C", "C", "C", "C", "C",
                        "C", "D", "D", "C", "C", "NR");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports the browse grid with a financial-year heading and shows a wait cursor during the
        /// export; an empty grid only shows a message.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                if (lo_BrwsGrid.GridControl.VisibleRowCount > 0)
                {
                    Cursor = Cursors.Wait;

                    string FinYear = "Family Master Details For Financial Year : " + CurrentCompany.FinancialYear;

                    string lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "FamilyMaster", "FamilyMaster", FinYear, CurrentCompany.Telnofen, "CFIBSACCT", "Cyan", AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Export to Excel", MsgBoxBtnType.Ok);
                    }
                    Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Jumps to the record double-clicked in the browse grid. The hidden NROWNUMBER cell of the
        /// clicked row is taken as the one-based record number; it is loaded in GetRecord state,
        /// and the first tab and the pager text and page are set to match. A number of 0 or less
        /// does nothing.
        /// </summary>
        private void lo_BrwsGrid_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                int RecNo = Convert.ToInt32(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "NROWNUMBER"));
                SelectedRecordNo = RecNo;
                ln_RecNo = RecNo;
                if (RecNo > 0)
                {
                    FillData(ln_RecNo, false, "", "GetRecord");
                    TabControl.SelectedIndex = 0;
                    SetFocusToControl("txtFmlyCode");
                    myPager.TxtTop.Text = Convert.ToString(RecNo);
                    myPager._CurrRec = RecNo;
                    ln_RecNo = RecNo;

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Copies the family picked in the search lookup into the form without another details
        /// request; only its segment rows are fetched. The branch combo gets a one-item list with
        /// that branch, the pager moves to the family's row number, and the domicile is reselected
        /// when the family has one.
        /// </summary>
        private void lkpFmlyCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                // Nothing is copied when the lookup has no source or nothing was picked; focus
                // still returns to the code box.
                if (lkpFmlyCode.ItemsSource != null && lkpFmlyCode.SelectedItem != null)
                {
                    txtFmlyCode.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).COOWNCODE;
                    txtFmlyName.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CFIBSACCT;
                    lc_BranchCode = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CBRCODE;
                    cboBrnchCode.SelectedText = string.Empty;
                    loBrnMst.Clear();
                    loBrnMst.Add(new GetBranchMaster() { BRANCHCODE = lc_BranchCode });
                    cboBrnchCode.ItemsSource = null;
                    cboBrnchCode.ItemsSource = loBrnMst;
                    cboBrnchCode.SelectedIndex = 0;

                    txtAddress1.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CADDRESS1;
                    txtAddress2.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CADDRESS2;
                    txtAddress3.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CADDRESS3;
                    txtCity.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CCITY;
                    txtPinCode.Text = Convert.ToString((lkpFmlyCode.SelectedItem as FullFamilyMaster).NPINCODE);
                    txtState.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CSTATE;
                    txtCountry.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CCOUNTRY;
                    txtMobile.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CMOBILE;
                    txtIntAc.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CINTAC;
                    txtOmgAcry.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).COMGACRY;
                    // A flag stored as "0" unchecks the box, and any other value, null included,
                    // checks it.
                    chkInstitute.IsChecked = ((lkpFmlyCode.SelectedItem as FullFamilyMaster).CINSTITUTE == "0" ? false : true);
                    chkBlkFmly.IsChecked = ((lkpFmlyCode.SelectedItem as FullFamilyMaster).CBLKFMLY == "0" ? false : true);
                    chkOmgCTM.IsChecked = ((lkpFmlyCode.SelectedItem as FullFamilyMaster).COMGCTM == "0" ? false : true);
                    txtAtlasID.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CATLASID;
                    chkOptFlg.IsChecked = ((lkpFmlyCode.SelectedItem as FullFamilyMaster).COPTFLG == "0" ? false : true);
                    txtEmailID.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CEMAILID;
                    lc_Domicile = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CDOMICILE;
                    txtFax.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CFAX;
                    chkActive.IsChecked = ((lkpFmlyCode.SelectedItem as FullFamilyMaster).NACTIVE == 0 ? false : true);
                    cbStatusType.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CSTATUSTYPE;
                    txtBrokPaidAcct.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CBROKPAIDACCT;
                    txtFundDepositAcct.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CFUNDEPOSITACCT;
                    txtSharedDepositAcct.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CSHAREDEPOSITACCT;
                    txtMasterFranchise.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CMASTERFRANCHISE;
                    txtGSTNo.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CGSTNO;
                    ctxtPANNO.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CPANNO;
                    txtRemarks.Text = (lkpFmlyCode.SelectedItem as FullFamilyMaster).CREMARKS;
                    ddpOpeningDate.DateTime = (lkpFmlyCode.SelectedItem as FullFamilyMaster).DOPENINGDATE;
                    ddpClosingDate.DateTime = (lkpFmlyCode.SelectedItem as FullFamilyMaster).DCLOSEDATE;
                    // NROWNUMBER is taken as the record number, the same number the pager and
                    // GetRecord loads use.
                    ln_RecNo = Convert.ToInt32((lkpFmlyCode.SelectedItem as FullFamilyMaster).NROWNUMBER);
                    CurrentRecordNumber = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                    myPager.IsEnabled = true;
                    if (!string.IsNullOrWhiteSpace(lc_Domicile))
                    {
                        lkpDomcile.SelectedItem = ((IList<getCountryMaster>)lkpDomcile.ItemsSource).SingleOrDefault(item => item.CCOUNTRY == lc_Domicile.Trim());
                    }
                    // Only the segment rows need a server call; the other fields come from the
                    // lookup item itself.
                    GetFamilySegmentActivation(txtFmlyCode.Text.Trim());
                }
                SetFocusToControl(vControlName: "txtFmlyCode");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Focuses one of three controls by name; any other name does nothing.
        /// </summary>
        public void SetFocusToControl(string vControlName = "txtFmlyCode")
        {
            try
            {
                if (vControlName == "txtFmlyCode")
                {
                    txtFmlyCode.Focus();
                }
                else if (vControlName == "lkpFmlyCode")
                {
                    lkpFmlyCode.Focus();
                }
                else if (vControlName == "txtFmlyName")
                {
                    txtFmlyName.Focus();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the report data. Window Preview unzips the returned XML, fills the report
        /// parameters from the company and the saved print options, and passes the report to
        /// ReportModel together with this control. Printer, File and Dos Preview send the zip to
        /// PrintFactory. The user state is the output name set in the OK handler.
        /// </summary>
        private void mDos_GetDosFamilyMasterCompleted(object sender, ReportDataProxy.GetDosFamilyMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mDos.GetDosFamilyMasterCompleted += new EventHandler<ReportDataProxy.GetDosFamilyMasterCompletedEventArgs>(mDos_GetDosFamilyMasterCompleted);
            if (e.UserState.Equals("Window Preview"))
            {
                // On an error the handler returns without a preview.
                if (!FenraTo.DeCompressor.ErrorHandle(e.Error))
                    return;
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                FenraTo.Web.Reports.FamilyMaster rpt = new Web.Reports.FamilyMaster();
                rpt.Parameters["cRptReportType"].Value = "FamilyMaster";
                rpt.Parameters["cPrTelnoFen"].Value = CurrentCompany.Telnofen;
                rpt.Parameters["cPrCompanyAddress"].Value = CurrentCompany.address1.Trim() + " " + CurrentCompany.address2.Trim();
                rpt.Parameters["cPrCompanyAddress1"].Value = "";
                rpt.Parameters["cPrFinancialYear"].Value = CurrentCompany.FinancialYear;
                rpt.Parameters["cPrReportNo"].Value = "023";
                rpt.Parameters["cRptHeader"].Value = "FAMILY MASTER REPORT";
                // The zip name with .zip removed, for example F01.zip gives F01.
                rpt.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                rpt.Parameters["FromCode"].Value = this._PrintOptionsSC.AlphaSelFrom;
                rpt.Parameters["ToCode"].Value = this._PrintOptionsSC.AlphaSelTo;
                // The From and To values fill both the code and the name parameters.
                rpt.Parameters["FromFamilyName"].Value = this._PrintOptionsSC.AlphaSelFrom;
                rpt.Parameters["ToFamilyName"].Value = this._PrintOptionsSC.AlphaSelTo;
                rpt.Parameters["UDS_String"].Value = this._PrintOptionsSC.UdsSelTxt;
                rpt.Parameters["OrderBy"].Value = this._PrintOptionsSC.IsReportOrderAlpha ? "Alphabetical" : "Codewise";

                new ReportModel(rpt, this);
            }
            else
            {
                if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
                {
                    if (FenraTo.DeCompressor.ErrorHandle(e.Error))
                    {
                        // Output name to print option: File 2, Printer 1, Dos Preview 4.
                        int PrintOption = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 :  4;
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintOption);
                    }
                }
            }
        }


        /// <summary>
        /// Fills the screen from a family-details reply holding up to three lists: families,
        /// segment rows and, optionally, countries. Normal and GetRecord show the first family;
        /// Search, Browse and Excel show the one at ln_RecNo minus 1 (record 5 gives index 4, and 0
        /// gives 0). Afterwards Normal sets the total and the pager, Search fills the lookup,
        /// Browse and Excel bind the browse grid, Excel exports, and Browse opens its tab once.
        /// Roles are applied on every successful reply.
        /// </summary>
        private void mClient_GetFamilyDetailsCompleted(object sender, MasterProxy.GetFamilyDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Detaches itself from the client in the field, so each later request attaches the
                // handler again.
                mClient.GetFamilyDetailsCompleted -= new EventHandler<MasterProxy.GetFamilyDetailsCompletedEventArgs>(mClient_GetFamilyDetailsCompleted);

                lo_FamilyList = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lo_FamilyList, true))
                {
                    // The reply's role list controls which crud buttons are available.
                    RolesDet = e.RoleButton;
                    Helper.RoleButton(crud, RolesDet);
                    // An empty outer list only shows the no-data message. An empty family list
                    // hides the browse window in Browse state, and the segment and country lists
                    // below are still processed.
                    if (lo_FamilyList.Count > 0)
                    {
                        if (DeCompressor.Execute<List<FullFamilyMaster>>(lo_FamilyList[0].ListItem).Count > 0)
                        {
                            int i;
                            // Example: with ln_RecNo 5, a Browse reply shows and focuses index 4.
                            if (e.UserState.Equals("Search") | e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                            {
                                i = ln_RecNo.Value == 0 ? 0 : ln_RecNo.Value - 1;
                                lnLstNo = i;
                            }
                            else
                            {
                                i = 0;
                                lnLstNo = i;
                            }



                            FmlyLst = DeCompressor.Execute<List<FullFamilyMaster>>(lo_FamilyList[0].ListItem);
                            loFmailyMst = FmlyLst;

                            // The reduced mode shows the real-family code and name fields. The
                            // branch combo again gets a one-item list with only this record's
                            // branch.
                            txtFmlyCode.Text = tcopt == "brGeneralMas2897" ? FmlyLst[lnLstNo].crealfamilycode : FmlyLst[lnLstNo].COOWNCODE;
                            txtFmlyName.Text = tcopt == "brGeneralMas2897" ? FmlyLst[lnLstNo].crealfamilyname : FmlyLst[lnLstNo].CFIBSACCT;
                            lc_BranchCode = FmlyLst[lnLstNo].CBRCODE;
                            cboBrnchCode.SelectedText = string.Empty;
                            loBrnMst.Clear();
                            loBrnMst.Add(new GetBranchMaster() { BRANCHCODE = FmlyLst[lnLstNo].CBRCODE.ToString() });
                            cboBrnchCode.ItemsSource = null;
                            cboBrnchCode.ItemsSource = loBrnMst;
                            cboBrnchCode.SelectedIndex = 0;
                            txtAddress1.Text = FmlyLst[lnLstNo].CADDRESS1;
                            txtAddress2.Text = FmlyLst[lnLstNo].CADDRESS2;
                            txtAddress3.Text = FmlyLst[lnLstNo].CADDRESS3;
                            txtCity.Text = FmlyLst[lnLstNo].CCITY;
                            txtPinCode.Text = FmlyLst[lnLstNo].CPINCODE;
                            txtCountry.Text = FmlyLst[lnLstNo].CCOUNTRY;
                            txtState.Text = FmlyLst[lnLstNo].CSTATE;
                            txtIntAc.Text = FmlyLst[lnLstNo].CINTAC;
                            txtOmgAcry.Text = FmlyLst[lnLstNo].COMGACRY;
                            txtMobile.Text = FmlyLst[lnLstNo].CMOBILE.Trim();
                            // A null flag unchecks the box, and only "1" checks it.
                            if (FmlyLst[lnLstNo].NALLOWACC == null)
                                chkApplyChanges.IsChecked = false;
                            else
                                chkApplyChanges.IsChecked = FmlyLst[lnLstNo].NALLOWACC == "1" ? true : false;
                            if (FmlyLst[lnLstNo].CINSTITUTE == null)
                                chkInstitute.IsChecked = false;
                            else
                                chkInstitute.IsChecked = FmlyLst[lnLstNo].CINSTITUTE == "1" ? true : false;
                            if (FmlyLst[lnLstNo].COMGCTM == null)
                                chkOmgCTM.IsChecked = false;
                            else
                                chkOmgCTM.IsChecked = FmlyLst[lnLstNo].COMGCTM == "1" ? true : false;
                            if (FmlyLst[lnLstNo].CBLKFMLY == null)
                                chkBlkFmly.IsChecked = false;
                            else
                                chkBlkFmly.IsChecked = FmlyLst[lnLstNo].CBLKFMLY == "1" ? true : false;
                            if (FmlyLst[lnLstNo].COPTFLG == null)
                                chkOptFlg.IsChecked = false;
                            else
                                chkOptFlg.IsChecked = FmlyLst[lnLstNo].COPTFLG == "1" ? true : false;
                            txtAtlasID.Text = FmlyLst[lnLstNo].CATLASID;
                            txtEmailID.Text = Convert.ToString(FmlyLst[lnLstNo].CEMAILID).Trim();
                            txtFax.Text = FmlyLst[lnLstNo].CFAX;
                            chkActive.IsChecked = FmlyLst[lnLstNo].NACTIVE == 1 ? true : false;
                            cbStatusType.Text = FmlyLst[lnLstNo].CSTATUSTYPE;
                            txtBrokPaidAcct.Text = FmlyLst[lnLstNo].CBROKPAIDACCT;
                            txtFundDepositAcct.Text = FmlyLst[lnLstNo].CFUNDEPOSITACCT;
                            txtSharedDepositAcct.Text = FmlyLst[lnLstNo].CSHAREDEPOSITACCT;
                            txtMasterFranchise.Text = FmlyLst[lnLstNo].CMASTERFRANCHISE;
                            txtGSTNo.Text = FmlyLst[lnLstNo].CGSTNO;
                            ctxtPANNO.Text = FmlyLst[lnLstNo].CPANNO;
                            txtRemarks.Text = FmlyLst[lnLstNo].CREMARKS;
                            ddpOpeningDate.EditValue = FmlyLst[lnLstNo].DOPENINGDATE;
                            ddpClosingDate.EditValue = FmlyLst[lnLstNo].DCLOSEDATE;
                            // The domicile is reselected only when the country list is bound, the
                            // record has a domicile and it differs from the current selection.
                            lc_Domicile = string.IsNullOrWhiteSpace(FmlyLst[lnLstNo].CDOMICILE) ? string.Empty : FmlyLst[lnLstNo].CDOMICILE;
                            string vDomcStrng = string.Empty;
                            if (lkpDomcile.ItemsSource != null)
                            {
                                vDomcStrng = (lkpDomcile.SelectedItem as getCountryMaster) == null ? " " : Convert.ToString((lkpDomcile.SelectedItem as getCountryMaster).CCOUNTRY);
                            }
                            if (lkpDomcile.ItemsSource != null && lc_Domicile.Trim() != string.Empty && vDomcStrng != lc_Domicile)
                            {
                                lkpDomcile.SelectedText = FmlyLst[lnLstNo].CDOMICILE;
                                lkpDomcile.SelectedItem = ((IList<getCountryMaster>)lkpDomcile.ItemsSource).SingleOrDefault(item => item.CCOUNTRY == lc_Domicile.Trim());
                                lkpDomcile.ToolTip = Convert.ToString(FmlyLst[lnLstNo].CDOMICILE);
                            }
                            // Only Normal replies set the total used by the pager; other states
                            // leave the pager as it is.
                            if (e.UserState.Equals("Normal"))
                            {
                                ln_MaxRecNo = e.vCount;
                                if (e.UserState.Equals("Normal"))
                                {
                                    myPager.InitializePager(ln_MaxRecNo);
                                    myPager.IsEnabled = true;
                                }
                            }
                            if (loBrnMst.Count > 1 && cboBrnchCode.ItemsSource != null && lc_BranchCode.Trim() != string.Empty && (cboBrnchCode.SelectedItem as GetBranchMaster).BRANCHCODE != lc_BranchCode)
                            {
                                cboBrnchCode.SelectedText = FmlyLst[lnLstNo].CBRCODE;
                                cboBrnchCode.SelectedItem = ((IList<GetBranchMaster>)cboBrnchCode.ItemsSource).SingleOrDefault(item => item.BRANCHCODE == lc_BranchCode.Trim());
                            }
                            if (e.UserState.Equals("Search"))
                            {
                                lkpFmlyCode.ItemsSource = FmlyLst;
                                // i is the list index of the current record, so the lookup opens
                                // on it.
                                lkpFmlyCode.SelectedIndex = i;
                                SetFocusToControl(vControlName: "lkpFmlyCode");
                            }
                            if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                            {
                                loFmailyMst = FmlyLst;

                                lo_BrwsGrid.GridControl.ItemsSource = FmlyLst;
                                // Only the full-mode grid moves focus to the current record.
                                if (tcopt != "brGeneralMas2897") lo_BrwsGrid.GridView.FocusedRowHandle = i;
                                if (e.UserState.Equals("Excel"))
                                    ExportFmlyGrid();
                                if (e.UserState.Equals("Browse"))
                                {
                                    IsLoading = false;
                                    // The double-click handler is attached to the grid that was
                                    // just filled, so a double click jumps to that row's record.
                                    lo_BrwsGrid.GridDoubleClickHandler += new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
                                    lo_BrwsGrid.GridView.ReportCode = "380";
                                    // The browse tab is added only if no tab with the same title
                                    // is open.
                                    if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                                        AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0}-Browse Window", TitleHint));
                                }
                            }
                        }
                        else
                        {
                            if (e.UserState.Equals("Browse")) lo_BrwsGrid.Hide();
                        }

                        // Second list: segment rows of the shown family. When any exist, the grid
                        // is bound, the Flag editor gets Y and N, and the agreement and closure
                        // columns get day/month/year editors.
                        if (DeCompressor.Execute<List<getSegmentActivation>>(lo_FamilyList[1].ListItem).Count == 0)
                        {
                            grdFmlyMast.ItemsSource = null;
                        }
                        else
                        {
                            loSegAct = DeCompressor.Execute<List<getSegmentActivation>>(lo_FamilyList[1].ListItem);
                            grdFmlyMast.ItemsSource = loSegAct;
                            lstOpnType = new List<getSegmentActivation>();

                            lstOpnType.Add(new getSegmentActivation { Flag = "Y" });
                            lstOpnType.Add(new getSegmentActivation { Flag = "N" });

                            OpnTypeCombo.ImmediatePopup = true;
                            OpnTypeCombo.AutoComplete = true;
                            OpnTypeCombo.ItemsSource = lstOpnType;

                            // Columns 3 and 4 are the agreement and closure dates, in the order
                            // GridColumnGenerator created them. DateTime.MinValue is their null
                            // value, shown as empty text, so missing dates appear blank.
                            grdFmlyMast.Columns[3].EditSettings = new DateEditSettings();
                            (grdFmlyMast.Columns[3].EditSettings as DateEditSettings).DisplayFormat = "dd/MM/yyyy";
                            (grdFmlyMast.Columns[3].EditSettings as DateEditSettings).MaskUseAsDisplayFormat = true;
                            (grdFmlyMast.Columns[3].EditSettings as DateEditSettings).NullValue = DateTime.MinValue;
                            grdFmlyMast.Columns[3].EditSettings.NullText = string.Empty;

                            grdFmlyMast.Columns[4].EditSettings = new DateEditSettings();
                            (grdFmlyMast.Columns[4].EditSettings as DateEditSettings).DisplayFormat = "dd/MM/yyyy";
                            (grdFmlyMast.Columns[4].EditSettings as DateEditSettings).MaskUseAsDisplayFormat = true;
                            (grdFmlyMast.Columns[4].EditSettings as DateEditSettings).NullValue = DateTime.MinValue;
                            grdFmlyMast.Columns[4].EditSettings.NullText = string.Empty;

                            // The Flag editor is attached at once only while adding or editing.
                            if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                            {
                                grdFmlyMast.Columns["Flag"].EditSettings = OpnTypeCombo;
                                grdFmlyMast.Columns["Flag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            }
                        }
                        // A third list, when sent and not empty, replaces the domicile source and
                        // selects the record's domicile.
                        if (lo_FamilyList.Count > 2 && DeCompressor.Execute<List<getCountryMaster>>(lo_FamilyList[2].ListItem).Count > 0)
                        {
                            lkpDomcile.ItemsSource = DeCompressor.Execute<List<getCountryMaster>>(lo_FamilyList[2].ListItem);
                            lkpDomcile.SelectedItem = ((IList<getCountryMaster>)lkpDomcile.ItemsSource).SingleOrDefault(item => item.CCOUNTRY == lc_Domicile.Trim());
                        }
                        ctxtPANNO.Text = FmlyLst[lnLstNo].CPANNO;
                        txtRemarks.Text = FmlyLst[lnLstNo].CREMARKS;
                        ddpOpeningDate.EditValue = FmlyLst[lnLstNo].DOPENINGDATE;
                        ddpClosingDate.EditValue = FmlyLst[lnLstNo].DCLOSEDATE;
                    }
                    else
                    {
                        MessageHelper.Show("No data found for selected criteria");
                    }
                }
                // Turns the browse grid's loading panel off whether or not the reply held data.
                lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the full branch list from the first list of the reply and selects the remembered
        /// branch by trimmed code. Focus goes back to the code box through the dispatcher queue,
        /// after this handler has finished.
        /// </summary>
        private void mClient_GetFamilyOtherDetailsCompleted(object sender, MasterProxy.GetFamilyOtherDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetFamilyOtherDetailsCompleted -= new EventHandler<MasterProxy.GetFamilyOtherDetailsCompletedEventArgs>(mClient_GetFamilyOtherDetailsCompleted);

            lo_FamilyList = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lo_FamilyList, true))
            {
                if (lo_FamilyList.Count > 0)
                {
                    loBrnMst = DeCompressor.Execute<List<GetBranchMaster>>(lo_FamilyList[0].ListItem);

                    cboBrnchCode.ItemsSource = loBrnMst;
                    cboBrnchCode.SelectedItem = ((IList<GetBranchMaster>)cboBrnchCode.ItemsSource).SingleOrDefault(item => item.BRANCHCODE.Trim() == lc_BranchCode.Trim());

                }
            }
            this.Dispatcher.BeginInvoke(() =>
            {
                txtFmlyCode.Focus();
            });
        }

        /// <summary>
        /// Binds one family's segment rows and rebuilds the Y/N source; unlike the details reply,
        /// it leaves the date column editors as they are. An empty reply keeps the earlier rows.
        /// </summary>
        private void mClient_GetFamilySegmentActivationCompleted(object sender, MasterProxy.GetFamilySegmentActivationCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetFamilySegmentActivationCompleted -= new EventHandler<MasterProxy.GetFamilySegmentActivationCompletedEventArgs>(mClient_GetFamilySegmentActivationCompleted);
            lo_FamilyActivationList = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lo_FamilyActivationList, true))
            {
                if (lo_FamilyActivationList.Count > 0)
                {
                    ListSegmentActivation = DeCompressor.Execute<List<getSegmentActivation>>(lo_FamilyActivationList[0].ListItem);
                    grdFmlyMast.ItemsSource = ListSegmentActivation;
                    lstOpnType = new List<getSegmentActivation>();

                    lstOpnType.Add(new getSegmentActivation { Flag = "Y" });
                    lstOpnType.Add(new getSegmentActivation { Flag = "N" });

                    OpnTypeCombo.ImmediatePopup = true;
                    OpnTypeCombo.AutoComplete = true;
                    OpnTypeCombo.ItemsSource = lstOpnType;

                    if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                    {
                        grdFmlyMast.Columns["Flag"].EditSettings = OpnTypeCombo;
                        grdFmlyMast.Columns["Flag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                }
            }
        }

        /// <summary>
        /// Binds the blank segment rows of a new family, the same way as the family segment reply;
        /// an empty reply leaves the grid as it was.
        /// </summary>
        private void mClient_GetBlankFamilySegmentActivationCompleted(object sender, MasterProxy.GetBlankFamilySegmentActivationCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetBlankFamilySegmentActivationCompleted -= new EventHandler<MasterProxy.GetBlankFamilySegmentActivationCompletedEventArgs>(mClient_GetBlankFamilySegmentActivationCompleted);
            lo_FamilyActivationList = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lo_FamilyActivationList, true))
            {
                if (lo_FamilyActivationList.Count() > 0)
                {
                    ListSegmentActivation = DeCompressor.Execute<List<getSegmentActivation>>(lo_FamilyActivationList[0].ListItem);
                    grdFmlyMast.ItemsSource = ListSegmentActivation;

                    lstOpnType = new List<getSegmentActivation>();

                    lstOpnType.Add(new getSegmentActivation { Flag = "Y" });
                    lstOpnType.Add(new getSegmentActivation { Flag = "N" });

                    OpnTypeCombo.ImmediatePopup = true;
                    OpnTypeCombo.AutoComplete = true;
                    OpnTypeCombo.ItemsSource = lstOpnType;

                    if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                    {
                        grdFmlyMast.Columns["Flag"].EditSettings = OpnTypeCombo;
                        grdFmlyMast.Columns["Flag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                }
            }

        }

        /// <summary>
        /// Finishes a save or delete. For Save: a service message is shown and nothing else
        /// happens. Otherwise the date columns go back to their display names and the result is
        /// shown; then an insert starts the next Add, an update commits and reloads the current
        /// pager record, and any other state locks the form and applies the roles again. When
        /// DeCompressor.ErrorHandle returns false, nothing further happens.
        /// </summary>
        private void mClient_SetFamilyDetailsCompleted(object sender, MasterProxy.SetFamilyDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SetFamilyDetailsCompleted -= new EventHandler<MasterProxy.SetFamilyDetailsCompletedEventArgs>(mClient_SetFamilyDetailsCompleted);
            if (Convert.ToString(e.UserState) == "Save")
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (!string.IsNullOrWhiteSpace(e.gMessage))
                    {
                        MessageHelper.Show(e.gMessage);
                    }
                    else
                    {
                        if (tcopt != "brGeneralMas2897")
                        {
                            if (grdFmlyMast.Columns["cAgrmntDate"] != null)
                                grdFmlyMast.Columns["cAgrmntDate"].FieldName = "cAgrmntDate";
                            else
                                grdFmlyMast.Columns["AgrmntDate"].FieldName = "cAgrmntDate";
                            if (grdFmlyMast.Columns["cClsrDate"] != null)
                                grdFmlyMast.Columns["cClsrDate"].FieldName = "cClsrDate";
                            else
                                grdFmlyMast.Columns["ClsrDate"].FieldName = "cClsrDate";
                        }
                        // The result message box is titled Update for "Updated" and Insert
                        // otherwise.
                        ErrorWindow.Result vResult = MessageHelper.Show(e.Result, (CurrCRUDState.ToString() == "Updated") ? "Update" : "Insert", MsgBoxBtnType.Ok);
                        if (vResult == ErrorWindow.Result.Ok && CurrCRUDState.ToString() == "Inserted")
                        {
                            SetFocusToControl("txtFmlyCode");
                        }

                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            // After an insert the transaction is cancelled and Add runs again, so
                            // the form is ready for the next family.
                            crud.CancelTransaction();
                            btnAdd_Click();
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            crud.CommitTransaction();
                            myPager.IsEnabled = true;
                            // The pager text still holds the number of the record being edited, so
                            // the reload shows the saved record.
                            CurrentRecordNumber = Convert.ToInt32(myPager.TxtTop.Text.ToString());
                            ln_RecNo = CurrentRecordNumber;
                            FillData(ln_RecNo, false, "", "GetRecord");
                        }
                        else
                        {
                            // Any other state locks the form and applies the stored roles again.
                            IsReadOnlyControls(true);
                            Helper.RoleButton(crud, RolesDet);
                        }
                    }
                }
            }
            else
            {
                // Delete replies. An error whose text contains the checked code is reported as the
                // family still holding client names. Other errors are shown and cancel the
                // transaction, and a service message is shown as it is. Success shows the result,
                // clears the form and reloads the first record.
                if (e.Error != null)
                {
                    if(e.Error.ToString().Contains("ORA-20001"))
                    {
                        MessageHelper.Show("Family contains Client names so cannot delete.");

                    }
                    else
                    {
                        MessageHelper.Show(e.Error);
                        crud.CancelTransaction();
                    }
                }
                else if (!string.IsNullOrWhiteSpace(e.gMessage))
                {
                    MessageHelper.Show(e.gMessage);
                }
                else
                {
                    MessageHelper.Show(e.Result, Convert.ToString(CurrCRUDState));
                    crud.CancelTransaction();
                    ClearControls(false);
                    // The record number is reset before the first record is reloaded in Normal
                    // state.
                    ln_RecNo = 0;
                    FillData(null, false, "", "Normal", true);
                    IsReadOnlyControls(true);

                }
            }
        }

        /// <summary>
        /// Space opens the status drop-down.
        /// </summary>
        private void cbStatusType_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        /// <summary>
        /// Keeps the status popup shut while the form is read-only.
        /// </summary>
        private void cbStatusType_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbStatusType.IsReadOnly)
            {
                cbStatusType.IsPopupOpen = false;
            }
            else
            {
                cbStatusType.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// The same rule for the opening date picker.
        /// </summary>
        private void ddpOpeningDate_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ddpOpeningDate.IsReadOnly)
            {
                ddpOpeningDate.IsPopupOpen = false;
            }
            else
            {
                ddpOpeningDate.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// The same rule for the closing date picker.
        /// </summary>
        private void ddpClosingDate_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ddpClosingDate.IsReadOnly)
            {
                ddpClosingDate.IsPopupOpen = false;
            }

            else
            {
                ddpClosingDate.IsPopupOpen = true;
            }
        }

        #region IBaseControl Members

        /// <summary>
        /// Tab title for the mode.
        /// </summary>
        public string GetTitle()
        {
            if (tcopt == "brGeneralMas2897")
                return "Real Family Master";
            else
                return "Family Master";
        }

        public Control DefaultFocusableControl
        {
            get { return txtFmlyCode; }
        }

        #endregion

        /// <summary>
        /// Releases the screen. It aborts both service clients and detaches their completion
        /// handlers, detaches the search, print, browse, pager and lookup handlers, then sets the
        /// counters to 0 and the strings, lists, layout items and helpers to null.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetFamilyDetailsCompleted -= new EventHandler<MasterProxy.GetFamilyDetailsCompletedEventArgs>(mClient_GetFamilyDetailsCompleted);
                mClient.GetFamilyOtherDetailsCompleted -= new EventHandler<MasterProxy.GetFamilyOtherDetailsCompletedEventArgs>(mClient_GetFamilyOtherDetailsCompleted);
                mClient.GetFamilySegmentActivationCompleted -= new EventHandler<MasterProxy.GetFamilySegmentActivationCompletedEventArgs>(mClient_GetFamilySegmentActivationCompleted);
                mClient.GetBlankFamilySegmentActivationCompleted -= new EventHandler<MasterProxy.GetBlankFamilySegmentActivationCompletedEventArgs>(mClient_GetBlankFamilySegmentActivationCompleted);
                mClient.SetFamilyDetailsCompleted -= new EventHandler<MasterProxy.SetFamilyDetailsCompletedEventArgs>(mClient_SetFamilyDetailsCompleted);
                mClient = null;
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosFamilyMasterCompleted -= new EventHandler<ReportDataProxy.GetDosFamilyMasterCompletedEventArgs>(mDos_GetDosFamilyMasterCompleted);
                mDos = null;
            }
            if (lo_UdsWnd != null)
            {
                lo_UdsWnd.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                lo_UdsWnd.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
                lo_UdsWnd = null;
            }
            if (usrReportFamilyMaster != null)
            {

                usrReportFamilyMaster.OkClickEvent -= new EventHandler(usrReportFamilyMaster_OkClickEvent);
                usrReportFamilyMaster.UDSClickEvent -= new EventHandler(usrReportFamilyMaster_UDSClickEvent);
                usrReportFamilyMaster = null;
            }
            if (lo_BrwsGrid != null)
            {
                lo_BrwsGrid.GridDoubleClickHandler -= new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
                lo_BrwsGrid = null;
            }
            // The pager and lookup handlers are detached even though no shown code attaches them.
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpFmlyCode.PopupClosed -= new ClosePopupEventHandler(lkpFmlyCode_PopupClosed);

            // Counters are reset to 0 and the nullable record numbers with them.
            ln_RecNo = CurrentRecordNumber = ln_MaxRecNo = 0;
            lc_UDSStr = vZipFileName = CurrCRUDState = _FieldHeader = _FieldName = _ColumnVisible =
            _Datatype = _Summary = _ColumnWidth = lcSql = lcExch = lcSgmnt = lcFlag = lcArgmntDt = 
            lcClsrDt = vMainString = lcSgmntDtls = FieldHeader= FieldName= ColumnWidth= DataType= 
            ColumnVisible= ColumnSummary= lcMainString= lcOrderBy= lcUDS_String= SelectedText=
            tcMainstring= lcFilter= lcStr= sRepHdr= lo_MsgStr= tcopt = null;
            loBrnMst = loDomcile = null;
            repOutput = null;
            loFmailyMst = null;
            RolesDet = null;
            loExchTmp = null;
            obj = null;
            loSelectedList = null;
            mListContainer = null;
            ListSearchComp =null;
            FmlyLst = null;
            lo_FamilyList = null;
            loSegAct = null;
            lstOpnType = null;
            lo_FamilyActivationList = null;
            ListSegmentActivation = null;
            lstShortcutInfo = null;

            this.lytRight = this.lyt1 = this.lgstate1 = this.lgstate2 = this.lgstate3 = this.lgstate4 =
            this.lgstate5 = null;
            this.lblBrnCd = this.lblDmcl = this.lblEmlID = this.lblRemarks = this.lblFaxNo = null;
            app = null;
            dxWindow = null;
            _PrintOptionsSC = null;
            OpnTypeCombo = null;
            OpnTypeText = null;
            OpnTypeDate = null;
            loBrnMst = loDomcile = null;
            usrReportFamilyMaster = null;
            generateCol = null;
            documentPreview = null;
        }
    }
}
