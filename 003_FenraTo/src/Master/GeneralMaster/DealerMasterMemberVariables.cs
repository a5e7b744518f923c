/*
 * Holds the state and most of the behaviour of the dealer master screen: a one-record editor with
 * a pager, a search window, a browse tab, an Excel export and a printable report. Data comes from
 * the master service asynchronously. Most calls create a fresh client and attach a completed
 * handler that detaches itself, and that handler fills the form, the grids, the browse grid or the
 * search grid depending on the UserState string. Toolbar actions reach the button methods through
 * the crud delegates set in CrudAction. The CurrCRUDState value set there steers Assign, the
 * details handler and the save result. Many string and list fields are scratch state shared
 * between methods and cleared in Dispose.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using AppControls;
using Model;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Printing;
using DevExpress.Data;
using TalteTra;
using System.IO;
using System.Reflection;
using System.ServiceModel;

namespace FenraTo.Master.GeneralMaster
{
    public partial class DealerMaster
    {
        #region Variables
        /// <summary>
        /// Pairs a category text with the number sent to the service as incategory. cbCategory
        /// binds both its value and its display to CATEGORY, so Assign reads CATEGORYNO from the
        /// selected item rather than from the edit value.
        /// </summary>
        public class GetCategory
        {
            string category;
            int CATEGORYno;
            public string CATEGORY
            {
                get { return category; }
                set { category = value; }
            }
            public int CATEGORYNO
            {
                get { return CATEGORYno; }
                set { CATEGORYno = value; }
            }
        }
        /// <summary>
        /// Filled once in the constructor. The view handler looks up a loaded record's NCATEGORY in
        /// this list to set the combo text.
        /// </summary>
        List<GetCategory> loCategory = new List<GetCategory>();
        #region  Private member Variables area
        /// <summary>
        /// Replaced by a new client on most service calls. Only the latest instance is held here,
        /// so Dispose aborts and detaches the last one only.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Created in the report OK handler; its completed handler removes itself when the report
        /// arrives.
        /// </summary>
        MyServiceClient mDos = null;
        /// <summary>
        /// Holds the print options window while it is open; dxBillPrint_Closed sets it back to
        /// null.
        /// </summary>
        BaseDXWindow dxWindow = null;
        //Variables for Print Options Class
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Replaced by a new SearchBox when browsing and for a single-row Excel export. FillRecords
        /// and the view handler put dealer rows into its grid.
        /// </summary>
        SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// The constructor wires the dealer search handlers to this instance. A UDS click replaces
        /// it with a new window wired to the UdsSearch handlers instead.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Created anew on every print click. The OK handler, the UDS search and the report
        /// completion all read its boxes.
        /// </summary>
        BillPrintOption usrReportDealerMaster = null;
        DocumentPreview documentPreview = new DocumentPreview();
        SearchBox generateCol = new SearchBox();
        ComboBoxEditSettings loBrs = new ComboBoxEditSettings();
        ComboBoxEditSettings loCrs = new ComboBoxEditSettings();
        /// <summary>
        /// Current record number, starting at 1. The pager, the browse double-click and the search
        /// result set it before FetchingRecord is called.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Total record count taken from e.vCount when a view call returns rows; it is used to size
        /// the pager.
        /// </summary>
        int ln_MaxRecNo = 0;
        String lcFirmumber = String.Empty;
        String lcFinancialYear = String.Empty;
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted", set by the crud delegates. Assign sends its
        /// first letter, the details handler branches on it, and the save message shows it.
        /// </summary>
        String CurrCRUDState = String.Empty;
        /// <summary>
        /// Set from the sender of the UDS click event. GridSearchColumnGenerator chooses its
        /// columns from "UDS", "ClientFrom" or "ClientTo".
        /// </summary>
        String OptionCalledFor = String.Empty;
        String lcSql = String.Empty;
        String lcOowncode = String.Empty;
        String sRepHdr = String.Empty;
        String lcFieldname = String.Empty;
        String lcColorStyle = String.Empty;
        String lcStr = String.Empty;
        String SelectedText = String.Empty;
        String FieldHeader = String.Empty;
        String FieldName = String.Empty;
        String ColumnWidth = String.Empty;
        String DataType = String.Empty;
        String ColumnVisible = String.Empty;
        String ColumnSummary = String.Empty;
        String lo_MsgStr = String.Empty;
        String tcSubString = String.Empty;
        String lcFilter = String.Empty;
        String tcMainstring = String.Empty;
        /// <summary>
        /// SQL filter fragment sent to the report service; it is built in the report OK handler.
        /// </summary>
        String lcMainString = String.Empty;
        String lcOrderBy = String.Empty;
        String lcUDS_String = String.Empty;

        #region List Declaration
        /// <summary>
        /// Latest rows returned by GetDealerMasterView. FillRecords reads its Count for Browse and
        /// Excel, so it must already be filled by an earlier view result; a null value raises an
        /// exception that the catch there logs.
        /// </summary>
        public List<DealerMasterSC> loDlrMst;
        /// <summary>
        /// Role list from the details result; it is applied to the crud buttons and applied again
        /// after each successful save.
        /// </summary>
        public List<string> RolesDet = new List<string>();
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Decompressed result containers. Index 0 holds the main rows, 1 the product rows and 2
        /// the exchange rows, where present.
        /// </summary>
        List<ListContainer> mListContainer = null;
        List<DealerMasterSC> ListSearchComp = null;
        List<DealerProductSC> loProd = null;
        List<DealerProductSC> SelectedProd = null;
        List<DealerExchangeSC> loExch = null;
        List<DealerExchangeSC> SelectedExch = null;
        /// <summary>
        /// Y/N choice lists used as combo editors for the product flag column and the exchange
        /// activation column.
        /// </summary>
        List<tblld> lcList = new List<tblld>();
        List<tblld> lcList2 = new List<tblld>();
        List<DealerMasterSC> ListSearchDlr = null;
        #endregion List declaration
        #endregion  Private member Variables area
        #endregion Variables

        #region CONSTRUCTOR
        /// <summary>
        /// The details request starts first; its completion later fills the branch combo and the
        /// product and exchange grids, and applies the role buttons. Meanwhile the category combo
        /// is bound, the form is cleared, and FillRecords("Normal") loads the first record and
        /// sizes the pager. InitializeComponent must come before any control is touched.
        /// </summary>
        public DealerMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            ShortCutBind();
            // Dealer search handlers on the initial search window; the closed and radio-button
            // handlers adjust these subscriptions later.
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);   
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetDealerMasterDetailsCompleted += new EventHandler<GetDealerMasterDetailsCompletedEventArgs>(mClient_GetDealerMasterDetailsCompleted);
            // Called with a null argument. The result supplies the branch list, the product list
            // and the exchange list.
            mClient.GetDealerMasterDetailsAsync(null);
            // The numbers are the values sent as incategory and matched against a record's
            // NCATEGORY. The combo shows entries in this list order, not in numeric order.
            loCategory.Add(new GetCategory { CATEGORY = "for Dealer", CATEGORYNO = 0});
            loCategory.Add(new GetCategory { CATEGORY = "for Sub broker", CATEGORYNO = 1 });
            loCategory.Add(new GetCategory { CATEGORY = "for Retail", CATEGORYNO = 2 });
            loCategory.Add(new GetCategory { CATEGORY = "for Institution", CATEGORYNO = 3 });
            loCategory.Add(new GetCategory { CATEGORY = "for WebRetail", CATEGORYNO = 4 });
            loCategory.Add(new GetCategory { CATEGORY = "Dealer Role in Equities and Subbroker role in Derivatives (This will be applicable only when u are creating a Dealer)", CATEGORYNO = 130});
            loCategory.Add(new GetCategory { CATEGORY = "Sub broker Role in Equities and Dealer role in Derivatives (This will be applicable only when u are creating a Dealer)", CATEGORYNO = 131 });
            loCategory.Add(new GetCategory { CATEGORY = "Global dealer", CATEGORYNO = 132 });
            loCategory.Add(new GetCategory { CATEGORY = "Global retail", CATEGORYNO = 133 });
            loCategory.Add(new GetCategory { CATEGORY = "Global retail web client", CATEGORYNO = 134 });
            loCategory.Add(new GetCategory { CATEGORY = "Global institutional", CATEGORYNO = 135 });
            loCategory.Add(new GetCategory { CATEGORY = "Global web institutional", CATEGORYNO = 136 });
            loCategory.Add(new GetCategory { CATEGORY = "for User Admin", CATEGORYNO = 13 });
            loCategory.Add(new GetCategory { CATEGORY = "for Surveillance Admin", CATEGORYNO = 26 });
            loCategory.Add(new GetCategory { CATEGORY = "for Group Admin", CATEGORYNO = 39 });
            loCategory.Add(new GetCategory { CATEGORY = "for ODIN Connect", CATEGORYNO = 45 });
            loCategory.Add(new GetCategory { CATEGORY = "for CallNTrade", CATEGORYNO = 46 });
            loCategory.Add(new GetCategory { CATEGORY = "for NRI Terminal User", CATEGORYNO = 47 });
            loCategory.Add(new GetCategory { CATEGORY = "for Fix Engine User", CATEGORYNO = 48 });
            loCategory.Add(new GetCategory { CATEGORY = "for MSMQ Admin", CATEGORYNO = 49 });
            loCategory.Add(new GetCategory { CATEGORY = "for Super Admin", CATEGORYNO = 52 });
            // Both members are set to CATEGORY, so the combo's value is the text itself.
            cbCategory.ItemsSource = loCategory;
            cbCategory.ValueMember = "CATEGORY";
            cbCategory.DisplayMember = "CATEGORY";
            // The first entry is the default until a loaded record sets the combo text.
            cbCategory.SelectedIndex = 0;
            // The form is emptied before FillRecords, so it stays blank until the first record
            // arrives.
            ClearControls();
            FillRecords("Normal");
            MyControlManager.SetIsRequired(ctxtDealerCode, true);
            MyControlManager.SetIsRequired(ctxtDealerName, true);
            MyControlManager.SetIsRequired(ctxtCurrFOCode, true);
            MyControlManager.SetIsRequired(ctxtCTCLFOCode, true);
            MyControlManager.SetIsRequired(ctxtCTCLCashCode, true);
            // Wired last, after the controls it refers to have been set up.
            CrudAction();
        }
        #endregion CONSTRUCTOR

        /// <summary>
        /// Maps each crud toolbar delegate to the matching button method. Add, Edit and Delete set
        /// CurrCRUDState first, so Assign and the completion handlers see the right action. Every
        /// delegate returns true except ValidateFunc, which passes on the result of Validate.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.control = ctxtDealerCode;
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true; 
            };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
            crud.ValidateFunc = () => Validate();
            crud.SaveFunc = () => { btnSave_Click(null, null); return true; };
            crud.ExcelFunc = () => { btnExcel_Click(null, null); return true; };
            crud.PrintFunc = () => { btnPrnt_Click(null, null); return true; };
            crud.SearchFunc = () => { btnFind_Click(null, null); return true; };
            crud.BrowseFunc = () => { btnBrws_Click(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Cancel locks the fields, reloads the first record and resets the pager to 1. The
            // focus call goes through Dispatcher.BeginInvoke, so it runs after the current event
            // has finished.
            crud.CancelFunc = () =>
            {
                EnableDisableControls(true);
                FillRecords("Normal");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                this.Dispatcher.BeginInvoke(() => { ctxtDealerCode.Focus(); }); return true;
            };
        }
        /// <summary>
        /// Loads one record into the form. With SearchRecord true, the service finds the record by
        /// lcOowncode (the search result passes 0 as the number); otherwise it uses nRecordNo. The
        /// UserState "Fetching" sends the result to the form-fill branch of the view handler
        /// without resetting the pager. Only errors while setting up the call are logged here.
        /// </summary>
        public void FetchingRecord(int? nRecordNo, Boolean SearchRecord, String lcOowncode)
        {
            try
            {
                // Passing true locks the fields while the record loads.
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDealerMasterViewCompleted += new EventHandler<GetDealerMasterViewCompletedEventArgs>(mClient_GetDealerMasterViewCompleted);
                mClient.GetDealerMasterViewAsync(nRecordNo, false, SearchRecord, lcOowncode, "Fetching", "Fetching");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region Shortcut Details
        /// <summary>
        /// Builds the rows of the shortcut-key info grid; STr4 is set only for Add, Edit and
        /// Delete.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "DEALERDETAILADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "DEALERDETAILEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "DEALERDETAILDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
             lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion Shortcut Details
        /// <summary>
        /// Builds the save or delete parameter object from the form. Blank text fields are sent as
        /// a single space rather than an empty string. A blank pin code, mapping or share percent
        /// is sent as 0. CurrCRUDState must already hold a value, because an empty state makes
        /// Substring throw.
        /// </summary>
        private DealerMasterParam Assign()
        {
            // Sends the first letter of the action: "Updated" gives "U", "Deleted" gives "D".
            string lcUserAction = Convert.ToString(CurrCRUDState).Substring(0, 1);
            string lcDealerCode = ctxtDealerCode.Text;
            string lcBranchCode = cboBranchCode.Text;
            string lcDealerName = ctxtDealerName.Text;
            string lcAddress1 = ctxtAddress1.Text.Trim() == String.Empty ? " " : ctxtAddress1.Text;
            string lcAddress2 = ctxtAddress2.Text.Trim() == String.Empty ? " " : ctxtAddress2.Text;
            string lcAddress3 = ctxtAddress3.Text.Trim() == String.Empty ? " " : ctxtAddress3.Text;
            int nPincode = ntxtPinCode.Text.Trim() == "" ? 0 : Convert.ToInt32(ntxtPinCode.Text.Trim());
            string lcCity = ctxtCity.Text.Trim() == String.Empty ? " " : ctxtCity.Text;
            string lcCountry = ctxtCountry.Text.Trim() == String.Empty ? " " : ctxtCountry.Text;
            string lcState = ctxtState.Text.Trim() == String.Empty ? " " : ctxtState.Text;
            string lcFrontCode = ctxtCTCLCashCode.Text.Trim() == String.Empty ? " " : ctxtCTCLCashCode.Text;
            string lcFOFrontCode = ctxtCTCLFOCode.Text.Trim() == String.Empty ? " " : ctxtCTCLFOCode.Text;
            string lnMapping = spnCNTMapping.Text.Trim();
            string lnFirstYear = ntxtFirstYear.Text.Trim();
            string lnSecondYear = ntxtSecondYear.Text.Trim();
            string lcCurrFOCode = ctxtCurrFOCode.Text.Trim() == String.Empty ? " " : ctxtCurrFOCode.Text;
            string lcproductstr = string.Empty;
            string lcctclstr = string.Empty;
            int lnDefault = chkDefaultDealer.IsChecked == true ? 1 : 0;
            string lcEmailId = ctxtEmailId.Text.Trim() == String.Empty ? " " : ctxtEmailId.Text;
            string lcCTCLIPAddress = ctxtCTCLIPAddress.Text.Trim() == String.Empty ? " " : ctxtCTCLIPAddress.Text;
            // A category must be selected, otherwise reading CATEGORYNO throws; the constructor
            // selects index 0.
            GetCategory SelectedNCategory = (GetCategory)cbCategory.SelectedItem;
            int lnCategory = SelectedNCategory.CATEGORYNO;
            // Converted with Convert.ToInt16, so a value outside the short range throws even
            // though the field is an int.
            int lnMapping1 = lnMapping == string.Empty ? 0 : Convert.ToInt16(lnMapping);
            double lnfsharepercent = lnFirstYear == string.Empty ? 0 : Convert.ToDouble(lnFirstYear);
            double lnssharepercent = lnSecondYear == string.Empty ? 0 : Convert.ToDouble(lnSecondYear);
            // Commits any cell still being edited and refreshes the grid, so the reads below see
            // the last typed value.
            GrConrDealerProduct.View.CommitEditing();
            GrConrDealerProduct.RefreshData();
            // Joins visible product rows as "code~flag~|". A row with PRODUCTCODE P1 and FLAG Y,
            // followed by P2 with a null FLAG, gives "P1~Y~|P2~N~|". Rows hidden by a grid filter
            // are left out.
            int i = 0;
            while (i <= (GrConrDealerProduct.VisibleRowCount - 1))
            {
                string ls_checked = "N";
                if (GrConrDealerProduct.GetCellValue(i, "FLAG") != null)
                {
                    ls_checked = GrConrDealerProduct.GetCellValue(i, "FLAG").ToString().Trim();
                }
                // A row with a null PRODUCTCODE makes ToString throw.
                lcproductstr = lcproductstr + GrConrDealerProduct.GetCellValue(i, "PRODUCTCODE").ToString().Trim() + "~" + ls_checked + "~|";
                i += 1;
            }
            i = 0;
            // Joins visible exchange rows as
            // "EXCHANGE~CASHCODE~FOCODE~EXCHANGEUSERID~ACTIVATION~NORMALTERMINAL~|". A null code
            // becomes a space, a null ACTIVATION becomes "N", and a null NORMALTERMINAL becomes
            // empty. Exchange X with cash code C1 and every other field null gives "X~C1~ ~
            // ~N~~|".
            while (i <= (GrConrDealerExchange.VisibleRowCount - 1))
            {
                lcctclstr = lcctclstr + GrConrDealerExchange.GetCellValue(i, "EXCHANGE").ToString().Trim() + "~" +
                            (GrConrDealerExchange.GetCellValue(i, "CASHCODE") != null ? GrConrDealerExchange.GetCellValue(i, "CASHCODE").ToString().Trim() + "~" : " ~")
                             + (GrConrDealerExchange.GetCellValue(i, "FOCODE") != null ? GrConrDealerExchange.GetCellValue(i, "FOCODE").ToString().Trim() + "~" : " ~")
                             + (GrConrDealerExchange.GetCellValue(i, "EXCHANGEUSERID") != null ? GrConrDealerExchange.GetCellValue(i, "EXCHANGEUSERID").ToString().Trim() + "~" : " ~")
                             + (GrConrDealerExchange.GetCellValue(i, "ACTIVATION") != null ? GrConrDealerExchange.GetCellValue(i, "ACTIVATION").ToString().Trim() + "~" : "N~")
                             + (GrConrDealerExchange.GetCellValue(i, "NORMALTERMINAL") != null ? GrConrDealerExchange.GetCellValue(i, "NORMALTERMINAL").ToString().Trim() + "~" : "~")
                             + "|";
                i += 1;
            }

            // CC, BCC and mobile are tested with IsNullOrEmpty rather than Trim, so a text of only
            // spaces is sent unchanged.
            DealerMasterParam oDealerMasterParam = new DealerMasterParam()
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icuseraction = lcUserAction,
                icdealercode = lcDealerCode,
                icdealername = lcDealerName,
                icaddress1 = lcAddress1,
                icaddress2 = lcAddress2,
                icaddress3 = lcAddress3,
                iccity = lcCity,
                inpincode = nPincode,
                iccountry = lcCountry,
                icbrcode = lcBranchCode,
                icstate = lcState,
                icfrontcode = lcFrontCode,
                icfofrontcode = lcFOFrontCode,
                iccurfofrontcode = lcCurrFOCode,
                icproductstring = lcproductstr,
                icctclstring = lcctclstr,
                indefault = lnDefault,
                icemail = lcEmailId,
                iccctclipaddress = lcCTCLIPAddress,
                incategory = lnCategory,
                inmapping = lnMapping1,
                infsharepercent = lnfsharepercent,
                inssharepercent = lnssharepercent,
                icemailbcc = string.IsNullOrEmpty(ctxtEmailIdBCC.Text) ? " " : ctxtEmailIdBCC.Text,
                icmobile = string.IsNullOrEmpty(ctxtMobile.Text) ? " " : ctxtMobile.Text,
                icemailcc = string.IsNullOrEmpty(ctxtEmailIdCC.Text) ? " " : ctxtEmailIdCC.Text,
            };
            return oDealerMasterParam;
        }
        /// <summary>
        /// Creates a new preview for each report, builds its document, and adds it as a tab titled
        /// "Dealer Master Report"; the format string has no placeholders.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            documentPreview = new DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
            AddTabItem(documentPreview, String.Format("Dealer Master Report", new object[0]));
        }
        #region public Methods
        /// <summary>
        /// Asks the service for dealer view rows. cCalledFor is passed both as the mode and as the
        /// UserState that steers mClient_GetDealerMasterViewCompleted. The record search flag is
        /// always false here, and the code is always empty.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                lcSql = string.Empty;
                bool tlShowAll = false;
                bool tlSrchRec = false;
                lcOowncode = string.Empty;
                IsLoading = true;
                EnableDisableControls(true);
                // For Browse or Excel, a loaded result of more than one row is taken as the full
                // list. It is shown in the browse tab without a service call. Otherwise a show-all
                // request is sent.
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    if (loDlrMst.Count > 1)
                    {
                        mBrowseBox.GridControl.ShowLoadingPanel = false;
                        mBrowseBox.GridControl.ItemsSource = loDlrMst;
                        mBrowseBox.GridView.ReportCode = "747";
                        // The tab check keeps a second browse tab with the same title from being
                        // added.
                        if (!this.ContainsTab(String.Format("{0}-Browse Window", new object[] { TitleHint })))
                            AddTabItem(mBrowseBox.GridControl, String.Format("{0}-Browse Window", new object[] { TitleHint }));
                        IsLoading = false;
                        return;
                    }
                    mBrowseBox.GridControl.ShowLoadingPanel = true;
                    tlShowAll = true;
                }
                else if ((cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel"))
                {
                    tlShowAll = true;
                }

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDealerMasterViewCompleted += new EventHandler<GetDealerMasterViewCompletedEventArgs>(mClient_GetDealerMasterViewCompleted);
                mClient.GetDealerMasterViewAsync(null, tlShowAll, tlSrchRec, lcOowncode, cCalledFor, cCalledFor);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// With exactly one loaded row, opens a new browse box and calls FillRecords("Excel"); the
        /// export then runs in the view handler once all rows arrive. With more than one row,
        /// exports the current browse grid at once. With no rows, or a null list, only a message is
        /// shown.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                if (loDlrMst != null && loDlrMst.Count == 1)
                {
                    mBrowseBox = new SearchBox();
                    if (mBrowseBox.GridControl.ItemsSource == null)
                    {
                        GenerateBrowseWindow();
                        mBrowseBox.Open(true);
                        FillRecords("Excel");
                    }
                }
                else if (loDlrMst != null && loDlrMst.Count > 1)
                {
                    sRepHdr = "Dealer Master Details For F.Y." + CurrentCompany.FinancialYear;
                    // Two pipe-terminated lists passed to ExportDataGrid, with one entry per
                    // position in each list.
                    lcFieldname = "FIBSACCT|ADDRESS1|";
                    lcColorStyle = "Cyan|Yellow|";
                    lcStr = ExportToExcel.ExportDataGrid(mBrowseBox.GridControl, "DealerMaster", "DealerMaster", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                    // The grid filter is cleared after the export.
                    mBrowseBox.GridControl.FilterString = String.Empty;
                    if (!String.IsNullOrWhiteSpace(lcStr))
                        MessageHelper.Show(lcStr, "Export Done", "");
                }
                else
                    MessageHelper.Show("No record found for Export to Excel.");
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion public Methods
        #region Private Methods
        /// <summary>
        /// Applies the pick from the report search window to the print panel. In range mode, the
        /// first pick fills From. A later pick fills To unless string.Compare puts it before From;
        /// then a message is shown and To is cleared. With From "MEHTA", picking "ALPHA" is
        /// rejected.
        /// </summary>
        private void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    if (usrReportDealerMaster.rdRange.IsChecked == true)
                    {
                        DealerMasterSC SelItem = mSearchBox.GridControl.CurrentItem as DealerMasterSC;
                        if (SelItem != null)
                        {
                            if (usrReportDealerMaster.rdRange.IsChecked == true)
                            {
                                if (usrReportDealerMaster.ctxtClientFrom.Text == String.Empty)
                                {
                                    usrReportDealerMaster.ctxtClientFrom.Text = SelItem.FIBSACCT;
                                }
                                else if (usrReportDealerMaster.ctxtClientFrom.Text != String.Empty)
                                {
                                    if (string.Compare(usrReportDealerMaster.ctxtClientFrom.Text, SelItem.FIBSACCT) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        usrReportDealerMaster.ctxtClientTo.Text = String.Empty;
                                    }
                                    else
                                    {
                                        usrReportDealerMaster.ctxtClientTo.Text = SelItem.FIBSACCT;
                                    }
                                }
                            }


                        }
                    }
                    // In UDS mode, appends the OOWNCODE of every selected row to the text already
                    // in the box, then drops the final comma. Existing "D1" plus selected D2 and
                    // D3 becomes "D1," then "D1,D2,D3," then "D1,D2,D3".
                    if (usrReportDealerMaster.rdUds.IsChecked == true)
                    {
                        // A blank box gives an empty start. When nothing is selected, the result
                        // is empty and the Length check skips the update.
                        SelectedText = usrReportDealerMaster.ctxtUdsSel.Text + (usrReportDealerMaster.ctxtUdsSel.Text.Trim() == String.Empty ? "" : ",");
                        loSelectedList = new List<DealerMasterSC>();
                        // Each dictionary value is a list of objects, and every one is flattened
                        // into loSelectedList before the NSelect test.
                        for (short i = 0; i < mSearchBox.molSelectedItems.Count; i++)
                        {
                            var pair = mSearchBox.molSelectedItems.ElementAt(i);
                            foreach (var item in pair.Value as IList<object>)
                            {
                                loSelectedList.Add(item as DealerMasterSC);
                            }
                        }
                        foreach (DealerMasterSC obj in loSelectedList)
                        {
                            if (obj.NSelect == true)
                            {
                                SelectedText = SelectedText + (obj.OOWNCODE) + ",";
                            }

                        }
                        if (SelectedText.Length > 0)
                        {
                            usrReportDealerMaster.ctxtUdsSel.Text = SelectedText.Substring(0, SelectedText.Length - 1);
                        }
                    }
                }
                // The window is hidden and the UDS radio handler is removed whether or not the
                // search was completed.
                mSearchBox.Hide();
                completedWork = false;
                mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Rebuilds the report search grid columns from parallel pipe lists, where each position
        /// describes one column. "UDS" adds a leading NSelect column of type "K". "ClientFrom" and
        /// "ClientTo" show the same four data columns without it. Any other value leaves the
        /// columns as they are.
        /// </summary>
        private void GridSearchColumnGenerator()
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
                if (OptionCalledFor == "UDS")
                {
                    mSearchBox.Columns.Clear();
                    mSearchBox.Title = "Range Search Window";
                    FieldHeader = "Select|Account Code|Account Name|Terminal Code|Branch Code";
                    FieldName = "NSelect|OOWNCODE|FIBSACCT|TERMINALCODE|BRCODE";
                    ColumnVisible = "Y|Y|Y|Y|Y";
                    ColumnWidth = "60|100|250|120|100";
                    DataType = "K|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N";
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, "", false, "", "");
                }
                if (OptionCalledFor == "ClientFrom" || OptionCalledFor == "ClientTo")
                {
                    mSearchBox.Columns.Clear();
                    mSearchBox.Title = "Range Search Window";
                    FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
                    FieldName = "OOWNCODE|FIBSACCT|TERMINALCODE|BRCODE";
                    ColumnVisible = "Y|Y|Y|Y";
                    ColumnWidth = "100|250|120|100";
                    DataType = "C|C|C|C";
                    ColumnSummary = "N|N|N|N|N";
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, "", false, "", "");
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Used by crud.ValidateFunc. It returns false after showing the errors when
        /// MyValidationHelper rejects the form.
        /// </summary>
        private bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            else
                return true;
        }
        /// <summary>
        /// Sets ShowShortcutKeyInfo to true so the shortcut-key info filled by ShortCutBind is
        /// shown.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Sets six dealer columns on the search window's grid. The columns are generated through
        /// mBrowseBox's Generate method, and the lists are aligned by position.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Title = "Account Search";
                FieldHeader = "Dealer Code|Dealer Name|Branch Code|CURR F&O Code|CTCL Cash Code|CTCL F&O Code";
                FieldName = "OOWNCODE|FIBSACCT|BRCODE|CURFOFRONTCODE|FRONTCODE|FOFRONTCODE";
                ColumnVisible = "Y|Y|Y|Y|Y|Y";
                ColumnWidth = "90|250|90|120|120|120";
                DataType = "C|C|C|C|C|C";
                ColumnSummary = "N|N|N|N|N|N";
                mBrowseBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Switches to the first tab and reads NRECORDNO from the double-clicked row. It then
        /// updates the pager text and loads that record. A row whose NRECORDNO is null gives 0
        /// through Convert.ToInt32, so nothing is fetched.
        /// </summary>
        void mBrowseBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            TabControl.SelectedIndex = 0;
            int RecNo = Convert.ToInt32(mBrowseBox.GridControl.GetCellValue(SelectedRecordNo, "NRECORDNO"));
            ln_RecNo = RecNo;
            myPager.TxtTop.Text = Convert.ToString(RecNo);

            if (RecNo > 0)
                FetchingRecord(RecNo, false, string.Empty);
        }
        /// <summary>
        /// Sets up thirteen browse columns. Every array must keep thirteen entries aligned by
        /// position; for example, the third column is "Dealer Name", bound to FIBSACCT, 250 wide.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mBrowseBox.GridControl.FilterString = String.Empty;
            mBrowseBox.SetFieldHeader(new string[] {    "Code", "Branch", "Dealer Name", "Address (1)", "Address (2)", "Address (3)",
"City", "Pincode", "State", "Country", "Cash Dealer Code", "FO Dealer Code",
"Curr FO Dealer Code"});

            mBrowseBox.SetColumnWidth(new string[] {    "90", "90", "250", "200", "200", "200",
"100", "80", "100", "100" ,"100","100","100"});
            mBrowseBox.SetDataType(new string[] {    "C", "C", "C", "C", "C", "C",
"C", "C", "C", "C" ,"C","C","C"});

            mBrowseBox.SetFieldName(new string[] {    "OOWNCODE", "BRCODE", "FIBSACCT", "ADDRESS1", "ADDRESS2", "ADDRESS3",
"CITY", "PINCODE", "STATE", "COUNTRY" ,"FRONTCODE","FOFRONTCODE","CURFOFRONTCODE"});
            mBrowseBox.SetColumnSummary(new string[] {    "N", "N", "N", "N", "N", "N",
"N", "N", "N", "N" ,"N","N","N"});
            mBrowseBox.SetColumnVisible(new string[] {    "Y", "Y", "Y", "Y", "Y", "Y",
"Y", "Y", "Y", "Y","Y","Y","Y"});
        }
        /// <summary>
        /// true makes every field read-only, the view state; false makes them editable. With true,
        /// every listed grid column gets AllowEditing True and the early return ends the method.
        /// With false, only column 0 of each grid stays editable.
        /// </summary>
        public void EnableDisableControls(Boolean tcEnable)
        {
            ctxtDealerCode.IsReadOnly = tcEnable;          
            cboBranchCode.IsReadOnly = tcEnable;
            ctxtDealerName.IsReadOnly = tcEnable;
            ctxtAddress1.IsReadOnly = tcEnable;
            ctxtAddress2.IsReadOnly = tcEnable;
            ctxtAddress3.IsReadOnly = tcEnable;
            ctxtCity.IsReadOnly = tcEnable;
            ntxtPinCode.IsReadOnly = tcEnable;
            ctxtState.IsReadOnly = tcEnable;
            ctxtCountry.IsReadOnly = tcEnable;
            ctxtCTCLCashCode.IsReadOnly = tcEnable;
            ctxtCTCLFOCode.IsReadOnly = tcEnable;
            spnCNTMapping.IsReadOnly = tcEnable;
            ntxtFirstYear.IsReadOnly = tcEnable;
            ntxtSecondYear.IsReadOnly = tcEnable;
            ctxtCurrFOCode.IsReadOnly = tcEnable;
            ctxtEmailId.IsReadOnly = tcEnable;
            ctxtCTCLIPAddress.IsReadOnly = tcEnable;
            cbCategory.IsReadOnly = tcEnable;
            chkDefaultDealer.IsReadOnly = tcEnable;
            ctxtMobile.IsReadOnly = tcEnable;
            ctxtEmailIdCC.IsReadOnly = tcEnable;
           ctxtEmailIdBCC.IsReadOnly = tcEnable;
            if (tcEnable == true)
            {
                GrConrDealerProduct.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConrDealerProduct.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConrDealerExchange.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConrDealerExchange.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConrDealerExchange.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConrDealerExchange.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConrDealerExchange.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConrDealerExchange.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                return;
            }
            GrConrDealerProduct.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            GrConrDealerProduct.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConrDealerExchange.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            GrConrDealerExchange.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConrDealerExchange.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConrDealerExchange.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConrDealerExchange.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConrDealerExchange.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }
        /// <summary>
        /// Empties the text fields, while the mapping and the two share fields are reset to "0".
        /// Both grids are detached from their lists, which the details handler tests when it
        /// rebuilds them.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                ctxtDealerCode.Text = string.Empty;
                cboBranchCode.Text = string.Empty;
                ctxtDealerName.Text = string.Empty;
                ctxtAddress1.Text = string.Empty;
                ctxtAddress2.Text = string.Empty;
                ctxtAddress3.Text = string.Empty;
                ctxtCity.Text = string.Empty;
                ntxtPinCode.Text = string.Empty;
                ctxtState.Text = string.Empty;
                ctxtCountry.Text = string.Empty;
                ctxtCTCLCashCode.Text = string.Empty;
                ctxtCTCLFOCode.Text = string.Empty;
                spnCNTMapping.Text = "0";
                ntxtFirstYear.Text = "0";
                ntxtSecondYear.Text = "0";
                ctxtCurrFOCode.Text = string.Empty;
                ctxtEmailId.Text = string.Empty;
                ctxtCTCLIPAddress.Text = string.Empty;
                ctxtEmailIdBCC.Text = string.Empty;
                ctxtEmailIdCC.Text = string.Empty;
                ctxtMobile.Text = string.Empty;
                GrConrDealerProduct.ItemsSource = null;
                GrConrDealerExchange.ItemsSource = null;
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Gathers every failed rule into lo_MsgStr, one per line, so all problems show in one
        /// message. On any failure it cancels the crud transaction and returns false. The checks
        /// cover empty or space-led code and name, the characters ' _ % | &amp; " in the code, the
        /// three front-end codes, and empty product or exchange grids.
        /// </summary>
        public Boolean ValidateControls()
        {
            bool returnvalue = false;
            lo_MsgStr = string.Empty;
            returnvalue = true;
            if (ctxtDealerCode.Text.Trim() == string.Empty)
            {
                lo_MsgStr = "Dealer Code cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtDealerCode.Text.Trim().Length > 0)
            {
                // Only reached when the trimmed code is not empty. A code such as " D1" is then
                // flagged for its leading space.
                if (ctxtDealerCode.Text.Substring(0, 1) == " ")
                {
                    lo_MsgStr = lo_MsgStr + "Dealer Code Cannot Begin With Space" + Environment.NewLine;
                }
            }
            if (ctxtDealerCode.Text.IndexOf("'") != -1 || ctxtDealerCode.Text.IndexOf("_") != -1 ||
                ctxtDealerCode.Text.IndexOf("%") != -1 || ctxtDealerCode.Text.IndexOf("|") != -1 ||
                ctxtDealerCode.Text.IndexOf("&") != -1 || ctxtDealerCode.Text.IndexOf('"') != -1)
            {
                lo_MsgStr = lo_MsgStr + "Special Character ' or _ or % or | cannot be used within Code" + Environment.NewLine;
            }
            if (ctxtDealerName.Text.Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Dealer Name Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtDealerName.Text.ToString().Trim() != string.Empty)
            {
                if (ctxtDealerName.Text.Substring(0, 1) == " ")
                {
                    lo_MsgStr = lo_MsgStr + "Dealer Name Cannot Begin With Space" + Environment.NewLine;
                }
            }
            if (ctxtCurrFOCode.Text.Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Currency F&O Front End Code cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtCTCLFOCode.Text.Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "F&O Front End Code cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtCTCLCashCode.Text.Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Cash Front End Code cannot be Left Empty" + Environment.NewLine;
            }
            if (GrConrDealerProduct.VisibleRowCount==0)
            {
                lo_MsgStr = lo_MsgStr + "Dealer Product Details can not be Left Blank" + Environment.NewLine;
            }
            if (GrConrDealerExchange.VisibleRowCount == 0)
            {

                lo_MsgStr = lo_MsgStr + "Dealer Exchange Details can not be Left Blank" + Environment.NewLine;
            }
            if (lo_MsgStr != string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show(lo_MsgStr);
                returnvalue = false;
            }
            else
            {
                returnvalue = true;
            }
            return returnvalue;
        }
        #endregion Private Methods

        #region events
        /// <summary>
        /// While inserting, leaving a non-blank dealer code reloads the details. Because the state
        /// is "Inserted", the handler resets every product flag to "N" and clears the exchange
        /// codes.
        /// </summary>
        private void ctxtDealerCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" && (!String.IsNullOrWhiteSpace(ctxtDealerCode.Text)))
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDealerMasterDetailsAsync(null);
                mClient.GetDealerMasterDetailsCompleted += new EventHandler<GetDealerMasterDetailsCompletedEventArgs>(mClient_GetDealerMasterDetailsCompleted);
            }
        }
        /// <summary>
        /// The branch popup opens only when the combo is editable.
        /// </summary>
        private void cboBranchCode_PopupOpening(object sender, RoutedEventArgs e)
        {
            if (cboBranchCode.IsReadOnly == true)
            { cboBranchCode.IsPopupOpen = false; }
            else
            { cboBranchCode.IsPopupOpen = true; }
        }
        /// <summary>
        /// Each pager move loads the record at the new index.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo, false, string.Empty);
        }
        /// <summary>
        /// The Space key opens the category popup.
        /// </summary>
        private void cbCategory_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            { ((ComboBoxEdit)sender).ShowPopup(); }
        }
        /// <summary>
        /// The category popup stays closed while the combo is read-only.
        /// </summary>
        private void cbCategory_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbCategory.IsReadOnly == true)
            { cbCategory.IsPopupOpen = false; }
            else
            { cbCategory.IsPopupOpen = true; }
        }
        /// <summary>
        /// Removing and then adding mSearchBox_SearchDone keeps that handler attached without
        /// adding a duplicate. The radio handler is removed until the next search opens.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }
        /// <summary>
        /// A completed pick puts the row's NRECORDNO into the pager text and loads the record by
        /// its trimmed OOWNCODE. The window is hidden only when the search was completed.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork == true)
            {
                var SelItem = mSearchBox.GridControl.SelectedItem as DealerMasterSC;
                if (SelItem != null)
                {
                    string lcOowncode = SelItem.OOWNCODE.Trim();
                    ln_RecNo = SelItem.NRECORDNO;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                    FetchingRecord(0, true, lcOowncode);
                }
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.Hide();
            }
        }

        /// <summary>
        /// Builds a FIBSACCT filter from the clicked button. "All" sends no filter, and "0-9" keeps
        /// names whose first character is outside ASCII 65 to 90, that is, not an uppercase A to Z.
        /// Any other caption becomes a prefix match, so "B" gives "and Fibsacct like 'B%' ".
        /// "Refresh" and "Confirm" only rebuild the columns.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
                mClient = ServiceFactory.CreateMasterClient();
                tcSubString = string.Empty;
                mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.Title = "Account Search";
                SearchColumnGenerator();
                lcFilter = ((ContentControl)sender).Content.ToString();
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        tcSubString = string.Empty;
                    else if (lcFilter == "0-9")
                        tcSubString = "and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90)";
                    else
                        tcSubString = "and Fibsacct like '" + lcFilter + "%' ";
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                    mClient.SearchDealerMasterCompleted += new EventHandler<SearchDealerMasterCompletedEventArgs>(mClient_SearchDealerMasterCompleted);
                    mClient.SearchDealerMasterAsync(string.Empty, tcSubString, "Button");
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                }
        }
        /// <summary>
        /// Firm number and financial year come from CurrentCompany when the control loads. Assign
        /// sends them with every save.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }
        /// <summary>
        /// Prepares a blank editable form with the pager locked. The country defaults to "INDIA",
        /// the pin to "0", and the default-dealer box to unchecked.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            ClearControls();
            myPager.IsEnabled = false;
            EnableDisableControls(false);
            ctxtCountry.Text = "INDIA";
            ctxtDealerCode.IsEnabled = true;
            cboBranchCode.IsEnabled = true;
            chkDefaultDealer.IsChecked = false;
            ntxtPinCode.Text = "0";
            ctxtDealerCode.Focus();
        }
        /// <summary>
        /// Refuses when no record is loaded; committing the crud transaction then ends the action.
        /// Otherwise it unlocks the fields and reloads the details. Because the state is "Updated",
        /// the handler keeps the current grid rows and skips the branch and role refresh. Code and
        /// branch are disabled so the record's key stays fixed.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (ctxtDealerCode.Text.Trim() == string.Empty || ctxtDealerName.Text.Trim() == string.Empty)
            {
                ErrorWindow.Result result = MessageHelper.Show("No Detail Found for Editing", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtDealerCode.Focus();
                return;
            }
            EnableDisableControls(false);
            myPager.IsEnabled = false;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetDealerMasterDetailsCompleted += new EventHandler<GetDealerMasterDetailsCompletedEventArgs>(mClient_GetDealerMasterDetailsCompleted);
            mClient.GetDealerMasterDetailsAsync(null);
            ctxtDealerCode.IsEnabled = false;
            cboBranchCode.IsEnabled = false;
            ctxtDealerName.Focus();
        }
        /// <summary>
        /// Sends the loaded record with state "Deleted", so icuseraction is "D". After success, the
        /// result handler reloads the first record.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (ctxtDealerCode.Text.Trim() == string.Empty || ctxtDealerName.Text.Trim() == string.Empty)
            {
                ErrorWindow.Result result = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtDealerCode.Focus();
            }
            else
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDealerMasterUpdateCompleted += new EventHandler<GetDealerMasterUpdateCompletedEventArgs>(mClient_GetDealerMasterUpdateCompleted);
                mClient.GetDealerMasterUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
            }
        }
        /// <summary>
        /// Needs a loaded record; it then opens the dealer search modally with its radio handler
        /// attached.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(ctxtDealerCode.Text) || string.IsNullOrWhiteSpace(ctxtDealerName.Text))
            {
                ErrorWindow.Result result = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtDealerCode.Focus();
            }
            else
            {
                mSearchBox.Title = "Account Search";
                mSearchBox.Columns.Clear();
                mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.ShowDialog();
            }
        }
        /// <summary>
        /// Needs a loaded record. It then opens a new browse box with the double-click handler and
        /// requests all rows through FillRecords("Browse").
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(ctxtDealerCode.Text) || string.IsNullOrWhiteSpace(ctxtDealerName.Text))
            {
                ErrorWindow.Result result = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtDealerCode.Focus();
            }
            else
            {
                IsLoading = true;
                mBrowseBox = new SearchBox();
                mBrowseBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mBrowseBox_GridDoubleClickHandler);
                GenerateBrowseWindow();
                mBrowseBox.Open(true);
                mBrowseBox.GridControl.ShowLoadingPanel = true;
                FillRecords("Browse");
            }
        }
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Normal");
        }
        /// <summary>
        /// The update is sent only when ValidateControls passes; the action comes from
        /// CurrCRUDState.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            if (ValidateControls())
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDealerMasterUpdateCompleted += new EventHandler<GetDealerMasterUpdateCompletedEventArgs>(mClient_GetDealerMasterUpdateCompleted);
                mClient.GetDealerMasterUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
            }
        }
        /// <summary>
        /// Builds the report options panel and its window. PDF and Email entries are removed from
        /// the output list, and the brokerage and company groups are hidden. The account-name boxes
        /// are read-only, so they are filled only through the search window. The file name defaults
        /// to "DEALER".
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            usrReportDealerMaster = new BillPrintOption(" ");
            usrReportDealerMaster.Loaded += (Src, ex) =>
            {
                usrReportDealerMaster.ccboOutput.ItemsSource = (((usrReportDealerMaster.Resources["ComboFill"] as PrintComboSC).PrintOutputSC).Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList());
            };
            usrReportDealerMaster.UDSClickEvent += new EventHandler(usrReportDealerMaster_UDSClickEvent);
            usrReportDealerMaster.OkClickEvent += new EventHandler(usrReportDealerMaster_OkClickEvent);
            dxWindow = new BaseDXWindow
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.ZoomIntoScreenCenter,
                Title = "Dealer Master Report",
                Content = usrReportDealerMaster,
                _CurrActionControl = usrReportDealerMaster.navPrintOk
            };
            usrReportDealerMaster.lytitmBrokageA.Visibility = System.Windows.Visibility.Collapsed;
            usrReportDealerMaster.lytitmBrokageB.Visibility = System.Windows.Visibility.Collapsed;
            usrReportDealerMaster.ccboOutput.SelectedIndex = 2;
            usrReportDealerMaster.ctxtClientFrom.IsReadOnly = true;
            usrReportDealerMaster.ctxtClientTo.IsReadOnly = true;
            usrReportDealerMaster.ctxtFilename.Text = "DEALER";
            dxWindow.Closed += dxBillPrint_Closed;
            usrReportDealerMaster.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
            dxWindow.ShowDialog();
        }
        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() =>
            {
                usrReportDealerMaster.ccboOutput.Focus();
            });
        }
        /// <summary>
        /// The sender carries the option text used for the columns. Each click creates a new search
        /// window keyed on OOWNCODE with an empty selection dictionary, and empties the UDS box, so
        /// earlier picks are dropped.
        /// </summary>
        private void usrReportDealerMaster_UDSClickEvent(object sender, EventArgs e)
        {
            OptionCalledFor = (string)sender;
            mSearchBox = new LDSearchWindow();
            usrReportDealerMaster.ctxtUdsSel.Text = string.Empty;
            mSearchBox.msUniqueColumn = "OOWNCODE";
            mSearchBox.molSelectedItems = new Dictionary<string, object>();
            mSearchBox.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            GridSearchColumnGenerator();
            mSearchBox.Title = "Search Window";
            mSearchBox.Show();
        }
        /// <summary>
        /// Detaches the UDS handlers from this window and attaches mSearchBox_SearchDone to it.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }
        /// <summary>
        /// Uses the same FIBSACCT filters as the dealer search, but loads results through inline
        /// handlers that fill mSearchBox. "Refresh" reloads every row with no filter.
        /// </summary>
        private void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                tcMainstring = string.Empty;
                mSearchBox.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
                GridSearchColumnGenerator();
                mSearchBox.Columns.Clear();
                ((FrameworkElement)mSearchBox).DataContext = null;
                lcFilter = ((ContentControl)sender).Content.ToString();
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        tcMainstring = "";
                    else if (lcFilter == "0-9")
                        tcMainstring = " and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) ";

                    else
                        tcMainstring = tcMainstring + " and Fibsacct like '" + lcFilter + "%'";
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.SearchDealerMasterCompleted += (object src, SearchDealerMasterCompletedEventArgs eE) =>
                    {
                        mListContainer = null;
                        // Rows are used only when ErrorHandle accepts the error value and the
                        // result decompresses into containers.
                        if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute<List<ListContainer>>(eE.Result, out mListContainer))
                        {
                            ListSearchComp = DeCompressor.Execute<List<DealerMasterSC>>(mListContainer[0].ListItem);
                            mSearchBox.Columns.Clear();
                            GridSearchColumnGenerator();
                            if (ListSearchComp.Count > 0)
                            {
                                mSearchBox.ItemsSource = ListSearchComp;
                            }
                            else
                            {
                                mSearchBox.ItemsSource = null;
                                MessageHelper.Show("No Data Found", "Data");
                            }
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                        }
                    };
                    mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                    mClient.SearchDealerMasterAsync("", tcMainstring, "Button");
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                }
                if (lcFilter == "Refresh")
                {
                    tcMainstring = "";
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.SearchDealerMasterCompleted += (object src, SearchDealerMasterCompletedEventArgs eE) =>
                    {
                        mListContainer = null;
                        if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute<List<ListContainer>>(eE.Result, out mListContainer))
                        {
                            ListSearchComp = DeCompressor.Execute<List<DealerMasterSC>>(mListContainer[0].ListItem);
                            mSearchBox.Columns.Clear();
                            GridSearchColumnGenerator();
                            if (ListSearchComp.Count > 0)
                            {
                                mSearchBox.ItemsSource = ListSearchComp;
                            }
                            else
                            {
                                mSearchBox.ItemsSource = null;
                                MessageHelper.Show("No Data Found", "Data");
                            }
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                        }
                    };
                    mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                    mClient.SearchDealerMasterAsync("", tcMainstring, "Button");
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }
        /// <summary>
        /// Removes itself first, so the next print attaches a fresh handler. A window preview
        /// unzips the XML result and fills the report parameters from the company and the panel,
        /// then opens it through ReportModel. The other modes pass the zip to PrintFactory with
        /// type 2 for File, 1 for Printer and 4 for Dos Preview.
        /// </summary>
        private void mDos_GetDosDealerMasterCompleted(object sender, GetDosDealerMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mDos.GetDosDealerMasterCompleted -= new EventHandler<GetDosDealerMasterCompletedEventArgs>(mDos_GetDosDealerMasterCompleted);
            if (e.UserState.Equals("Window Preview"))
            {
                if (!DeCompressor.ErrorHandle(e.Error))
                    return;
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                Web.Reports.Master.DealerMasterReport rep = new Web.Reports.Master.DealerMasterReport();
                rep.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                rep.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                rep.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                rep.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                if (usrReportDealerMaster.ctxtAlphaSelFrom.Text.Trim() != string.Empty && usrReportDealerMaster.ctxtAlphaSelTo.Text.Trim() != string.Empty)
                {
                    // The panel text decides whether a code range applies, but the values come
                    // from _PrintOptionsSC.
                    rep.Parameters["FromCode"].Value = _PrintOptionsSC.AlphaSelFrom;
                    rep.Parameters["ToCode"].Value = _PrintOptionsSC.AlphaSelTo;
                }
                else
                {
                    rep.Parameters["FromCode"].Value = "";
                    rep.Parameters["ToCode"].Value = "";
                }
                if (usrReportDealerMaster.ctxtClientFrom.Text.Trim() != string.Empty && usrReportDealerMaster.ctxtClientTo.Text.Trim() != string.Empty)
                {
                    rep.Parameters["FromDealerName"].Value = usrReportDealerMaster.ctxtClientFrom.Text.Trim();
                    rep.Parameters["ToDealerName"].Value = usrReportDealerMaster.ctxtClientTo.Text.Trim();
                }
                else
                {
                    rep.Parameters["FromDealerName"].Value = "";
                    rep.Parameters["ToDealerName"].Value = "";
                }
                rep.Parameters["UDS_String"].Value = _PrintOptionsSC.UdsSelTxt;
                rep.Parameters["OrderBy"].Value = (_PrintOptionsSC.IsReportOrderAlpha == true ? "Alphabetical" : "Codewise");
                // The zip name is passed without its ".zip" extension, so "R1.zip" becomes "R1".
                rep.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(rep, this, null, true);

            }
            else
            {
                if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        int nOutputtype = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, nOutputtype);
                    }
                }
            }
        }
        /// <summary>
        /// Applies the details result. Roles and the branch combo are refreshed only when the state
        /// is not "Updated". The service product and exchange lists are then merged with the rows
        /// in the grids, and Y/N combo editors are set on product column 1 and exchange column 4.
        /// </summary>
        private void mClient_GetDealerMasterDetailsCompleted(object sender, GetDealerMasterDetailsCompletedEventArgs e)
        {
            mClient.GetDealerMasterDetailsCompleted -= new EventHandler<GetDealerMasterDetailsCompletedEventArgs>(mClient_GetDealerMasterDetailsCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
            {
                if (CurrCRUDState != "Updated")
                {
                    RolesDet = e.RoleButton;
                    Helper.RoleButton(crud, RolesDet);
                }
                if (CurrCRUDState != "Updated")
                {
                    cboBranchCode.ItemsSource = DeCompressor.Execute<List<GetBranchMaster>>(mListContainer[0].ListItem);
                    cboBranchCode.DisplayMember = "BRANCHCODE";
                    cboBranchCode.ValueMember = "BRANCHCODE";
                    cboBranchCode.PopupHeight = 350;
                    cboBranchCode.PopupWidth = 750;
                    cboBranchCode.SelectedIndex = 0;
                }
                loProd = DeCompressor.Execute<List<DealerProductSC>>(mListContainer[1].ListItem);
                SelectedProd = GrConrDealerProduct.ItemsSource as List<DealerProductSC>;
                if (SelectedProd != null)
                {
                    foreach (DealerProductSC Product in SelectedProd)
                    {
                        // A grid row replaces the service row with the same PRODUCTCODE at the
                        // same index, so edits survive a reload. With no match, SingleOrDefault
                        // gives null and the row is skipped. Two service rows with the same code
                        // make SingleOrDefault throw.
                        int index = loProd.IndexOf(loProd.SingleOrDefault(item => item.PRODUCTCODE == Product.PRODUCTCODE));
                        if (index >= 0)
                        {
                            loProd.RemoveAt(index);
                            loProd.Insert(index, Product);
                        }
                    }
                }
                // A new dealer starts with every product flag set to "N", whatever the grid held
                // before.
                if (CurrCRUDState == "Inserted")
                {
                    for (int i = 0; i <= loProd.Count() - 1; i++)
                    {
                        loProd[i].FLAG = "N";
                    }
                }
              GrConrDealerProduct.ItemsSource = loProd;
                loExch = DeCompressor.Execute<List<DealerExchangeSC>>(mListContainer[2].ListItem);
                SelectedExch = GrConrDealerExchange.ItemsSource as List<DealerExchangeSC>;
                if (SelectedExch != null)
                {
                    foreach (DealerExchangeSC Exchange in SelectedExch)
                    {
                        // Same merge by EXCHANGE, with the same null and duplicate behaviour.
                        int index = loExch.IndexOf(loExch.SingleOrDefault(item => item.EXCHANGE == Exchange.EXCHANGE));
                        if (index >= 0)
                        {
                            loExch.RemoveAt(index);
                            loExch.Insert(index, Exchange);
                        }
                    }
                }
                // When inserting, the exchange codes, user id and terminal are cleared, and
                // activation is set to "N".
                if (CurrCRUDState == "Inserted")
                {
                    for (int i = 0; i <= loExch.Count() - 1; i++)
                    {
                        loExch[i].CASHCODE = string.Empty;
                        loExch[i].FOCODE = string.Empty;
                        loExch[i].EXCHANGEUSERID = string.Empty;
                        loExch[i].ACTIVATION = "N";
                        loExch[i].NORMALTERMINAL = string.Empty;
                    }
                }
                GrConrDealerExchange.ItemsSource = loExch;
                loBrs = new ComboBoxEditSettings();
                lcList = new List<tblld>
                    {
                        new tblld {  Str1 = "Y" },
                        new tblld {  Str1 = "N" }
                    };
                loBrs.ItemsSource = lcList;
                loBrs.DisplayMember = "Str1";
                loBrs.ValueMember = "Str1";
                loBrs.ImmediatePopup = true;
                loBrs.AutoComplete = true;
                GrConrDealerProduct.Columns[1].EditSettings = loBrs;
                loCrs = new ComboBoxEditSettings();
                lcList2 = new List<tblld>
                    {
                        new tblld {  Str1 = "Y" },
                        new tblld {  Str1 = "N" }
                    };
                loCrs.ItemsSource = lcList2;
                loCrs.DisplayMember = "Str1";
                loCrs.ValueMember = "Str1";
                loCrs.ImmediatePopup = true;
                loCrs.AutoComplete = true;
                GrConrDealerExchange.Columns[4].EditSettings = loCrs;
            }
        }
        /// <summary>
        /// Shows the search rows sorted by FIBSACCT. An empty result keeps the grid empty and shows
        /// a message.
        /// </summary>
        private void mClient_SearchDealerMasterCompleted(object sender, SearchDealerMasterCompletedEventArgs e)
        {
            mClient.SearchDealerMasterCompleted -= new EventHandler<SearchDealerMasterCompletedEventArgs>(mClient_SearchDealerMasterCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
            {
                ListSearchDlr = DeCompressor.Execute<List<DealerMasterSC>>(mListContainer[0].ListItem);
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                SearchColumnGenerator();
                if (ListSearchDlr.Count > 0)
                {
                    mSearchBox.ItemsSource = ListSearchDlr.OrderBy(x => x.FIBSACCT);
                }
                else
                {
                    mSearchBox.ItemsSource = ListSearchDlr;
                    MessageHelper.Show("No Data Found", "Data");
                }
                mSearchBox.GridControl.ShowLoadingPanel = false;
            }
        }
        /// <summary>
        /// Stores the rows in loDlrMst; the total count changes only when rows came back. "Normal"
        /// resizes the pager. "Browse" and "Excel" fill the browse grid, then show the tab or
        /// export. Any other state except "Search" fills the form from the first row, plus the
        /// product and exchange grids when those containers are present.
        /// </summary>
        private void mClient_GetDealerMasterViewCompleted(object sender, GetDealerMasterViewCompletedEventArgs e)
        {
            mClient.GetDealerMasterViewCompleted -= new EventHandler<GetDealerMasterViewCompletedEventArgs>(mClient_GetDealerMasterViewCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
            {
                loDlrMst = DeCompressor.Execute<List<DealerMasterSC>>(mListContainer[0].ListItem);
                if (loDlrMst != null)
                    if (loDlrMst.Count > 0)
                        ln_MaxRecNo = e.vCount;
                if (e.UserState.Equals("Normal"))
                    myPager.InitializePager(ln_MaxRecNo);
                if (e.UserState.Equals("Browse") || e.UserState.Equals("Excel"))
                {
                    mBrowseBox.GridControl.ItemsSource = loDlrMst;
                    if (e.UserState.Equals("Browse"))
                    {
                        IsLoading = false;
                        mBrowseBox.GridView.ReportCode = "383";
                        if (!this.ContainsTab(String.Format("{0}-Browse Window", new object[] { TitleHint })))
                            AddTabItem(mBrowseBox.GridControl, String.Format("{0}-Browse Window", new object[] { TitleHint }));
                    }
                    else if (e.UserState.Equals("Excel"))
                    {
                        sRepHdr = "Dealer Master Details For F.Y." + CurrentCompany.FinancialYear;
                        lcFieldname = "FIBSACCT|ADDRESS1|";
                        lcColorStyle = "Cyan|Yellow|";
                        lcStr = ExportToExcel.ExportDataGrid(mBrowseBox.GridControl, "DealerMaster", "DealerMaster", sRepHdr, CurrentCompany.Telnofen,
                                                                                       lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                        mBrowseBox.GridControl.FilterString = String.Empty;
                        if (!String.IsNullOrWhiteSpace(lcStr))
                            MessageHelper.Show(lcStr, "Export Done", "");
                    }
                }
                else
                {
                    if (!e.UserState.Equals("Search"))
                    {
                        if (loDlrMst != null)
                        {
                            if (loDlrMst.Count > 0)
                            {
                                ctxtDealerCode.Text = loDlrMst[0].OOWNCODE;
                                cboBranchCode.Text = loDlrMst[0].BRCODE;
                                ctxtDealerName.Text = loDlrMst[0].FIBSACCT;
                                ctxtAddress1.Text = loDlrMst[0].ADDRESS1;
                                ctxtAddress2.Text = loDlrMst[0].ADDRESS2;
                                ctxtAddress3.Text = loDlrMst[0].ADDRESS3;
                                ctxtCity.Text = loDlrMst[0].CITY;
                                ntxtPinCode.Text = loDlrMst[0].PINCODE.ToString();
                                ctxtState.Text = loDlrMst[0].STATE;
                                ctxtCountry.Text = loDlrMst[0].COUNTRY;
                                ctxtCurrFOCode.Text = loDlrMst[0].CURFOFRONTCODE;
                                ctxtCTCLCashCode.Text = loDlrMst[0].FRONTCODE;
                                ctxtCTCLFOCode.Text = loDlrMst[0].FOFRONTCODE;
                                spnCNTMapping.Text = loDlrMst[0].NMAPPING.ToString();
                                ntxtFirstYear.Text = loDlrMst[0].NFSHAREPERCENT.ToString();
                                ntxtSecondYear.Text = loDlrMst[0].NSSHAREPERCENT.ToString();
                                chkDefaultDealer.IsChecked = (loDlrMst[0].INDEFAULT == 1 ? true : false);
                                ctxtEmailId.Text = loDlrMst[0].CEMAIL;
                                ctxtCTCLIPAddress.Text = loDlrMst[0].CCTCLIPADDRESS;
                                ctxtEmailIdCC.Text = loDlrMst[0].CEMAILCC;
                                ctxtEmailIdBCC.Text = loDlrMst[0].CEMAILBC;
                                ctxtMobile.Text = loDlrMst[0].CMOBILE;
                                // The record's NCATEGORY must be one of the loCategory numbers;
                                // otherwise Find returns null and reading CATEGORY throws.
                                Predicate<GetCategory> match = x => x.CATEGORYNO == loDlrMst[0].NCATEGORY;
                                cbCategory.Text = loCategory.Find(match).CATEGORY;
                                LayoutMain.DataContext = loDlrMst;
                                if (mListContainer.Count > 1)
                                    GrConrDealerProduct.ItemsSource = DeCompressor.Execute<List<DealerProductSC>>(mListContainer[1].ListItem);
                                else
                                    GrConrDealerProduct.ItemsSource = null;
                                if (mListContainer.Count > 2)
                                    GrConrDealerExchange.ItemsSource = DeCompressor.Execute<List<DealerExchangeSC>>(mListContainer[2].ListItem);
                                else
                                    GrConrDealerExchange.ItemsSource = null;
                            }
                        }
                    }
                }
            }
            // The loading state and the browse loading panel are cleared even when the result
            // failed.
            IsLoading = false;
            mBrowseBox.GridControl.ShowLoadingPanel = false;
        }
        /// <summary>
        /// On error, the crud transaction is cancelled and the error is shown. On success, the
        /// message uses the state, for example "Record Updated Successfully". The first record is
        /// reloaded only after a delete. The fields are then locked and the pager and role buttons
        /// are restored.
        /// </summary>
        private void mClient_GetDealerMasterUpdateCompleted(object sender, GetDealerMasterUpdateCompletedEventArgs e)
        {
            mClient.GetDealerMasterUpdateCompleted -= new EventHandler<GetDealerMasterUpdateCompletedEventArgs>(mClient_GetDealerMasterUpdateCompleted);
            if (e.Error != null)
            {
                crud.CancelTransaction();
                MessageHelper.Show(e.Error);
            }
            else
            {
                MessageHelper.Show("Record " + CurrCRUDState + " Successfully", CurrCRUDState+" Successfully", MsgBoxBtnType.Ok);
                if (!(CurrCRUDState == "Inserted" || CurrCRUDState == "Updated"))
                    FillRecords("Normal");
                EnableDisableControls(true);
                myPager.IsEnabled = true;
                Helper.RoleButton(crud, RolesDet);
            }
        }
        /// <summary>
        /// Blank input is allowed. The values 4, 5, 6 and 7 are refused: entering 5 shows the
        /// allowed list, cancels the change and clears the spinner. Any other number, such as 9,
        /// passes.
        /// </summary>
        private void OnEditValueChanging(object sender, EditValueChangingEventArgs e)
        {
            if (e.NewValue == null || e.NewValue.ToString().Trim() == string.Empty)
                return;
            decimal value = Convert.ToDecimal(e.NewValue);

            if (value == 4 || value == 5 || value == 6 || value == 7)     
            {
                MessageHelper.Show("Enter 0 Client Wise, 1 Branch Wise, 2 CTCL Group Wise, 3 CTCL IP Wise, 8 Internet Trading client", "Specify Values");
                e.IsCancel = true;
                spnCNTMapping.EditValue = "";
            }            
        }
        #endregion events

        #region ValidateForm Control
        /// <summary>
        /// Screen title text.
        /// </summary>
        public string GetTitle()
        {
            return "Dealer Master";
        }

        /// <summary>
        /// The dealer code box is the control that takes focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return ctxtDealerCode;
            }
        }
        #endregion ValidateForm Controls
        #region IDisposable
        /// <summary>
        /// Aborts the current service clients and removes the named handlers from them. Only the
        /// instances held in the fields at this point are affected. It then unhooks the control
        /// events by name and sets the shared fields to null or zero.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetDealerMasterViewCompleted -= new EventHandler<GetDealerMasterViewCompletedEventArgs>(mClient_GetDealerMasterViewCompleted);
                mClient.GetDealerMasterDetailsCompleted -= new EventHandler<GetDealerMasterDetailsCompletedEventArgs>(mClient_GetDealerMasterDetailsCompleted);
                mClient.GetDealerMasterUpdateCompleted -= new EventHandler<GetDealerMasterUpdateCompletedEventArgs>(mClient_GetDealerMasterUpdateCompleted);
                mClient.SearchDealerMasterCompleted -= new EventHandler<SearchDealerMasterCompletedEventArgs>(mClient_SearchDealerMasterCompleted);
                mClient = null;
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosDealerMasterCompleted -= new EventHandler<GetDosDealerMasterCompletedEventArgs>(mDos_GetDosDealerMasterCompleted);
                mDos = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                mSearchBox = null;
            }
            this.myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            this.ctxtDealerCode.LostFocus -= new RoutedEventHandler(ctxtDealerCode_LostFocus);
            this.cboBranchCode.PopupOpening -= new OpenPopupEventHandler(cboBranchCode_PopupOpening);
            this.cbCategory.KeyDown -= new KeyEventHandler(cbCategory_KeyDown);
            this.cbCategory.PopupOpened -= new RoutedEventHandler(cbCategory_PopupOpened);
            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);

            ln_RecNo = ln_MaxRecNo = 0;
            lcFirmumber = lcFinancialYear = CurrCRUDState = null;
            OptionCalledFor = string.Empty;
            lcSql = lcOowncode = sRepHdr = lcFieldname = lcColorStyle = lcStr = null;
            SelectedText = FieldHeader = FieldName = ColumnWidth = DataType = ColumnVisible = ColumnSummary = lo_MsgStr = tcSubString = null;
            lcFilter = tcMainstring = lcMainString = lcOrderBy = lcUDS_String = null;
            loDlrMst = null;
            loCategory = null;
            loCategory = null;
            RolesDet = null;
            lstShortcutInfo = null;
            loSelectedList = null;
            mListContainer = null;
            ListSearchComp = null;
            loProd = SelectedProd = null;
            loExch = SelectedExch = null;
            lcList = lcList2 = null;
            ListSearchDlr = null;
            dxWindow = null;
            _PrintOptionsSC = null;
            mBrowseBox = null;
            usrReportDealerMaster = null;
            documentPreview = null;
            generateCol = null;
            loBrs = loCrs = null;

 
        }
        #endregion IDisposable

    }
}
