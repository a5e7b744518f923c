/*
 * Maintains commodity turnover charge records: a header (charge code, commodity, levy basis,
 * description) plus a grid of quantity slabs, each with a charge, a delivery charge and a VAT rate
 * marked as Rs. or %. All server work goes through asynchronous master-service calls. Their
 * completion handlers share fields such as mClient, mListContainer, loCommSpecific and loBrowse22,
 * and choose a branch from the userState string passed with each call. The crud bar's lambdas set
 * CurrCRUDState before calling the matching button handler, and Save relies on the state that Add
 * or Edit left behind. Printing runs through an options dialog, a report service call, and then
 * either a report preview or PrintFactory.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Linq;
using Model;
using FenraTo.MasterProxy;
using AppControls;
using DevExpress.Xpf.Printing;
using FenraTo.ReportDataProxy;
using System.Reflection;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Grid;
using System.Collections.ObjectModel;
using TalteTra;
using System.Xml.Linq;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.CustomControl;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.XtraReports.UI;
using FenraTo.Web.Reports;

namespace FenraTo.Master.ExtraChargesMaster
  {
    public partial class CommodityTurnOver : BaseControl
      {
        /// <summary>
        /// Print-options dialog window. btnPrnt_Click creates it but shows it only after the code
        /// list arrives, and dxBillPrint_Closed sets it back to null.
        /// </summary>
        BaseDXWindow dxWindow = null;
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Slab rows bound to the grid. ClearControls reseeds this collection, and the view and
        /// search handlers replace it with a fresh ObservableCollection of the loaded details. This
        /// way CreateRow and the context-menu add always append to the collection the grid is
        /// showing.
        /// </summary>
        ObservableCollection<GetCommodityTurnOverDetails> loBrowse22 = new ObservableCollection<GetCommodityTurnOverDetails>();
        /// <summary>
        /// Options control hosted in dxWindow. Its range combos and order radio buttons are read
        /// again when the report reply returns, so it must still exist when
        /// mDos_GetDosCommodityTurnOverCompleted runs.
        /// </summary>
        BillPrintOption usrReporCommSpecific = null;
        /// <summary>
        /// Browse and export window. GenerateBrowseWindow replaces it with a new instance, and the
        /// browse and view completion handlers fill it.
        /// </summary>
        MyBrowseWindow mSearchBox = new MyBrowseWindow();
        /// <summary>
        /// Grid context-menu items. They join the row-cell menu only while adding or editing, and
        /// are removed on cancel or after a successful save.
        /// </summary>
        BarButtonItem addRowItem = new BarButtonItem() { Content = "Add Record", Name = "addRowItem" };
        BarButtonItem deleteRowItem = new BarButtonItem() { Content = "Delete", Name = "deleteRowItem" };
        DocumentPreview documentPreview = new DocumentPreview();

        /// <summary>
        /// MAXLIMITRS marks the end of the final, open-ended slab: a row ending at this value stops
        /// new rows from being created, and the last row must end there for validation to pass.
        /// lnMaxBrokAllowed is the percentage cap loaded with each record; a value of 0 means no
        /// cap is checked.
        /// </summary>
        double MAXLIMITRS = (Convert.ToDouble(9999999999.99)); double lnMaxBrokAllowed = 0.00;
       
        ComboBoxEditSettings loBrs = new ComboBoxEditSettings();
        LDSearchWindow mClientSearch = new LDSearchWindow();
        /// <summary>
        /// ln_RecNo and CurrentRecordNumber track the pager position. ln_MaxRecNo is the total
        /// record count the view service reports, used to set up the pager.
        /// </summary>
        int? ln_RecNo = 1;int? CurrentRecordNumber = 1;int ln_MaxRecNo = 0;
        string lcFirmumber = string.Empty;string lcFinancialYear = string.Empty;string lcBrokdetail = string.Empty;string lcBrokCode = string.Empty;
        #region CRUD

        /// <summary>
        /// CurrCRUDState holds the action word set by the crud lambdas (Inserted, Updated, Deleted
        /// or Print). Its first letter becomes the user action sent to the service, and the whole
        /// word appears in the success message.
        /// </summary>
        bool llNewRow = false;string CurrCRUDState = string.Empty;
        string FieldHeader = string.Empty;string FieldName = string.Empty;string ColumnVisible = string.Empty;string ColumnWidth = string.Empty;
        string DataType = string.Empty;string ColumnSummary = string.Empty;string lcStampCode = string.Empty;
        string lcCompCode = string.Empty;string lcLevisApplicable = string.Empty;string lcDescription = string.Empty; string lo_MsgStr = string.Empty;
        /// <summary>
        /// Per-row string buffers that ValidateControls rebuilds while it serializes the slab grid
        /// into lcBrokdetail.
        /// </summary>
        string lcRowid = string.Empty;string lcStartQty = string.Empty;string lcEndQty = string.Empty;string lcCharges = string.Empty;string lcBrokrs = string.Empty;
        string lcDelCharges = string.Empty;string lcDelBrokrs = string.Empty;string lcVatCharges = string.Empty;string lcVatBrokrs = string.Empty;
        string lcSql = string.Empty;string lcChargeCode = string.Empty;string tcSubString = string.Empty;string lcFilter = string.Empty;
        string sRepHdr = string.Empty;string lcFieldname = string.Empty;string lcColorStyle = string.Empty;string lcStr = string.Empty;
        string lcMainString = string.Empty;string lcOrderBy = string.Empty;string lcUDS_String = string.Empty;string lcFilterCriteria = string.Empty;string lcSubString = string.Empty;
       
        /// <summary>
        /// loCommSpecific is the header list from the last view reply. The Browse/Excel branch of
        /// FillRecords reuses it instead of calling the service when it holds more than one item.
        /// </summary>
        public List<GetCommodityTurnOver> loCommSpecific;List<GetLeviesApplicable> loLeviesApplicable;CommodityTurnOverParam CommodityTurnOverParam;

        List<GetCommodityTurnOverBrokRs> lcList=null;List<ListContainer> mListContainer=null;List<GetClientScripName> loClientScripName=null;
        List<GetCommodityTurnOverMaxBrokAllowed> loMaxBrokAllowed =null;List<GetCommodityTurnOverDetails> loBrowseData=null;
        List<GetCommodityTurnOverBrowse> loCommTurnBrowse = null;List<ListContainer> mContainer=null;List<GetClientScripCompany> ListOffset=null;

        private List<AppControls.tbllds> lstShortcutInfo = new List<AppControls.tbllds>();
        MasterServiceClient mClient = null;MyServiceClient mDos = null;

        #endregion CRUD
        #region Constructor

        /// <summary>
        /// InitializeComponent must run first because every later step touches named controls.
        /// ClearControls seeds the grid with its first slab row before FillRecords asynchronously
        /// loads the first stored record, while GetBasicDetails fills the charge-code lookup at the
        /// same time. The charge-code lookup starts disabled and only Add enables it.
        /// </summary>
        public CommodityTurnOver()
          {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            crud.control = leChargesCode;
            ShortCutBind();
            ClearControls();
            GetBasicDetails();
            
            // Subscribed once here. mClientSearch_Closed removes and re-adds SearchDone rather
            // than adding another subscription on each opening.
            mClientSearch.Closed += new EventHandler(mClientSearch_Closed);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
           
            // The levy-basis combo offers two fixed values. ValueMember and DisplayMember name the
            // same property, so the text sent by Assign is exactly the shown text.
            loLeviesApplicable = new List<GetLeviesApplicable>();
            loLeviesApplicable.Add(new GetLeviesApplicable()
              {
              LEVIESAPPLICABLE = "Total Volume"
              });
            loLeviesApplicable.Add(new GetLeviesApplicable()
              {
              LEVIESAPPLICABLE = "Total Qty"
              });
            cbLeviesApplicable.ItemsSource = loLeviesApplicable;
            cbLeviesApplicable.ValueMember = "LEVIESAPPLICABLE";
            cbLeviesApplicable.DisplayMember = "LEVIESAPPLICABLE";

            leChargesCode.IsEnabled = false;
            
            // Loads the first record with userState Normal, which also initializes the pager from
            // the record count the service returns.
            FillRecords("Normal",false,"");
            // Marks the four header fields as required for the control's validation.
            MyControlManager.SetIsRequired(leChargesCode,true);
            MyControlManager.SetIsRequired(ctxtChargesName, true);
            MyControlManager.SetIsRequired(ctxtCommodityCode, true);
            MyControlManager.SetIsRequired(ctxtCommodityName, true);
            CrudAction();
          }
        /// <summary>
        /// Wires the crud bar to the button handlers. Add, Edit, Delete and Print set CurrCRUDState
        /// before delegating, while Save, Excel, Search and Browse leave it untouched. As a result,
        /// Save sends and reports whichever state Add or Edit stored.
        /// </summary>
        private void CrudAction()
          {
            _CurrCRUDControl = crud;
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
            crud.ValidateFunc = Validate;
            crud.SaveFunc = () => { btnSave_Click(null, null); return true; };
            crud.PrintFunc = () => { CurrCRUDState = "Print"; btnPrnt_Click(null, null); return true; };
            crud.ExcelFunc = () => { btnExcel_Click(null, null); return true; };
            crud.SearchFunc = () => { btnFind_Click(null, null); return true; };
            crud.BrowseFunc = () => { btnBrws_Click(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Cancel discards edits by reloading the first record from the service rather than
            // restoring local values. It also removes the add and delete context items, locks the
            // form and puts the pager back at record 1.
            crud.CancelFunc = () =>
              {
                grVwCommTurnOver.RowCellMenuCustomizations.Remove(addRowItem);
                grVwCommTurnOver.RowCellMenuCustomizations.Remove(deleteRowItem);

                FillRecords("Normal",false,"");
                leChargesCode.IsEnabled = false;
                EnableDisableControls(true);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                return true;
              };
          }

        /// <summary>
        /// Fills the shortcut list shown by the info panel. The fourth text is set only for Add,
        /// Edit and Delete.
        /// </summary>
        private void ShortCutBind()
          {
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "COMMODITYTURNCHARGESADD" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "COMMODITYTURNCHARGESEDIT" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "COMMODITYTURNCHARGESDEL" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
          }
      
        #endregion
        /// <summary>
        /// Rebuilds the three columns of the scrip search grid from parallel pipe-delimited
        /// strings. The nth segment of each string (header, field, visibility, width, type,
        /// summary) describes the nth column, so all six strings must keep the same number of
        /// segments. The grid filter is cleared first so a new search starts unfiltered; errors are
        /// logged, not shown.
        /// </summary>
        public void ScripGridColumnGenerator()
          {
            try
              {
                SearchBox searchBox = new SearchBox();
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;
                FieldHeader = "Scrip Code|Scrip Name|Demat";
                FieldName = "OOWNCODE|FIBSACCT|DEMAT";
                ColumnVisible = "Y|Y|Y";
                ColumnWidth = "100|250|100";
                DataType = "C|C|C";
                ColumnSummary = "N|N|N";
                searchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mClientSearch.GridControl, "", false, "", "");
              }
            catch (Exception eX)
              {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eX.Message, eX.StackTrace, MethodBase.GetCurrentMethod().Name);
              }
          }
        /// <summary>
        /// Builds the save or delete parameter from the header controls and the slab string
        /// lcBrokdetail. The user action is the first letter of CurrCRUDState: Inserted gives I,
        /// Updated gives U, Deleted gives D. An empty state would make Substring throw
        /// ArgumentOutOfRangeException, so a CRUD action must set it first. The firm number comes
        /// from UserControl_Loaded.
        /// </summary>
        private CommodityTurnOverParam Assign() {
            lcStampCode = leChargesCode.Text;
            lcCompCode = ctxtCommodityCode.Text;
            lcLevisApplicable = cbLeviesApplicable.Text;
            // A blank or whitespace-only description is sent as a single space rather than an
            // empty string.
            lcDescription = (string.IsNullOrWhiteSpace(ctxtDescription.Text.Trim()) ? " " : ctxtDescription.Text);

            CommodityTurnOverParam = new CommodityTurnOverParam()
            {
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                icfirmnumber = lcFirmumber,
                iccturnovercode = lcStampCode,
                icscripcode = lcCompCode,
                iccommoditydesc = lcDescription,
                icchargeon = lcLevisApplicable,
                iccomturndetails = lcBrokdetail
            };
            return CommodityTurnOverParam;
        }

        /// <summary>
        /// Loads the record at the given pager position. The form is locked first. The reply
        /// reaches mClient_GetCommodityTurnOverViewCompleted with userState Fetching, which falls
        /// into its default branch and binds the header and slab grid. Each call creates a new
        /// client in mClient, and the handler detaches itself from whatever mClient holds when it
        /// runs.
        /// </summary>
        public void FetchingRecord(int? nRecordNo) {
            try {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCommodityTurnOverViewCompleted += new EventHandler<GetCommodityTurnOverViewCompletedEventArgs>(mClient_GetCommodityTurnOverViewCompleted);
                mClient.GetCommodityTurnOverViewAsync(nRecordNo, false,false,"","View", "Fetching");
            }
            catch (Exception ex) {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Passing true locks the form: the header editors become read-only and the first five grid
        /// columns stop accepting edits. Passing false unlocks them. Column 0, the start quantity,
        /// is never editable in either mode because it is derived from the previous row's end. The
        /// return value is always null.
        /// </summary>
        public object EnableDisableControls(bool tcEnable) {
            leChargesCode.IsReadOnly = tcEnable;
            ctxtCommodityCode.IsReadOnly = tcEnable;
            cbLeviesApplicable.IsReadOnly = tcEnable;
            ctxtDescription.IsReadOnly = tcEnable;

            if (tcEnable == true) {
                GrConCommTurnOver.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCommTurnOver.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCommTurnOver.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCommTurnOver.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCommTurnOver.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else {
                GrConCommTurnOver.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCommTurnOver.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCommTurnOver.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCommTurnOver.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCommTurnOver.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            return null;
        }
      
        /// <summary>
        /// Collects every header and slab problem into lo_MsgStr. If any message was added, it
        /// cancels the crud transaction, shows all messages together and returns false. As a side
        /// effect it serializes the grid into lcBrokdetail, which Assign sends, so Save must call
        /// it before Assign.
        /// </summary>
        public bool ValidateControls()
          {
            bool lbRetVal = false;
            
            lo_MsgStr = string.Empty;

            lbRetVal = true;
            
            if (leChargesCode.Text.Trim() == string.Empty) {
                lo_MsgStr = "Charges Code Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtChargesName.Text.Trim() == string.Empty) {
                lo_MsgStr = lo_MsgStr + "Charges Description Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtCommodityCode.Text.Trim() == string.Empty) {
                lo_MsgStr = lo_MsgStr + "Commodity Code Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtCommodityName.Text.Trim() == string.Empty) {
                lo_MsgStr = lo_MsgStr + "Commodity Description Cannot be Left Empty" + Environment.NewLine;
            }
            // With no rows, both loops below are skipped: lcBrokdetail stays empty and lnEndQty
            // stays 0, so the missing final-slab message is added as well.
            if (GrConCommTurnOver.VisibleRowCount == 0) {
                lo_MsgStr = lo_MsgStr + "No Charges Slab Details Has been Added" + Environment.NewLine;
            }

            // lnZero records which rule failed (1 for a zero rate, 2 for a rate over the cap), and
            // the loop stops at the first failure. lnEndQty keeps the end of the last row
            // examined, for the final-slab check after the loop.
            int lnZero = 0;
            bool llErr = false;
            double lnEndQty = 0.00;
            for (int lFocus = 0; lFocus <= GrConCommTurnOver.VisibleRowCount - 1; lFocus++) {
                lnEndQty = (double)GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[1]);
                double lcStampRate = (double)GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[2]);
                string lcStampType = (string)GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[3]);
                // A first row that is open-ended with a zero rate is accepted; any later row with
                // a zero rate fails. For example, rows 0.01 to 1000 at 0.5 and 1000.01 to
                // MAXLIMITRS at 0 stop at the second row with lnZero set to 1.
                if (lnEndQty == MAXLIMITRS & lcStampRate == 0.00 & lFocus == 0) {
                }
                else if (lcStampRate == 0.00 & lFocus > 0) {
                    lnZero = 1;
                    llErr = true;
                    break;
                }
                // The cap applies only to % rows and only when the loaded cap is non-zero. For
                // example, with a cap of 0.4, a row at 0.5 marked % fails with lnZero 2, while the
                // same row marked Rs. passes.
                if (lnMaxBrokAllowed != 0.00 && (lcStampRate > lnMaxBrokAllowed && lcStampType == "%"))
                {
                    lnZero = 2;
                    llErr = true;
                    break;
                }
            }
            if (llErr & lnZero == 1) {
                lo_MsgStr = lo_MsgStr + "Brokerage Slab Rate Should be Greater than Zero" + Environment.NewLine;
            }
            if (llErr & lnZero == 2)
            {
                lo_MsgStr = lo_MsgStr + "Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel" + Environment.NewLine;
            }
            // Checked only when no rate rule failed. The last row examined must end at MAXLIMITRS,
            // so that the slabs cover every quantity.
            if (lnZero == 0 & lnEndQty != MAXLIMITRS) {
                lo_MsgStr = lo_MsgStr + "End Slab Rate of Rs 9999999.9999 not entered" + Environment.NewLine;
            }

            // Each visible row becomes eight tilde-separated values in column order 0 to 7,
            // followed by ~|. For example, a row of 0.01, 1000, 0.5, %, 0, Rs., 0, Rs. appends
            // 0.01~1000~0.5~%~0~Rs.~0~Rs.~| to lcBrokdetail.
            lcRowid = string.Empty;
            lcBrokdetail = string.Empty;
            for (int lFocus = 0; lFocus <= GrConCommTurnOver.VisibleRowCount - 1; lFocus++) {
                lcStartQty = string.Empty; lcEndQty = string.Empty; lcCharges = string.Empty; lcBrokrs = string.Empty;
                lcDelCharges = string.Empty; lcDelBrokrs = string.Empty; lcVatCharges = string.Empty; lcVatBrokrs = string.Empty;

                lcStartQty = (GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[0])).ToString().Trim();
                lcEndQty = (GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[1])).ToString().Trim();
                lcCharges = (GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[2])).ToString().Trim();
                lcBrokrs = (GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[3])).ToString().Trim();
                lcDelCharges = (GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[4])).ToString().Trim();
                lcDelBrokrs = (GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[5])).ToString().Trim();
                lcVatCharges = (GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[6])).ToString().Trim();
                lcVatBrokrs = (GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[7])).ToString().Trim();

               if (CurrCRUDState.ToString() == "Update")
                  {
                    lcRowid = (GrConCommTurnOver.GetCellValue(lFocus, GrConCommTurnOver.Columns[5])).ToString().Trim();
                  }
                else
                  {
                    lcRowid = "";
                  }
                lcBrokdetail += lcStartQty + "~" + lcEndQty + "~" + lcCharges + "~" + lcBrokrs + "~" + lcDelCharges + "~" +lcDelBrokrs + "~" + lcVatCharges + "~" + lcVatBrokrs + "~|";
               }
            if (lo_MsgStr != "") {
                crud.CancelTransaction();
                MessageHelper.Show(lo_MsgStr);
                lbRetVal = false;
            }
            else {
                lbRetVal = true;
            }

            return lbRetVal;
          }

       
        /// <summary>
        /// Requests records from the view service. cCalledFor is passed as both the mode and the
        /// userState that routes the reply in mClient_GetCommodityTurnOverViewCompleted. With
        /// SearchRecord true, the record number sent is 0 and lcOowncode carries a code|commodity
        /// key; otherwise the record number is null. The form is locked before the call.
        /// </summary>
        public void FillRecords(string cCalledFor , bool SearchRecord , string lcOowncode)
          {
            try
              {
                lcSql = string.Empty;bool lbSearch = false;
                EnableDisableControls(true);
                // For Browse or Excel, a cached header list with more than one entry is shown
                // directly and no call is made. Otherwise the loading panel is turned on and the
                // call runs with the search flag set.
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                  {
                    if (loCommSpecific.Count > 1)
                      {
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loCommSpecific;
                        return;
                      }
                    else
                      {
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        lbSearch = true;
                      }
                  }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                  {
                    lbSearch = true;
                  }
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCommodityTurnOverViewCompleted += new EventHandler<GetCommodityTurnOverViewCompletedEventArgs>(mClient_GetCommodityTurnOverViewCompleted);
                if (SearchRecord == true)
                  {
                    mClient.GetCommodityTurnOverViewAsync(0, lbSearch, SearchRecord, lcOowncode, cCalledFor, cCalledFor);
                  }
                else
                  {
                    mClient.GetCommodityTurnOverViewAsync(null, lbSearch,SearchRecord, lcOowncode, cCalledFor, cCalledFor);
                  }
              }
            catch (Exception exc)
              {
                MessageHelper.Show("01~Error Description : " + exc.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
              }
          }
        /// <summary>
        /// True for Tab on any row except the last while the current column is visible. The key
        /// handler then pushes this row's end into the next row's start.
        /// </summary>
        private bool ShouldChangeNextRowNSTARTQTY(GridControl grid, TableView view, KeyEventArgs e) {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && e.Key == Key.Tab;
        }
        /// <summary>
        /// True only for Tab in the last visible column of the last row. A null current column
        /// returns false before any of its members is read.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e) {
            if (grid.CurrentColumn == null)
                return false;
            return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 && e.Key == Key.Tab;
        }
        /// <summary>
        /// Appends a slab after the focused row, but only while adding or editing and only if the
        /// focused row is complete: its end is not zero, not below its start and not above
        /// MAXLIMITRS, and its rate is above zero. A failed check shows its message and moves focus
        /// to NENDQTY. The new row starts 0.01 above the previous end, so an end of 1000 gives a
        /// start of 1000.01, with zero end and rates and Rs. as every unit.
        /// </summary>
        void CreateRow() {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
              {
                double lcStartQty = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTARTQTY");
                double lcEndQty = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NENDQTY");

                double lcStampRate = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTAMPRATE");
                string lcStampRs = (string)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "CSTAMPINRS");
                
                if (lcEndQty == 0.00)
                  {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                  }
                else if (lcEndQty < lcStartQty)
                   {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                   }
                else if (lcEndQty > MAXLIMITRS)
                  {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.9999");
                    GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                  }
                else if (lcStampRate <= 0.00)
                  {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                  }
                else
                  {
                    // llNewRow tells grVwCommTurnOver_FocusedColumnChanged to skip its empty-end
                    // check once, because the new row's end is still zero.
                    llNewRow = true;
                    loBrowse22.Add(new GetCommodityTurnOverDetails()
                      {
                        NSTARTQTY = lcEndQty + 0.01,
                        NENDQTY = 0.00,
                        NSTAMPRATE = 0.00,
                        CSTAMPINRS = "Rs.",
                        NDELSTAMPRATE = 0.00,
                        CDELSTAMPINRS = "Rs.",
                        NVATRATE = 0.00,
                        CVATINRS = "Rs."
                      });
                    // Editing is committed on both sides of the ItemsSource reassignment, so a
                    // pending cell edit lands in its row before focus moves to the new last row.
                    GrConCommTurnOver.View.CommitEditing();
                    GrConCommTurnOver.ItemsSource = loBrowse22;
                    GrConCommTurnOver.View.CommitEditing();
                    grVwCommTurnOver.MoveLastRow();
                    GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                  }
              }
          }
        /// <summary>
        /// Creates a fresh preview for the given model, builds the document and shows it in a new
        /// tab with a fixed title.
        /// </summary>
        void PrintReport(ReportPreviewModel model)
          {
            documentPreview = new DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
            AddTabItem(documentPreview, string.Format("Commodity TurnOver Charges Master Report"));
          }
        /// <summary>
        /// Replaces mSearchBox with a new window and wires its double-click and Enter to load the
        /// chosen row. It also configures 14 columns whose header, width, type, name, visibility
        /// and summary lists must stay aligned position by position. Data is not loaded here:
        /// callers call GenerateGridColumns next, then BrowseRecords.
        /// </summary>
        void GenerateBrowseWindow(string lcBrExcel) {
            mSearchBox = new MyBrowseWindow();
            mSearchBox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridDoubleClickHandler);
            mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
            mSearchBox.SetTitle("Browse Commodity Specific Charges Master");
            mSearchBox.SetFieldHeader("Charges Code", "Charge Description", "Commodity Code", "Commodity Description", "Levis Applicable", "Description", 
                "Start Range", "End Range", "Charges", "Rs. / %", "Del.Charges", "Rs. / %", "Vat Charges", "Rs. / %");
            mSearchBox.SetColumnWidth("90","180","90","180","100","200","90","90","90","80","90","80","90","80");
            if (lcBrExcel == "Browse")
              {
                mSearchBox.SetDataType("C", "C", "C", "C", "C", "C", "N", "N", "N6", "C", "N", "C", "N", "C");
                mSearchBox.SetFieldName("CSTAMPCODE", "CSTAMPDESC", "CCOMPCODE", "CCOMPNAME", "CLEVISAPPLICABLE", "CDESCRIPTION", "NSTARTQUANTITY", "NENDQUANTITY", "NSTAMPRATE", "CSTAMPINRS", "NDELSTAMPRATE", "CDELSTAMPINRS", "NVATRATE", "CVATINRS");
              }
              
            else
              {
                mSearchBox.SetDataType("C", "C", "C", "C", "C", "C", "N", "N", "N6", "C", "N", "C", "N", "C");
                mSearchBox.SetFieldName("CSTAMPCODE", "CSTAMPDESC", "CCOMPCODE", "CCOMPNAME", "CLEVISAPPLICABLE", "CDESCRIPTION", "NSTARTQUANTITY", "NENDQUANTITY", "NSTAMPRATE", "CSTAMPINRS", "NDELSTAMPRATE", "CDELSTAMPINRS", "NVATRATE", "CVATINRS");
              }
            
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
          }
        /// <summary>
        /// Fetches the browse list. tcCalledFor is both the mode and the userState, so
        /// mClient_GetCommodityTurnOverBrowseCompleted either opens the browse tab (Browse) or
        /// exports to Excel (Excel). Errors raised while starting the call are logged only.
        /// </summary>
        public void BrowseRecords(string tcCalledFor)
          {
            try
              {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCommodityTurnOverBrowseCompleted += new EventHandler<GetCommodityTurnOverBrowseCompletedEventArgs>(mClient_GetCommodityTurnOverBrowseCompleted);
                mClient.GetCommodityTurnOverBrowseAsync("","", tcCalledFor, "", tcCalledFor);
              }
            catch (Exception eX)
              {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eX.Message, eX.StackTrace, MethodBase.GetCurrentMethod().Name);
              }
          }
        /// <summary>
        /// Starts loading the charge codes for the leChargesCode lookup;
        /// mClient_GetCommodityTurnOverExtraDetailCompleted binds them. Only the constructor calls
        /// it.
        /// </summary>
        private void GetBasicDetails()
          {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetCommodityTurnOverExtraDetailCompleted += new EventHandler<GetCommodityTurnOverExtraDetailCompletedEventArgs>(mClient_GetCommodityTurnOverExtraDetailCompleted);
            mClient.GetCommodityTurnOverExtraDetailAsync(null);
          }

        #region Validation & Exit

        /// <summary>
        /// Crud validation hook. It runs MyValidationHelper over the whole control, shows the
        /// validation error and returns false when that check fails.
        /// </summary>
        private bool Validate() {
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }
         private void InfoClick()
            {
                ShowShortcutKeyInfo = true;
            }
        /// <summary>
        /// Resets the header and reseeds the slab grid with one row that starts at 0.01 and ends at
        /// 0. ItemsSource is set to null before loBrowse22 is cleared and reassigned afterwards, so
        /// the grid rebinds to the one-row collection. Column 3 gets a two-item editor, % or Rs.,
        /// for the charge unit. Errors are shown rather than thrown.
        /// </summary>
        public void ClearControls() {
            try {
                leChargesCode.Text = "";
                ctxtCommodityCode.Text = ""; cbLeviesApplicable.Text = ""; ctxtDescription.Text = "";
               
                GrConCommTurnOver.ItemsSource = null;
                loBrowse22.Clear();
                loBrowse22.Add(new GetCommodityTurnOverDetails()
                 {
                   NSTARTQTY = 0.01,
                   NENDQTY = 0.00,
                   NSTAMPRATE = 0.00,
                   CSTAMPINRS = "Rs.",
                   NDELSTAMPRATE = 0.00,
                   CDELSTAMPINRS = "Rs.",
                   NVATRATE = 0.00,
                   CVATINRS = "Rs."
                 });

                 lcList = new List<GetCommodityTurnOverBrokRs>();

                lcList.Add(new GetCommodityTurnOverBrokRs()
                 {
                   STR1 = "%"
                 });
                 lcList.Add(new GetCommodityTurnOverBrokRs()
                 {
                   STR1 = "Rs."
                 });
                 loBrs = new ComboBoxEditSettings();
                 loBrs.ItemsSource = lcList;
                 loBrs.DisplayMember = "STR1";
                 loBrs.ValueMember = "STR1";
                 loBrs.ImmediatePopup = true;
                 loBrs.AutoComplete = true;
                 GrConCommTurnOver.Columns[3].EditSettings = loBrs;

                 GrConCommTurnOver.ItemsSource = loBrowse22;
                 GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
            }
            catch (Exception eX)
              {
                 MessageHelper.Show("01~Error Description : " + eX.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
              }
        }
        #endregion
     
        #region ComboBoxEvents

        private void cbLeviesApplicable_KeyDown(object sender, KeyEventArgs e)
          {
            // Space opens the levy-basis drop-down from the keyboard.
            if (e.Key == Key.Space)
              {
                ((ComboBoxEdit)sender).ShowPopup();
              }
          }

        private void cbLeviesApplicable_PopupOpened(object sender, RoutedEventArgs e) {
            // While the combo is read-only, the popup is closed again as soon as it opens, so the
            // value cannot be changed through the list.
            if (cbLeviesApplicable.IsReadOnly) {
                cbLeviesApplicable.IsPopupOpen = false;
            }
            else {
                cbLeviesApplicable.IsPopupOpen = true;
            }
        }
        #endregion
      
        #region Lookup Events

        /// <summary>
        /// Copies the chosen charge's code into lcChargeCode and its internal description into the
        /// charge name box. The LostFocus handler below performs the same copy. Any exception, such
        /// as a selected item of another type, is logged rather than shown.
        /// </summary>
        private void leChargesCode_PopupClosed(object sender, ClosePopupEventArgs e) {
            try {
                if (leChargesCode.SelectedItem != null) {
                    lcChargeCode = (leChargesCode.SelectedItem as GetCommodityTurnOverExtraDetails).CHARGECODE;
                    ctxtChargesName.Text = (leChargesCode.SelectedItem as GetCommodityTurnOverExtraDetails).INTERNALDESCRIPTION;
                }
            }
            catch (Exception eX) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eX.Message, eX.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

         private void leChargesCode_LostFocus(object sender, RoutedEventArgs e)
          {
            try
              {
                if (leChargesCode.SelectedItem != null)
                 {
                    lcChargeCode = (leChargesCode.SelectedItem as GetCommodityTurnOverExtraDetails).CHARGECODE;
                    ctxtChargesName.Text = (leChargesCode.SelectedItem as GetCommodityTurnOverExtraDetails).INTERNALDESCRIPTION;
                 }
              }
            catch (Exception eX)
              {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eX.Message, eX.StackTrace, MethodBase.GetCurrentMethod().Name);
              }
          }
        /// <summary>
        /// Runs only during Add and only for a non-blank code. It looks up the scrip name and
        /// writes the first match's SEARCHNAME into the commodity name box, or clears the box when
        /// nothing matches.
        /// </summary>
        private void ctxtCommodityCode_LostFocus(object sender, RoutedEventArgs e) {
            
            if (CurrCRUDState == "Inserted" & ctxtCommodityCode.Text.ToString().Trim() != string.Empty) {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetClientScripnNameCompleted += (src, ex) =>
                {
                     mListContainer = null;
                     mSearchBox.GridControl.ShowLoadingPanel = false;
                     if (DeCompressor.ErrorHandle(ex.Error,"",null, "") && DeCompressor.Execute(ex.Result, out mListContainer, true, "", ""))
                      {
                        loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(mListContainer[0].ListItem, "");
                        if (loClientScripName.Count() > 0) {
                            ctxtCommodityName.Text = loClientScripName[0].SEARCHNAME;
                        }
                        else
                          {
                            ctxtCommodityName.Text = "";
                          }
                      }
                };
                mClient.GetClientScripnNameAsync("SCRIP", ctxtCommodityCode.Text, null);
            }
        }

        /// <summary>
        /// Works in Add mode only. Because the outer test already requires Inserted, both
        /// conditionals clear their field before the scrip search opens modally. The pick comes
        /// back through mClientSearch_SearchDone.
        /// </summary>
        private void ctxtCommodityCode_DefaultButtonClick(object sender, RoutedEventArgs e) {
            if (CurrCRUDState.ToString() == "Inserted") {
                ctxtCommodityCode.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtCommodityCode.Text;
                ctxtCommodityName.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtCommodityName.Text;

                mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
                mClientSearch.Title = "Account Search";
                ScripGridColumnGenerator();
                mClientSearch.ShowDialog();
            }
        }

              

         /// <summary>
         /// Turns the clicked filter button's caption into an extra SQL condition and requests
         /// matching scrips with userState Button. All, or a button with no content, adds no
         /// condition. 0-9 keeps names whose first character code is below 65 or above 90, that is,
         /// outside A to Z. Any other caption becomes a prefix match with single quotes doubled, so
         /// B gives And Company.fibsacct like 'B%'. Confirm makes no request.
         /// </summary>
         private void mClientSearch_RadioButtonChecked(object sender, EventArgs e) {
            mClient = ServiceFactory.CreateMasterClient();
            mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
            ScripGridColumnGenerator();
            tcSubString = string.Empty;
            lcFilter = string.Empty;
            if (((ContentControl)sender).Content != null)
              {
                lcFilter = ((ContentControl)sender).Content.ToString();
              }
            else
              {
                lcFilter = "All";
              }
            if (lcFilter != "Refresh" && lcFilter != "Confirm") {
                if (lcFilter == "All") tcSubString = "";
                else if (lcFilter == "0-9") tcSubString = "And (ascii(substr(Company.fibsacct, 1,1)) < 65 or ascii(substr(Company.fibsacct, 1,1)) > 90)";
                else tcSubString = "And Company.fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                
                // Service Call for Commodity Browse
                mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.getClientScripCompanyAsync(tcSubString, "", "Button");
                mClientSearch.GridControl.ShowLoadingPanel = true;
            }
            // Refresh requests the list again. tcSubString was cleared above, so the reload has no
            // letter filter.
            if (lcFilter == "Refresh") {
                if (lcFilter == "All") tcSubString = "";
                // Service Call for Commodity Browse
                mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.getClientScripCompanyAsync(tcSubString, "", "Button");
                mClientSearch.GridControl.ShowLoadingPanel = true;
            }
        }

         /// <summary>
         /// Removing and then re-adding SearchDone leaves one subscription when there was one
         /// before. The radio handler stays detached until the next default-button click adds it
         /// again.
         /// </summary>
         void mClientSearch_Closed(object sender, EventArgs e)
          {
            mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
          }
    #endregion

        #region GridEvents
         private void mClientSearch_SearchDone(bool completedWork)
          {
            // Acts only when the search completed. It copies the selected scrip's OOWNCODE and
            // FIBSACCT into the commodity code and name, then detaches the filter handler and
            // hides the window. A null selection leaves both fields as they were.
            if (completedWork == true)
              {
                GetClientScripCompany Items = mClientSearch.TableView.DataControl.SelectedItem as GetClientScripCompany;
                if (Items != null)
                  {
                    ctxtCommodityCode.Text = Items.OOWNCODE;
                    ctxtCommodityName.Text = Items.FIBSACCT;
                  }
                mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                mClientSearch.Hide();
              }
          }
         /// <summary>
         /// Drives slab entry from the keyboard while adding or editing, and only when the view
         /// reports no validation error. Tab out of the last column of the last row appends a row
         /// through CreateRow, unless that row already ends at MAXLIMITRS. Tab on an earlier row
         /// either trims the grid or pushes this row's end into the next row's start.
         /// </summary>
         private void GrConCommTurnOver_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
          {
            TableView view = sender as TableView;
            GridControl grid = view.Grid;
            
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
              {
                double lcStartQty = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTARTQTY");
                double lcEndQty = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NENDQTY");
                // A row ending at MAXLIMITRS is the final slab, so no row is added after it.
                if (lcEndQty != MAXLIMITRS) {
                    CreateRow();
                    view.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }
              }
            else
              {
                 if (ShouldChangeNextRowNSTARTQTY(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
                  {
                    GrConCommTurnOver.View.CommitEditing();
                    double lcStartQty = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTARTQTY");
                    double lcEndQty = 0.00;
                    if (e.KeyEventArgs.Key == Key.Return || e.KeyEventArgs.Key == Key.Tab)
                      {
                        lcEndQty = double.Parse(GrConCommTurnOver.GetFocusedRowCellValue("NENDQTY").ToString());
                        // Setting an earlier row's end to MAXLIMITRS makes it the last slab. Focus
                        // moves down one row, every row from there to the end is collected and
                        // removed from loBrowse22, and the grid refreshes and returns to the first
                        // row.
                        if (lcEndQty == MAXLIMITRS)
                          {
                            GrConCommTurnOver.View.CommitEditing();
                            grVwCommTurnOver.MoveNextRow();
                            // Rows are gathered into a separate list first, because removing them
                            // from loBrowse22 while still reading the grid by handle would shift
                            // the handles being read.
                            ObservableCollection<GetCommodityTurnOverDetails> selectionList = new ObservableCollection<GetCommodityTurnOverDetails>();
                            int lnRow = GrConCommTurnOver.VisibleRowCount - 1;
                            for (int i = grVwCommTurnOver.FocusedRowHandle; i <= lnRow; i++)
                              {
                                selectionList.Add(GrConCommTurnOver.GetRow(i) as GetCommodityTurnOverDetails);
                              }
                            foreach (GetCommodityTurnOverDetails list in selectionList)
                            {
                              bool lb = loBrowse22.Remove(list);
                            }
                            GrConCommTurnOver.RefreshData();
                            grVwCommTurnOver.MoveFirstRow();
                          }
                        else
                          {
                            // Otherwise the next row's start becomes this end plus 0.0001, so an
                            // end of 500 gives 500.0001. Focus then returns to this row and
                            // advances one cell.
                            GrConCommTurnOver.View.CommitEditing();
                            grVwCommTurnOver.MoveNextRow();
                            GrConCommTurnOver.SetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTARTQTY", lcEndQty + 0.0001);
                            grVwCommTurnOver.MovePrevRow();
                            grVwCommTurnOver.MoveNextCell();
                          }
                      }
                    return;
                  }
              }
          }

        /// <summary>
        /// Committing as soon as the NENDQTY editor closes puts the typed end into the row before
        /// the key and focus handlers read it through GetCellValue.
        /// </summary>
        private void grVwCommTurnOver_HiddenEditor(object sender, EditorEventArgs e) {
            if (e.Column.FieldName != "NENDQTY") return;
            GrConCommTurnOver.View.CommitEditing();
        }
        private void grVwCommTurnOver_ShowingEditor(object sender, ShowingEditorEventArgs e) {
            // Start quantities are derived from the previous row's end, so their editor is never
            // opened. Negative row handles are skipped before the column is checked.
            if (e.RowHandle < 0) return;
            if (e.Column.FieldName == "NSTARTQTY") {
                e.Cancel = true;
            }
        }
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e) {
            // The first row starts the slab chain at 0.01 and cannot be deleted. Any other focused
            // row is removed, but only while adding or editing.
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
              {
                if (grVwCommTurnOver.FocusedRowHandle == 0)
                  {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                  }
                else
                  {
                    grVwCommTurnOver.DeleteRow(grVwCommTurnOver.FocusedRowHandle);
                  }
              }
        }
        /// <summary>
        /// Context-menu add with the same completeness checks as CreateRow. It appends a blank row,
        /// rebinds, moves to the new last row and then writes that row's start as the focused row's
        /// end plus 0.01, so 1000 gives 1000.01. The row always goes to the end of the grid, even
        /// when an earlier row was focused.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
          {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
              {
                double lcStartQty = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTARTQTY");
                double lcEndQty = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NENDQTY");

                double lcStampRate = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTAMPRATE");
                string lcStampRs = (string)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "CSTAMPINRS");
                
                if (lcEndQty == 0.00)
                  {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                  }
                else if (lcEndQty < lcStartQty)
                   {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                   }
                else if (lcEndQty > MAXLIMITRS)
                  {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 99999");
                    GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                  }
                else if (lcStampRate <= 0.00)
                  {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                  }
                else
                  {
                    loBrowse22.Add(new GetCommodityTurnOverDetails()
                      {
                        NSTARTQTY = 0.01,
                        NENDQTY = 0.00,
                        NSTAMPRATE = 0.00,
                        CSTAMPINRS = "Rs.",
                        NDELSTAMPRATE = 0.00,
                        CDELSTAMPINRS = "Rs.",
                        NVATRATE = 0.00,
                        CVATINRS = "Rs."
                      });
                    GrConCommTurnOver.ItemsSource = loBrowse22;
                    GrConCommTurnOver.View.CommitEditing();
                    grVwCommTurnOver.MoveLastRow();
                    GrConCommTurnOver.SetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTARTQTY", lcEndQty + 0.01);
                    GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                  }
              }
          }
        /// <summary>
        /// When focus leaves NENDQTY during Add or Edit, a value of zero or less pulls focus back
        /// with a message. The exception is a row that CreateRow just appended, flagged by
        /// llNewRow. The flag is cleared after the first such move, so the check applies again from
        /// then on.
        /// </summary>
        private void grVwCommTurnOver_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e) {
            if (CurrCRUDState == "Inserted"| CurrCRUDState == "Updated")
              {
                if (e.OldColumn != null && e.OldColumn.FieldName == "NENDQTY")
                  {
                    if (!llNewRow)
                      {
                        if ((double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NENDQTY") <= 0.00)
                          {
                            GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                            MessageHelper.Show("End Rate Cannot be Left Empty");
                          }
                      }
                    llNewRow = false;
                  }
              } 
        }
        /// <summary>
        /// Reacts only to edits in a column whose field name is Opposrs, and only during Add or
        /// Edit. It repeats the completeness checks with 99999 as the upper bound, then appends a
        /// row starting at the end plus 0.01 unless the end equals 99999. Edits in any other column
        /// do nothing here.
        /// </summary>
        private void grVwCommTurnOver_CellValueChanged(object sender, CellValueChangedEventArgs e) {
            string lcColumn = e.Column.FieldName;
            if (lcColumn == "Opposrs")
              {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                  {
                    double lcStartQty = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTARTQTY");
                    double lcEndQty = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NENDQTY");
                    double lcStampRate = (double)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTAMPRATE");
                    string lcStampRs = (string)GrConCommTurnOver.GetCellValue(grVwCommTurnOver.FocusedRowHandle, "CSTAMPINRS");
                    if (lcEndQty == 0.00)
                      {
                        MessageHelper.Show("End Slab Rate Cannot be Zero");
                        GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                      }
                    else if (lcEndQty < lcStartQty)
                      {
                        MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                        GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                      }
                    else if (lcEndQty > 99999)
                      {
                        MessageHelper.Show("End Slab Rate Cannot be Greater than 99999");
                        GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                      }
                    else if (lcStampRate <= 0.00)
                      {
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                        GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["Brokrate"];
                      }
                    else
                      {
                        if (lcEndQty != 99999)
                          {
                            loBrowse22.Add(new GetCommodityTurnOverDetails()
                              {
                                NSTARTQTY = 0.01,
                                NENDQTY = 0.00,
                                NSTAMPRATE = 0.00,
                                CSTAMPINRS = "Rs.",
                                NDELSTAMPRATE = 0.00,
                                CDELSTAMPINRS = "Rs.",
                                NVATRATE = 0.00,
                                CVATINRS = "Rs."
                              });
                            GrConCommTurnOver.ItemsSource = loBrowse22;
                            GrConCommTurnOver.View.CommitEditing();
                            grVwCommTurnOver.MoveLastRow();
                            GrConCommTurnOver.SetCellValue(grVwCommTurnOver.FocusedRowHandle, "NSTARTQTY", lcEndQty + 0.01);
                            GrConCommTurnOver.CurrentColumn = GrConCommTurnOver.Columns["NENDQTY"];
                          }
                      }
                  }
              }
        }
       
        /// <summary>
        /// Completes a search pick. It fills the header from the selected row and reloads that
        /// record's slabs using its CHARGECODE|CCOMPCODE key. It then swaps the search lookup back
        /// for the normal charge-code box and moves the pager to the row's NROWNUMBER, while
        /// ln_RecNo takes the list index.
        /// </summary>
        private void lkpCommodityTurnOverCode_PopupClosed(object sender, ClosePopupEventArgs e) {
            try {
                if (lsChargesCode.SelectedItem == null) return;
                var lcBrokCode = (lsChargesCode.SelectedItem as GetCommodityTurnOver).CHARGECODE + "|" + (lsChargesCode.SelectedItem as GetCommodityTurnOver).CCOMPCODE;
                leChargesCode.Text = (lsChargesCode.SelectedItem as GetCommodityTurnOver).CHARGECODE;
                ctxtChargesName.Text = (lsChargesCode.SelectedItem as GetCommodityTurnOver).CDESCRIPTION;
                ctxtCommodityCode.Text = (lsChargesCode.SelectedItem as GetCommodityTurnOver).CCOMPCODE;
                ctxtCommodityName.Text = (lsChargesCode.SelectedItem as GetCommodityTurnOver).CCOMPNAME;
                cbLeviesApplicable.Text = (lsChargesCode.SelectedItem as GetCommodityTurnOver).CCHARGEON;
                ctxtDescription.Text = (lsChargesCode.SelectedItem as GetCommodityTurnOver).CDESCRIPTION;
                FillRecords("Search", true, lcBrokCode);

                lsChargesCode.Visibility = Visibility.Hidden;
                leChargesCode.Visibility = Visibility.Visible;

                int lnIndex = lsChargesCode.SelectedIndex;
                ln_RecNo = lnIndex;
                CurrentRecordNumber = (lsChargesCode.SelectedItem as GetCommodityTurnOver).NROWNUMBER;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                myPager._CurrRec = (int)CurrentRecordNumber;
            }
            catch (Exception ex) {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion

         #region PagerEvent
         private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
           {
             // Each pager move fetches the record at the new position through FetchingRecord.
             ln_RecNo = e.NewValue;
             FetchingRecord(ln_RecNo);
           }
         #endregion
        #region Print Events

        /// <summary>
        /// Builds the browse window without opening it as a tab, generates its columns and requests
        /// the list with userState Excel. The export itself happens in
        /// mClient_GetCommodityTurnOverBrowseCompleted, which closes the window afterwards.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e) {
            try {
                GenerateBrowseWindow("Excel");
                mSearchBox.GenerateGridColumns();
                BrowseRecords("Excel");
            }
            catch (Exception ex) {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Prepares the report options dialog. When the control loads, PDF and e-mail output are
        /// removed from its list; output index 2 and the file name COMSTAMP are preset, and only
        /// the brokerage-code range group stays visible. The dialog is shown only after the view
        /// call returns the code list for both range combos, each bound to CSTAMPCODE and starting
        /// at the first code. If that reply fails, the dialog never opens.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e) {
            bool lbSearch = true;
            bool lbFrom = false;
            string lcCalledFor = "Print";
            usrReporCommSpecific = new BillPrintOption(" ");
            usrReporCommSpecific.Loaded += (Src, ex) => { usrReporCommSpecific.ccboOutput.ItemsSource = (usrReporCommSpecific.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList(); };
            usrReporCommSpecific.OkClickEvent += new EventHandler(usrReportCommSpecific_OkClickEvent);
            dxWindow = new BaseDXWindow() { Top = 0, Left = 0, KeepPosition = false, 
            AnimationType = WindowAnimationType.SlideAndFade,
                Title = "Commodity TurnOver Charges Master Report", 
                Content = usrReporCommSpecific,
               _CurrActionControl = usrReporCommSpecific.navPrintOk 
            };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            usrReporCommSpecific.ccboOutput.SelectedIndex = 2;
            usrReporCommSpecific.ctxtFilename.Text = "COMSTAMP";
            usrReporCommSpecific.lytGrpClient.Visibility = Visibility.Visible;
            usrReporCommSpecific.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
            usrReporCommSpecific.lytItemEntAcc.Visibility = Visibility.Visible;
            usrReporCommSpecific.lytItemEntAcc.Label = " Entire Brokerage Code";
            usrReporCommSpecific.lytitmBrokageA.Visibility = Visibility.Visible;
            usrReporCommSpecific.lytitmBrokageB.Visibility = Visibility.Visible;
            usrReporCommSpecific.cboBrokA.Visibility = Visibility.Visible;
            usrReporCommSpecific.cboBrokB.Visibility = Visibility.Visible;
            usrReporCommSpecific.lytItemClientAlpha.Visibility = Visibility.Hidden;
            usrReporCommSpecific.lytAlphaFrom.Visibility = Visibility.Hidden;
            usrReporCommSpecific.lytAlphaTo.Visibility = Visibility.Hidden;
            usrReporCommSpecific.layoutItem12.Visibility = Visibility.Hidden;
            usrReporCommSpecific.lytClientRange.Visibility = Visibility.Hidden;
            usrReporCommSpecific.lytClientUds.Visibility = Visibility.Hidden;
            usrReporCommSpecific.ctxtUdsSel.Visibility = Visibility.Hidden;
            usrReporCommSpecific.lytAccountFrom.Visibility = Visibility.Hidden;
            usrReporCommSpecific.lytAccountTo.Visibility = Visibility.Hidden;
            usrReporCommSpecific.lytGrpCompany.Visibility = Visibility.Hidden;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetCommodityTurnOverViewCompleted += (src, ex) =>
            {
                List<ListContainer> lists = null;
                if (DeCompressor.ErrorHandle(ex.Error,"",null, "") && DeCompressor.Execute(ex.Result, out lists, true, "", ""))
                  {
                    usrReporCommSpecific.cboBrokA.ItemsSource = DeCompressor.Execute<List<GetCommodityTurnOver>>(lists[0].ListItem, "");
                    usrReporCommSpecific.cboBrokB.ItemsSource = DeCompressor.Execute<List<GetCommodityTurnOver>>(lists[0].ListItem, "");
                    usrReporCommSpecific.cboBrokA.ValueMember = "CSTAMPCODE";
                    usrReporCommSpecific.cboBrokA.DisplayMember = "CSTAMPCODE";
                    usrReporCommSpecific.cboBrokB.ValueMember = "CSTAMPCODE";
                    usrReporCommSpecific.cboBrokB.DisplayMember = "CSTAMPCODE";
                    usrReporCommSpecific.cboBrokA.SelectedIndex = 0;
                    usrReporCommSpecific.cboBrokB.SelectedIndex = 0;
                    dxWindow.ShowDialog();
                  }
            };
            mClient.GetCommodityTurnOverViewAsync(null,lbSearch,lbFrom,"",lcCalledFor, null);
          }

        private void dxBillPrint_Opened(object sender, EventArgs e) {
            // Focuses the output combo through DelayedExecute, so the request runs after the
            // current UI work has finished.
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () => {
                usrReporCommSpecific.ccboOutput.Focus();
            });
        }

        private void dxBillPrint_Closed(object sender, EventArgs e) {
            // Dropping the reference lets the next print request build a new window.
            dxWindow = null;
        }
        /// <summary>
        /// The sender is the options object, stored for Function_chkCriteria. Both range codes are
        /// required unless the entire-code box is ticked. Otherwise the dialog closes and the
        /// output index maps to a mode name: 0 Printer, 1 File, 2 Window Preview, 3 Dos Preview,
        /// and any other index an empty string.
        /// </summary>
        void usrReportCommSpecific_OkClickEvent(object sender, EventArgs e) {
            lcMainString = string.Empty;
            lcOrderBy = string.Empty;
            lcUDS_String = string.Empty;

            _PrintOptionsSC = (PrintOptionsSC)sender;
            if (usrReporCommSpecific.chkEntAcc.IsChecked == false && (usrReporCommSpecific.cboBrokA.Text.Trim() == string.Empty | usrReporCommSpecific.cboBrokB.Text.Trim() == string.Empty)) {
                MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
            }
            else {
                dxWindow.Content = null;
                dxWindow.Close();
                _PrintOptionsSC.PrintOption = (_PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "");

                if (_PrintOptionsSC.PrintOption != null)
                    Function_chkCriteria();
                else
                    MessageHelper.Show("Output Type not Selected");
            }
        }
        /// <summary>
        /// Sends the report request. With a range, the filter is From|To, so codes A01 and B09 give
        /// A01|B09; with the entire-code box ticked it stays empty. The number of copies comes from
        /// the options only for Printer and File, otherwise it is 1. The mode name is passed as
        /// userState so the completion handler knows how to output the result.
        /// </summary>
        public  void Function_chkCriteria() {
            IsLoading = true;
            lcFilterCriteria = string.Empty;
           
            int lcNoOfCopies;
            if (usrReporCommSpecific.chkEntAcc.IsChecked == false && usrReporCommSpecific.cboBrokA.Text.Trim() != string.Empty && usrReporCommSpecific.cboBrokB.Text.Trim() != string.Empty) {
                lcFilterCriteria = usrReporCommSpecific.cboBrokA.Text + "|" + usrReporCommSpecific.cboBrokB.Text;
            }
            lcNoOfCopies = _PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
            lcSubString = usrReporCommSpecific.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise";
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosCommodityTurnOverCompleted += new EventHandler<GetDosCommodityTurnOverCompletedEventArgs>(mDos_GetDosCommodityTurnOverCompleted);
            mDos.GetDosCommodityTurnOverAsync(lcFilterCriteria, _PrintOptionsSC.cFileName, lcNoOfCopies, _PrintOptionsSC.OutputIndex ,lcSubString, "", _PrintOptionsSC.PrintOption);
        }
       #endregion

        #region CRUD Events


        /// <summary>
        /// Starts an insert. Removing then adding each ItemClick handler keeps a single
        /// subscription across repeated Adds. The context items join the row menu and the pager is
        /// disabled during the insert. ClearControls then seeds the first slab before editing is
        /// unlocked and focus moves to the charge code.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
          {
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            grVwCommTurnOver.RowCellMenuCustomizations.Add(addRowItem);
            grVwCommTurnOver.RowCellMenuCustomizations.Add(deleteRowItem);
            myPager.IsEnabled = false;
            ClearControls();
            leChargesCode.IsEnabled = true;
            EnableDisableControls(false);
            leChargesCode.IsEnabled = true;
            ctxtCommodityCode.IsEnabled = true;
            leChargesCode.Focus();
          }


        /// <summary>
        /// Editing needs a loaded record, shown by a non-null LayoutRoot.DataContext; without one,
        /// a message is shown, the transaction is committed and focus returns to the charge code.
        /// With a record, the unit combo is rebuilt on column 3 and the charge code and commodity
        /// fields are disabled. Only the levy basis, the description and the slabs can then change,
        /// and focus moves to the levy basis.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
          {
            if ((LayoutRoot).DataContext == null)
              {
                ErrorWindow.Result lResult = MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
                
                crud.CommitTransaction();
                leChargesCode.Focus();
                
              }
            else
              {
                addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
                deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
                deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
                grVwCommTurnOver.RowCellMenuCustomizations.Add(addRowItem);
                grVwCommTurnOver.RowCellMenuCustomizations.Add(deleteRowItem);
                loBrs = new ComboBoxEditSettings();
                lcList = new List<GetCommodityTurnOverBrokRs>();
                lcList.Add(new GetCommodityTurnOverBrokRs()
                  {
                    STR1 = "%"
                  });
                lcList.Add(new GetCommodityTurnOverBrokRs()
                  {
                    STR1 = "Rs."
                  });
                loBrs.ImmediatePopup = true;
                loBrs.AutoComplete = true;
                loBrs.ItemsSource = lcList;
                loBrs.DisplayMember = "STR1";
                loBrs.ValueMember = "STR1";
                GrConCommTurnOver.Columns[3].EditSettings = loBrs;
                myPager.IsEnabled = false;
                leChargesCode.IsEnabled = false;
                ctxtChargesName.IsEnabled = false;
                ctxtCommodityCode.IsEnabled = false;
                ctxtCommodityName.IsEnabled = false;
                EnableDisableControls(false);
                cbLeviesApplicable.Focus();  
              }
             
          }
        /// <summary>
        /// With a loaded record, this sends Assign() with state Deleted, so the action letter is D.
        /// The slab string is not rebuilt here; lcBrokdetail holds whatever the last
        /// ValidateControls call produced.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
          {
            if ((LayoutRoot).DataContext == null)
              {
                ErrorWindow.Result lResult = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                leChargesCode.Focus();
              }
            else
              {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCommodityTurnOverUpdateCompleted += new EventHandler<GetCommodityTurnOverUpdateCompletedEventArgs>(mClient_GetCommodityTurnOverUpdateCompleted);
                mClient.GetCommodityTurnOverUpdateAsync(Assign(),Convert.ToString(CurrCRUDState),null);
              }
          }
        /// <summary>
        /// Swaps the normal charge-code box for the search lookup, seeds it with the current code
        /// and asks FillRecords for the Search list. Picking an entry continues in
        /// lkpCommodityTurnOverCode_PopupClosed.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
          {
            if ((LayoutRoot).DataContext == null)
              {
                ErrorWindow.Result lResult = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                leChargesCode.Focus();
                 
              }
            else
              {
                EnableDisableControls(true);
                leChargesCode.Visibility = Visibility.Hidden;
                lsChargesCode.Visibility = Visibility.Visible;
                lsChargesCode.Text = leChargesCode.Text;
                FillRecords("Search", false, "");
              }
          }

        /// <summary>
        /// Opens the browse flow with the loading panel on. The reply to BrowseRecords fills the
        /// grid and adds it as a tab, and a double-click or Enter there loads the chosen record.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
          {
            if ((LayoutRoot).DataContext == null)
              {
                ErrorWindow.Result lResult = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                leChargesCode.Focus();
              }
            else
              {
                IsLoading = true;
                mSearchBox = new MyBrowseWindow();
                mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                mSearchBox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridDoubleClickHandler);

                GenerateBrowseWindow("Browse");
                mSearchBox.GenerateGridColumns();
                mSearchBox.GridControl.ShowLoadingPanel = true;
                BrowseRecords("Browse");
              }
          }
        /// <summary>
        /// Double-click and Enter both load the current browse row through the overload below. A
        /// current item of another type arrives as null, and nothing is loaded.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(object sender, RowDoubleClickEventArgs e) {
            mSearchBox_GridDoubleClickHandler(0, mSearchBox.GridControl.CurrentItem as GetCommodityTurnOverBrowse);
        }

        void mSearchBox_GridEnterClicked(object sender, KeyEventArgs e) {
            mSearchBox_GridDoubleClickHandler(0, mSearchBox.GridControl.CurrentItem as GetCommodityTurnOverBrowse);
        }
         private void btnRfrsh_Click(object sender, BasicButtonArgs e) {
            FillRecords("Normal", false, "");
        }

        private void btnSave_Click(object sender, BasicButtonArgs e)
          {
            // Validation also builds lcBrokdetail, so it has to run before Assign. The state sent
            // is the one Add or Edit stored.
            if (ValidateControls())
              {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCommodityTurnOverUpdateCompleted += new EventHandler<GetCommodityTurnOverUpdateCompletedEventArgs>(mClient_GetCommodityTurnOverUpdateCompleted);
                mClient.GetCommodityTurnOverUpdateAsync(Assign(), Convert.ToString(CurrCRUDState),null);
              }
          }
         
         #endregion
        
         #region MasterEvents

        /// <summary>
        /// Loads the record picked in the browse window by its CSTAMPCODE|CCOMPCODE key. It uses a
        /// view call with userState Search, handled by the lambda below rather than by the shared
        /// handler. A null row produces an empty key, and no call is made.
        /// </summary>
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo, GetCommodityTurnOverBrowse getCommodityTurnoverBrwse= null) {
            int SelectRecord;
            TabControl.SelectedIndex = 0; SelectRecord = 0;
            string lcBrokCode = string.Empty;
            if (getCommodityTurnoverBrwse != null)
            lcBrokCode = Convert.ToString(getCommodityTurnoverBrwse.CSTAMPCODE) + "|" + Convert.ToString(getCommodityTurnoverBrwse.CCOMPCODE);
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetCommodityTurnOverViewCompleted += (src, e) =>
            {
                mListContainer = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                // The reply holds three lists: 0 is the headers, 1 the slab rows, 2 the percentage
                // cap. The first header becomes the form's DataContext. The slabs are copied into
                // a new ObservableCollection assigned to loBrowse22, so later row additions reach
                // the grid.
                if (DeCompressor.ErrorHandle(e.Error,"",null,"") &&  DeCompressor.Execute(e.Result, out mListContainer, true, "", ""))
                  {
                    loMaxBrokAllowed =DeCompressor.Execute<List<GetCommodityTurnOverMaxBrokAllowed>>(mListContainer[2].ListItem, "");
                    loCommSpecific = DeCompressor.Execute<List<GetCommodityTurnOver>>(mListContainer[0].ListItem, "");
                    if (e.UserState.Equals("Search")) {
                        if (loCommSpecific != null && loCommSpecific.Count > 0) {
                            LayoutRoot.DataContext = loCommSpecific[0];
                            SelectRecord = loCommSpecific[0].NROWNUMBER;
                            CurrentRecordNumber = loCommSpecific[0].NROWNUMBER;
                            myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                            GrConCommTurnOver.ItemsSource = DeCompressor.Execute<List<GetCommodityTurnOverDetails>>(mListContainer[1].ListItem, "");
                            loBrowseData = DeCompressor.Execute<List<GetCommodityTurnOverDetails>>(mListContainer[1].ListItem, "");
                            var loTaxBrowse1 = new ObservableCollection<GetCommodityTurnOverDetails>(loBrowseData);
                            loBrowse22 = loTaxBrowse1;
                            GrConCommTurnOver.ItemsSource = loBrowse22;
                            ln_RecNo = SelectRecord;
                            TabControl.SelectedIndex = 0;
                        }
                    }
                  }
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            };
            if (lcBrokCode != string.Empty)
              {
                mClient.GetCommodityTurnOverViewAsync(0, false, true, lcBrokCode, "", "Search");
              }
        }
        
        #endregion MasterEvents
       #region UserControl Events
        /// <summary>
        /// Raised when user control is loaded
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e) {
            // Assign sends the firm number read here, so saves depend on this control having
            // loaded.
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }
       #endregion
       #region ServiceCalls

        /// <summary>
        /// Shared handler for view calls. It detaches itself from mClient, unpacks the three lists
        /// and branches on userState. Every state except Search records the total count, and Normal
        /// also resets the pager. Browse and Excel feed the header list to the browse grid, and
        /// Search fills the search lookup and the slab grid. Any other state, such as Normal or
        /// Fetching, binds the first header and its slabs to the form.
        /// </summary>
        private void mClient_GetCommodityTurnOverViewCompleted(object sender, GetCommodityTurnOverViewCompletedEventArgs e) {
            mClient.GetCommodityTurnOverViewCompleted -= new EventHandler<GetCommodityTurnOverViewCompletedEventArgs>(mClient_GetCommodityTurnOverViewCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error,"",null,"") && DeCompressor.Execute(e.Result, out mListContainer, true, "", ""))
              {
                // Applies the role buttons returned with the reply to the crud bar.
                Helper.RoleButton(crud, e.RoleButton);
                loMaxBrokAllowed = DeCompressor.Execute<List<GetCommodityTurnOverMaxBrokAllowed>>(mListContainer[2].ListItem, "");
                loCommSpecific = DeCompressor.Execute<List<GetCommodityTurnOver>>(mListContainer[0].ListItem, "");
                if (!e.UserState.Equals("Search"))
                {
                  if (loCommSpecific.Count > 0) ln_MaxRecNo = e.vCount;
                  if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                }
                // The cap is read from the first entry of list 2 on every reply; ValidateControls
                // compares % rates against it.
                lnMaxBrokAllowed = Convert.ToDouble(loMaxBrokAllowed[0].MAXBROKALLOWED);
                if (e.UserState.Equals("Browse")) {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loCommSpecific;
                }
                else if (e.UserState.Equals("Excel")) {
                    mSearchBox.GridControl.ItemsSource = loCommSpecific;
                }
                else if (e.UserState.Equals("Search")) {
                    lsChargesCode.ItemsSource = DeCompressor.Execute<List<GetCommodityTurnOver>>(mListContainer[0].ListItem, "");
                    lsChargesCode.PopupWidth = 660;
                    lsChargesCode.PopupHeight = 440;
                    GrConCommTurnOver.ItemsSource = DeCompressor.Execute<List<GetCommodityTurnOverDetails>>(mListContainer[1].ListItem, "");
                    lsChargesCode.Focus();
                }
                else {
                    if (loCommSpecific.Count > 0) {
                        IsLoading = false;
                        LayoutRoot.DataContext = loCommSpecific[0];
                        loBrowseData = DeCompressor.Execute<List<GetCommodityTurnOverDetails>>(mListContainer[1].ListItem, "");
                        var loTaxBrowse1 = new ObservableCollection<GetCommodityTurnOverDetails>(loBrowseData);
                        loBrowse22 = loTaxBrowse1;
                        GrConCommTurnOver.ItemsSource = loBrowse22;
                    }
                    else {
                        // An empty header list leaves the form as it was and only shows the
                        // message.
                        MessageHelper.Show("No Detail Found.", "No Data", MsgBoxBtnType.Ok);
                    }
                }
              }
            // The loading indicators are cleared whether or not the reply unpacked.
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
          }
        /// <summary>
        /// On error, the transaction is cancelled and the pager is enabled again. On success, the
        /// message uses the state word, for example Record Updated Successfully, and the row-menu
        /// items are removed. A delete reloads the first record, and then the form is locked and
        /// the transaction committed.
        /// </summary>
        private void mClient_GetCommodityTurnOverUpdateCompleted(object sender, GetCommodityTurnOverUpdateCompletedEventArgs e) {
            mClient.GetCommodityTurnOverUpdateCompleted -= new EventHandler<GetCommodityTurnOverUpdateCompletedEventArgs>(mClient_GetCommodityTurnOverUpdateCompleted);
            if (e.Error != null) {
                IsLoading = false;
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
            }
            else {
                IsLoading = false;
                MessageHelper.Show("Record " + CurrCRUDState + " Successfully",(CurrCRUDState + " Successfully"),MsgBoxBtnType.Ok);
                grVwCommTurnOver.RowCellMenuCustomizations.Remove(addRowItem);
                grVwCommTurnOver.RowCellMenuCustomizations.Remove(deleteRowItem);
                
                if (CurrCRUDState.ToString() == "Deleted")
                  {
                    FillRecords("Normal",false,"");
                  }
                leChargesCode.IsEnabled = false;
                EnableDisableControls(true);
                myPager.IsEnabled = true;
                crud.CommitTransaction();
              }
          }

        /// <summary>
        /// Builds the same range filter as Function_chkCriteria, then outputs according to the mode
        /// name passed as userState. Window Preview unzips the XML, sets the report's year,
        /// company, filter, order and XML-file parameters, and opens the report through
        /// ReportModel; the XML name is the zip name without .zip. Dos Preview, File and Printer
        /// pass the zip to PrintFactory with modes 4, 2 and 1.
        /// </summary>
        private void mDos_GetDosCommodityTurnOverCompleted(object sender, GetDosCommodityTurnOverCompletedEventArgs e) {
            IsLoading = false;
            mDos.GetDosCommodityTurnOverCompleted -= new EventHandler<GetDosCommodityTurnOverCompletedEventArgs>(mDos_GetDosCommodityTurnOverCompleted);
            string lcFilterString = string.Empty;
            int lcprintmode;
            FenraTo.Web.Reports.CommoditySpecific objrep;

            if (usrReporCommSpecific.chkEntAcc.IsChecked == false && usrReporCommSpecific.cboBrokA.Text.Trim() != string.Empty && usrReporCommSpecific.cboBrokB.Text.Trim() != string.Empty)
              {
                lcFilterString = usrReporCommSpecific.cboBrokA.Text + "|" + usrReporCommSpecific.cboBrokB.Text;
              }
            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error, "", null, "")) {
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                objrep = new FenraTo.Web.Reports.CommoditySpecific();
                objrep.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                objrep.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                objrep.Parameters["pcTelnoFen"].Visible = false;
                objrep.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                objrep.Parameters["pcCompanyAdd"].Visible = false;
                objrep.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                objrep.Parameters["pcCompanyAdd1"].Visible = false;
                objrep.Parameters["lcFilterString"].Value = lcFilterString;
                objrep.Parameters["pcOrderBy"].Value = (usrReporCommSpecific.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise");
                objrep.Parameters["IMXMLFile"].Value = (e.Result.ZipName).Replace(".zip", "");
                new ReportModel(objrep, this, null, true);
            }
            else if (e.UserState.Equals("Dos Preview") || e.UserState.Equals("File") || e.UserState.Equals("Printer")) {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                  {
                    lcprintmode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcprintmode, null, true);
                  }
            }
        }

        /// <summary>
        /// Binds the browse list to both the grid and the window, then either opens it as a tab
        /// (Browse) or exports it (Excel).
        /// </summary>
        private void mClient_GetCommodityTurnOverBrowseCompleted(object sender, GetCommodityTurnOverBrowseCompletedEventArgs e) {
            mClient.GetCommodityTurnOverBrowseCompleted -= new EventHandler<GetCommodityTurnOverBrowseCompletedEventArgs>(mClient_GetCommodityTurnOverBrowseCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error,"",null,"") && DeCompressor.Execute(e.Result, out mListContainer, true, "", "")) {
                loCommTurnBrowse = DeCompressor.Execute<List<GetCommodityTurnOverBrowse>>(mListContainer[0].ListItem, "");
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = loCommTurnBrowse;
                mSearchBox.ItemsSource = loCommTurnBrowse;
                if (e.UserState.Equals("Browse")) {
                    mSearchBox.GridControl.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    mSearchBox.SetReportCode("377");
                    AddTabItem(mSearchBox, string.Format("{0}-Browse Window", TitleHint));
                    mSearchBox.GridControl.Focus();
                }
                else if (e.UserState.Equals("Excel")) {
                    // For Excel, the filter is cleared first so every row is exported. CSTAMPDESC
                    // and CCOMPNAME are highlighted cyan and yellow, and any non-empty text
                    // returned by ExportDataGrid is shown. The window then closes whether or not
                    // there were rows.
                    mSearchBox.GridControl.FilterString = string.Empty;
                    try {
                        if (mSearchBox.GridControl.VisibleRowCount > 0) {
                            this.Cursor = Cursors.Wait;
                            sRepHdr = "Commodity Specific Charges Mastr Details For F.Y." + CurrentCompany.FinancialYear;
                            lcFieldname = "CSTAMPDESC|CCOMPNAME|";
                            lcColorStyle = "Cyan|Yellow|";
                            lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "CommodityTurnOver", "CommodityTurnOver", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                            if (!string.IsNullOrWhiteSpace(lcStr)) {
                                MessageHelper.Show(lcStr, "Excel");
                            }
                            this.Cursor = Cursors.Arrow;
                        }
                        else {
                            MessageHelper.Show("No records found for Export to Excel");
                        }
                        mSearchBox.Close();
                    }
                    catch (Exception ex) {
                        MessageHelper.Show(ex.Message);
                    }
                }
            }
        }
        /// <summary>
        /// Handles scrip lists requested with userState Button. It rebuilds the three columns and
        /// shows distinct entries sorted by FIBSACCT. An empty list is still bound, clearing the
        /// grid, and a message follows. The radio handler is then detached; errors reset IsLoading
        /// and are logged.
        /// </summary>
        private void mClient_getClientScripCompanyCompleted(object sender, getClientScripCompanyCompletedEventArgs e) {
            try {
                IsLoading = false;
                mContainer = null;

                if (DeCompressor.ErrorHandle(e.Error,"",null,"") && DeCompressor.Execute(e.Result, out mContainer, true, "", ""))
                  {
                    ListOffset = DeCompressor.Execute<List<GetClientScripCompany>>(mContainer[0].ListItem, "");
                    if (Convert.ToString(e.UserState) == "Button")
                      {
                        mClientSearch.Columns.Clear();
                        ScripGridColumnGenerator();
                        if (ListOffset.Count > 0)
                          {
                            mClientSearch.ItemsSource = ListOffset.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                          }
                        else
                          {
                            mClientSearch.ItemsSource = ListOffset.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            MessageHelper.Show("No data found","Data");
                          }
                        mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                        mClientSearch.GridControl.ShowLoadingPanel = false;
                      }
                  }
            }
            catch (Exception eX) {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eX.Message, eX.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void mClient_GetCommodityTurnOverExtraDetailCompleted(object sender, GetCommodityTurnOverExtraDetailCompletedEventArgs e) {
            mClient.GetCommodityTurnOverExtraDetailCompleted -= new EventHandler<GetCommodityTurnOverExtraDetailCompletedEventArgs>(mClient_GetCommodityTurnOverExtraDetailCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error,"",null,"") && DeCompressor.Execute(e.Result, out mListContainer, true, "", "")) {
                leChargesCode.ItemsSource = DeCompressor.Execute<List<GetCommodityTurnOverExtraDetails>>(mListContainer[0].ListItem, "");
                leChargesCode.AutoPopulateColumns = false;
                leChargesCode.PopupWidth = 360;
                leChargesCode.PopupHeight = 440;
                }
            }
      
        #endregion
       #region IBaseControl Members

        public string GetTitle() {
            return "Commodity Specific Turnover Charges Master";
        }

        public Control DefaultFocusableControl {
            get {
                return leChargesCode;
            }
        }

       #endregion IBaseControl Members
        #region IDisposable Members

          /// <summary>
          /// Hides the base Dispose. It aborts any open service clients, detaches the event
          /// handlers this control uses and drops its lists, strings and windows, including
          /// LayoutRoot and Content. Every field, MAXLIMITRS included, ends up zero or null, so
          /// nothing should call into the control afterwards.
          /// </summary>
          public new void Dispose()
            {
                if (mClient != null)
                  {
                    mClient.Abort();
                    mClient.GetCommodityTurnOverUpdateCompleted -= new EventHandler<GetCommodityTurnOverUpdateCompletedEventArgs>(mClient_GetCommodityTurnOverUpdateCompleted);
                    mClient.GetCommodityTurnOverViewCompleted -= new EventHandler<GetCommodityTurnOverViewCompletedEventArgs>(mClient_GetCommodityTurnOverViewCompleted);
                    mClient.GetCommodityTurnOverBrowseCompleted -= new EventHandler<GetCommodityTurnOverBrowseCompletedEventArgs>(mClient_GetCommodityTurnOverBrowseCompleted);
                    mClient.GetCommodityTurnOverExtraDetailCompleted -= new EventHandler<GetCommodityTurnOverExtraDetailCompletedEventArgs>(mClient_GetCommodityTurnOverExtraDetailCompleted);
                    mClient.getClientScripCompanyCompleted -= new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                    mClient = null;
                  }
                if (mDos != null)
                  {
                    mDos.Abort();
                    mDos.GetDosCommodityTurnOverCompleted -= new EventHandler<GetDosCommodityTurnOverCompletedEventArgs>(mDos_GetDosCommodityTurnOverCompleted);
                    mDos = null;
                  }

                cbLeviesApplicable.KeyDown -= new KeyEventHandler(cbLeviesApplicable_KeyDown);
                cbLeviesApplicable.PopupOpened -= new RoutedEventHandler(cbLeviesApplicable_PopupOpened);
                leChargesCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leChargesCode_PopupClosed);
                leChargesCode.LostFocus -= new RoutedEventHandler(leChargesCode_LostFocus);
                ctxtCommodityCode.LostFocus -= new RoutedEventHandler(ctxtCommodityCode_LostFocus);
                ctxtCommodityCode.DefaultButtonClick -= new RoutedEventHandler(ctxtCommodityCode_DefaultButtonClick);
                lsChargesCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lkpCommodityTurnOverCode_PopupClosed);
                myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
                addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
                deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
                grVwCommTurnOver.HiddenEditor -= new EditorEventHandler(grVwCommTurnOver_HiddenEditor);
                grVwCommTurnOver.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(grVwCommTurnOver_FocusedColumnChanged);
                grVwCommTurnOver.ShowingEditor -= new ShowingEditorEventHandler(grVwCommTurnOver_ShowingEditor);
                grVwCommTurnOver.CellValueChanged -= new CellValueChangedEventHandler(grVwCommTurnOver_CellValueChanged);
                this.Loaded -= new RoutedEventHandler(UserControl_Loaded);
                loBrowse22 = null;
                loCommSpecific = null;
                loLeviesApplicable = null;
                CommodityTurnOverParam = null;
                lcList = null;
                mListContainer = null;
                loClientScripName = null;
                loMaxBrokAllowed = null;
                loBrowseData = null;
                loCommTurnBrowse = null;
                mContainer = null;
                ListOffset = null;
                lstShortcutInfo = null;
                _CurrCRUDControl = null;
                MAXLIMITRS = lnMaxBrokAllowed = 0;
                ln_RecNo = 0; CurrentRecordNumber = 0;ln_MaxRecNo = 0;
                lcBrokCode = lcBrokdetail = lcFinancialYear = lcFirmumber = CurrCRUDState = null;
                llNewRow = false;
                FieldHeader = FieldName = ColumnVisible = ColumnWidth = DataType = ColumnSummary = lcStampCode = null;
                lcCompCode = lcLevisApplicable = lcDescription = lo_MsgStr = null;
                lcRowid = lcStartQty = lcEndQty = lcCharges = lcBrokrs = null;
                lcDelCharges = lcDelBrokrs = lcVatCharges = lcVatBrokrs = null;
                lcSql = lcChargeCode = tcSubString = lcFilter = null;
                sRepHdr = lcFieldname = lcColorStyle = null;
                lcStr = lcMainString = lcOrderBy = lcUDS_String = lcFilterCriteria = lcSubString = null;
                _PrintOptionsSC = null;
                if (usrReporCommSpecific != null)
                  {
                    usrReporCommSpecific.OkClickEvent -= new EventHandler(usrReportCommSpecific_OkClickEvent);
                    usrReporCommSpecific = null;
                  }
                if (mSearchBox != null)
                  {
                    mSearchBox.GridRowDoubleClicked -= new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridDoubleClickHandler);
                    mSearchBox.GridEnterClicked -= new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                    mSearchBox = null;
                  }
                if (dxWindow != null)
                  {
                    dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                    dxWindow = null;
                  }
                if (mClientSearch != null)
                  {
                    mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                    mClientSearch.Closed -= new EventHandler(mClientSearch_Closed);
                    mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
                    mClientSearch = null;
                  }
                documentPreview = null;
                loBrs = null;
                addRowItem = null;
                deleteRowItem = null;
                LayoutRoot = null;
                this.DataContext = null;
                this.Content = null;
                return;
            }

        /// <summary>
        /// Row type for the levy-basis combo; the constructor adds the two values Total Volume and
        /// Total Qty.
        /// </summary>
        public class GetLeviesApplicable
          {
            public string LEVIESAPPLICABLE { get; set; }
          }

       #endregion IDisposable Members
      }
   }
