/*
 * Maintains saved output layouts for a client, or for a family of clients, under a segment and a
 * format number. Each layout holds an ordered list of selected fields with captions, prefixes,
 * suffixes and formats, two exchange prefix/suffix tables, thirteen header and footer lines,
 * default buy/sell words, and file and e-mail options. Records are read through the master
 * service's view call. One completion handler fills the form, grids, lookup list and pager for
 * that call, and the user-state string tells apart normal loads, browse, Excel export and profile
 * copying. Toolbar delegates set CurrCRUDState before running a button handler, and many handlers
 * act only while it is "Inserted" or "Updated". Saving validates the form, flattens rows and form
 * values into tilde-separated lines, then compresses and uploads them as a .dat file; the update
 * service is called only after the upload completes.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Markup;
using AppControls;
using DevExpress.XtraReports.UI;
using FenraTo.MasterProxy;
using FenraTo.MISReportProxy;
using System.ServiceModel;
using System.Xml.Linq;
using System.Configuration;
using FenraTo.LDErrorWriter;
using FenraTo.CustomControl;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows.Input;
using System.Reflection;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.XtraRichEdit.API.Native;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UserDesigner;
using Model;
using TalteTra;

namespace FenraTo.Master.GeneralMaster
{
    public partial class QueryFiiConfDetails : BaseControl, IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// Receives the decompressed result containers of the service calls. Handlers set it to
        /// null before unpacking and then pick lists by position, such as [0] header or [1]
        /// details.
        /// </summary>
        List<ListContainer> mListContainer = null;
        /// <summary>
        /// Reassigned to a new client on every service call, so Dispose can only detach handlers
        /// from the client created last.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Separate client used only for the profile-template view request, so that request does
        /// not replace mClient.
        /// </summary>
        MasterServiceClient mClientX = null;
        MISReportsServiceClient MISReportProxy = null;
        /// <summary>
        /// Chooses the search-window column set in SearchColumnGenerator: 1 for Find (with segment
        /// and format columns), 2 for the client lookup opened from Add.
        /// </summary>
        int lnSearchNo = 1;
        /// <summary>
        /// Total record count taken from the view call's vCount. It is the upper bound checked by
        /// the Next and Previous pager buttons.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// One-based number of the record being viewed. It is passed to the view call as the record
        /// to fetch.
        /// </summary>
        System.Nullable<Int32> ln_RecNo = 1;
        App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Set just before a profile template is requested. The view handler then puts back the
        /// client code and name that the template binding overwrote, and clears the flag.
        /// </summary>
        bool IsProfile = false;
        string lcFirmumber = string.Empty;
        string lcFinancialYear = string.Empty;
        List<SegmentList> loMinApp = null;
        /// <summary>
        /// Decides what a search-window pick does: "AllClients" fills the client fields and
        /// "AllProfileClients" fills the profile fields. Any other value fetches the picked record.
        /// It also decides how the letter filter's SQL fragment starts.
        /// </summary>
        string lcSearchType = "ExistingClients";
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted", "Find" or "Normal". It gates editing handlers,
        /// is sent to the update service as the operation, and appears in the success message.
        /// </summary>
        string CurrCRUDState = string.Empty;
        List<tbllds> lstShortcutInfo = null;
        Random RandomNumber = new Random();
        SearchBox mBrowseBox = new SearchBox();
        LDSearchWindow mSearchBox = new LDSearchWindow();
        string lo_MsgStr = string.Empty;
        string lcPrefix = string.Empty;
        string lcSuffix = string.Empty;
        string lcCaptionHeader = string.Empty;
        string lcclientcode = string.Empty;
        string lcclientname = string.Empty;
        string lcsegment = string.Empty;
        string lcformatnumber = string.Empty;
        string lcemailbody = string.Empty;
        string lcSelection = string.Empty;
        string lcOrdfldvalue = string.Empty;
        string lcHeaderfldvalue = string.Empty;
        string lcPrefixvalue = string.Empty;
        string lcSuffixvalue = string.Empty;
        string lcFormatvalue = string.Empty;
        string lcExcelcolumn = string.Empty;
        string lcRetfldvalue = string.Empty;
        string lcBuydefault = string.Empty;
        string lcSelldefault = string.Empty;
        string lcBuydefault1 = string.Empty;
        string lcSelldefault1 = string.Empty;
        string lcSquareBuydefault = string.Empty;
        string lcSquareSelldefault = string.Empty;
        string lcHeader1 = string.Empty;
        string lcHeader2 = string.Empty;
        string lcHeader3 = string.Empty;
        string lcHeader4 = string.Empty;
        string lcHeader5 = string.Empty;
        string lcHeader6 = string.Empty;
        string lcHeader7 = string.Empty;
        string lcHeader8 = string.Empty;
        string lcHeader9 = string.Empty;
        string lcHeader10 = string.Empty;
        string lcHeader11 = string.Empty;
        string lcHeader12 = string.Empty;
        string lcHeader13 = string.Empty;
        string lcFooter1 = string.Empty;
        string lcFooter2 = string.Empty;
        string lcFooter3 = string.Empty;
        string lcFooter4 = string.Empty;
        string lcFooter5 = string.Empty;
        string lcFooter6 = string.Empty;
        string lcFooter7 = string.Empty;
        string lcFooter8 = string.Empty;
        string lcFooter9 = string.Empty;
        string lcFooter10 = string.Empty;
        string lcFooter11 = string.Empty;
        string lcFooter12 = string.Empty;
        string lcFooter13 = string.Empty;
        string lcExchPrefixvalue = string.Empty;
        string lcExchSufixvalue = string.Empty;
        string lcExchPrefixvalue1 = string.Empty;
        string lcExchSufixvalue1 = string.Empty;
        string lcGroupvalue = string.Empty;
        string lcFiletype = string.Empty;
        string lcTradeWiseDetail = string.Empty;
        string lcGroupBy = string.Empty;
        string lcFileNameing = string.Empty;
        string lcVerticalContract = string.Empty;
        string lcFileSeprator = string.Empty;
        string lcEmailID = string.Empty;
        string lcSubject = string.Empty;
        string lcExchangecase = string.Empty;
        string lcBuysellseperate = string.Empty;
        string lcShowheader = string.Empty;
        string lcExportfile = string.Empty;
        string filename = string.Empty;
        /// <summary>
        /// Working copy of the selection rows. Insert, delete and edit act on it, and it is rebuilt
        /// from the grid's source after some changes.
        /// </summary>
        ObservableCollection<GetQueryFIIConfDetailsSC> loBrowse22 = new ObservableCollection<GetQueryFIIConfDetailsSC>();
        string lcSql = string.Empty;
        string lcOowncode = string.Empty;
        string lcSegment = string.Empty;
        string lcClientCode = string.Empty;
        string lcClientName = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        string lcFrmt = string.Empty;
        ObservableCollection<GetQueryFIIConfDetailsSC> loBrow = new ObservableCollection<GetQueryFIIConfDetailsSC>();
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        string lcSearchCode = string.Empty;
        string lcCode = string.Empty;
        string tcSubString = string.Empty;
        string lcFilter = string.Empty;
        string lcRetriveField = string.Empty;
        string lcGroupFieldName = string.Empty;
        string lcProfileClientCode = string.Empty;
        string lcSegmentName = string.Empty;
        List<Model.tblld> lstSegment = new List<Model.tblld>();
        List<Model.tblld> lstFileType = new List<Model.tblld>();
        List<Model.tblld> lstExchFileOutput = new List<Model.tblld>();
        List<Model.tblld> lstBuySellSeperatSheet = new List<Model.tblld>();
        List<Model.tblld> lstShowHeader = new List<Model.tblld>();
        List<Model.tblld> lstFormat = new List<Model.tblld>();
        List<GetFIIExchangeSC> loExchValues = null;
        /// <summary>
        /// Points to the same list as loQueryFIIHeader after each view load. GenerateExcelFile
        /// reads its count to choose between fetching and exporting directly.
        /// </summary>
        List<GetQueryFIIConfHeaderSC> loQueryFIIEntire = null;
        List<GetQueryFIIConfHeaderSC> loQueryFIIHeader = null;
        List<GetQueryFIIConfDetailsSC> loQueryFIIDetails = null;
        List<GetFIIExchangeSC> loQueryFIIExchange = null;
        List<GetFIIExchangeSC> loQueryFIIExchange1 = null;
        /// <summary>
        /// Lookup rows that map a selection name to its cash and non-cash retrieve values and group
        /// names. Adding or editing a row reads element [0] of the match, so the selected name must
        /// be present here.
        /// </summary>
        List<GetFIILookUpSC> loFIILookUp = null;
        /// <summary>
        /// Both check boxes are captured from their Loaded events, so they stay null until the
        /// control has loaded. ValidateControls tests chkFamilyProfileSetting for null for this
        /// reason.
        /// </summary>
        CheckEdit chkProfileSetting;
        CheckEdit chkFamilyProfileSetting;
        List<GetQueryFIIConfDetailsSC> loList = null;
        /// <summary>
        /// A new uploader is created on each save. Its completion handler starts the update call.
        /// </summary>
        Uploader objUploader;
        List<ListContainer> mContainer = null;
        #endregion

        #region UserDefinedFunction
        public QueryFiiConfDetails()
        {
            // InitializeComponent must run first, because every later step touches controls that
            // are created from the markup.
            InitializeComponent();
            _CurrCRUDControl = crud;
            crud.control = ctxtClientCode;
            loMinApp = new List<SegmentList>();
            loMinApp.Add(new SegmentList { Segment = "Cash Segment" });
            loMinApp.Add(new SegmentList { Segment = "Derivatives Segment" });
            // The segment list is bound before ClearControls. Setting SelectedIndex 0 there then
            // selects "Cash Segment", which later branches compare against by text.
            cbSegment.ItemsSource = loMinApp;
            ClearControls();
            ShortCutBind();
            // Starts the first asynchronous load. The form is filled later, in the view completion
            // handler, not here.
            FillRecords(CalledType.Normal);
            MyControlManager.SetIsRequired(ctxtClientName, true);
            MyControlManager.SetIsRequired(cbSegment, true);
            // Wires the toolbar delegates. Without this step the toolbar buttons do nothing on
            // this screen.
            CrudAction();
            leFamily.PopupClosed += new ClosePopupEventHandler(leFamily_PopupClosed);
        }

        /// <summary>
        /// Fills the shortcut help grid with one row per toolbar action: caption, key combination,
        /// description and, for Add, Edit and Delete, an extra code string.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1="Add",STr2="Alt + A",STr3="Add new Data",STr4="FIIXLSADD"});
            lstShortcutInfo.Add(new tbllds { STr1="Edit",STr2="Alt + E",STr3="Edit Previous Data",STr4="FIIXLSEDIT"});
            lstShortcutInfo.Add(new tbllds { STr1="Delete",STr2="Alt + X",STr3="Delete Data",STr4="FIIXLSDELETE"});
            lstShortcutInfo.Add(new tbllds { STr1="Save",STr2="Alt + S",STr3="Save Data"});
            lstShortcutInfo.Add(new tbllds { STr1="Search",STr2="Alt + F",STr3="Search Data"});
            lstShortcutInfo.Add(new tbllds { STr1="Cancel",STr2="Alt + C",STr3="Cancel Data"});
            lstShortcutInfo.Add(new tbllds { STr1="Browse",STr2="Alt + B",STr3="Browse Data"});
            lstShortcutInfo.Add(new tbllds { STr1="Excel",STr2="Alt + Q",STr3="Export to Excel"});
            lstShortcutInfo.Add(new tbllds { STr1="Print",STr2="Alt + P",STr3="Print Data"});
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Exports the browse list to Excel. With exactly one loaded header it opens a fresh browse
        /// box and requests the list with the Excel state, and the view handler then exports. With
        /// more than one it exports the browse grid that FillRecords already filled. With none it
        /// shows a message.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                if (loQueryFIIEntire != null && loQueryFIIEntire.Count == 1)
                {
                    // The browse box is replaced so the export request gets a grid with the six
                    // browse columns and no stale rows.
                    mBrowseBox = new SearchBox();
                    if (mBrowseBox.GridControl.ItemsSource == null)
                    {
                        GenerateBrowseWindow();
                        mBrowseBox.Open(true);
                        FillRecords(CalledType.Excel);
                    }
                }
                else if (loQueryFIIEntire != null && loQueryFIIEntire.Count > 1)
                {
                    // The report heading carries the current financial year. The field and colour
                    // lists are pipe-separated and paired by position: FIBSACCT with Cyan,
                    // CSEGMENT with Yellow.
                    sRepHdr = "FII : IC- XLS Field Master Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "FIBSACCT|CSEGMENT|";
                    lcColorStyle = "Cyan|Yellow|";
                    lcStr = ExportToExcel.ExportDataGrid(mBrowseBox.GridControl, "FII_IC_XLS_Field_Master", "FII_IC_XLS_Field_Master", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                    // The filter is cleared after export so a filter applied for the export does
                    // not stay on the grid.
                    mBrowseBox.GridControl.FilterString = string.Empty;
                    if (!string.IsNullOrWhiteSpace(lcStr))
                        MessageHelper.Show(lcStr, "Export Done", "");
                }
                else
                    MessageHelper.Show("No record found for Export to Excel.");
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Binds each toolbar action to its button handler. Insert, update, delete and find set
        /// CurrCRUDState first, because those handlers and later events such as popup close, row
        /// add and row delete read that state.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
            crud.SaveFunc = () => { btnSave_Click(null, null); return true; };
            crud.ExcelFunc = () => { btnExcel_Click(null, null); return true; };
            crud.SearchFunc = () => { CurrCRUDState = "Find"; btnFind_Click(null, null); return true; };
            crud.BrowseFunc = () => { btnBrws_Click(null, null); return true; };
            // Cancel returns to view mode: it clears the form, reloads from the first record,
            // locks the fields, unchecks and locks both profile check boxes and re-enables the
            // pager. The check boxes must already be loaded, since they are dereferenced here.
            crud.CancelFunc = () =>
            {
                CurrCRUDState = "Normal";
                ClearControls();
                FillRecords(CalledType.Normal);
                EnableDisableControls(true);
                chkFamilyProfileSetting.IsChecked = false;
                chkProfileSetting.IsChecked = false;
                chkFamilyProfileSetting.IsReadOnly = true;
                chkProfileSetting.IsReadOnly = true;
                leFamily.Text = string.Empty;
                ln_RecNo = 1; myPager._CurrRec = 1; myPager.IsEnabled = true;
                // Focus is queued on the dispatcher so it runs after the current UI work has
                // finished and is not taken back by the control that had it.
                this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientCode.Focus(); }));
                return true;
            };
            crud.InfoFunc = () => { InfoClick(); return true; };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// A true argument puts the form in view mode, with fields read-only and the family picker
        /// and letter body disabled. False opens them for editing. The seven selection-grid columns
        /// are locked in both modes because rows are edited through the side editors and the
        /// add/edit buttons.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            // The family picker and letter body use IsEnabled rather than IsReadOnly, so their
            // value is the inverse of the argument.
            leFamily.IsEnabled = tcEnable ? false : true;
            ctxtClientCode.IsReadOnly = tcEnable;
            ctxtClientName.IsReadOnly = tcEnable;
            cbSegment.IsReadOnly = tcEnable;
            spnFormatNumber.IsReadOnly = tcEnable;
            cbSelection.IsReadOnly = tcEnable;
            ctxtCaptionHeader.IsReadOnly = tcEnable;
            ctxtPrefix.IsReadOnly = tcEnable;
            ctxtSuffix.IsReadOnly = tcEnable;
            cbFormat.IsReadOnly = tcEnable;
            chkActiveHidden.IsReadOnly = tcEnable;
            ctxtBuyValue.IsReadOnly = tcEnable;
            ctxtSellValue.IsReadOnly = tcEnable;
            ctxtBuyValue1.IsReadOnly = tcEnable;
            ctxtSellValue1.IsReadOnly = tcEnable;
            ctxtSquareOffBuyValue.IsReadOnly = tcEnable;
            ctxtSquareOffSellValue.IsReadOnly = tcEnable;
            chkTradeWiseDetails.IsReadOnly = tcEnable;
            chkShowGroupByTotal.IsReadOnly = tcEnable;
            cbFileType.IsReadOnly = tcEnable;
            ctxtFileName.IsReadOnly = tcEnable;
            chkVerticalContract.IsReadOnly = tcEnable;
            ctxtFileSeperator.IsReadOnly = tcEnable;
            cbExchFileOutput.IsReadOnly = tcEnable;
            cbBuysellSeperateSheet.IsReadOnly = tcEnable;
            cbShowHeader.IsReadOnly = tcEnable;
            ctxtEmailId.IsReadOnly = tcEnable;
            ctxtSubject.IsReadOnly = tcEnable;
            ctxtBodyofLetter.IsEnabled = tcEnable ? false : true;
            ctxtHeader1.IsReadOnly = tcEnable;
            ctxtHeader2.IsReadOnly = tcEnable;
            ctxtHeader3.IsReadOnly = tcEnable;
            ctxtHeader4.IsReadOnly = tcEnable;
            ctxtHeader5.IsReadOnly = tcEnable;
            ctxtHeader6.IsReadOnly = tcEnable;
            ctxtHeader7.IsReadOnly = tcEnable;
            ctxtHeader8.IsReadOnly = tcEnable;
            ctxtHeader9.IsReadOnly = tcEnable;
            ctxtHeader10.IsReadOnly = tcEnable;
            ctxtHeader11.IsReadOnly = tcEnable;
            ctxtHeader12.IsReadOnly = tcEnable;
            ctxtHeader13.IsReadOnly = tcEnable;
            ctxtFooter1.IsReadOnly = tcEnable;
            ctxtFooter2.IsReadOnly = tcEnable;
            ctxtFooter3.IsReadOnly = tcEnable;
            ctxtFooter4.IsReadOnly = tcEnable;
            ctxtFooter5.IsReadOnly = tcEnable;
            ctxtFooter6.IsReadOnly = tcEnable;
            ctxtFooter7.IsReadOnly = tcEnable;
            ctxtFooter8.IsReadOnly = tcEnable;
            ctxtFooter9.IsReadOnly = tcEnable;
            ctxtFooter10.IsReadOnly = tcEnable;
            ctxtFooter11.IsReadOnly = tcEnable;
            ctxtFooter12.IsReadOnly = tcEnable;
            ctxtFooter13.IsReadOnly = tcEnable;
            spnProfileFormatNumber.IsReadOnly = tcEnable;
            GrConQueryFIIMaster.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConQueryFIIMaster.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConQueryFIIMaster.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConQueryFIIMaster.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConQueryFIIMaster.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConQueryFIIMaster.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            GrConQueryFIIMaster.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            // In both exchange grids column 0, the exchange code, stays locked. Columns 1 and 2
            // (prefix and suffix) become editable only in edit mode.
            if (tcEnable)
            {
                GrConQueryExchange.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConQueryExchange.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConQueryExchange.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                GrConQueryExchange.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConQueryExchange.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConQueryExchange.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }

            if (tcEnable)
            {
                GrConQueryExchangeA.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConQueryExchangeA.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConQueryExchangeA.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                GrConQueryExchangeA.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConQueryExchangeA.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConQueryExchangeA.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            return null;
        }

        /// <summary>
        /// Checks the form before saving and returns false on the first failure after showing a
        /// message. Most failures cancel the toolbar transaction, disable the pager and queue focus
        /// to the offending field. The checks run in order: client or family, at least one
        /// selection row, non-blank captions, non-blank exchange prefixes and suffixes, file type,
        /// then separator.
        /// </summary>
        public bool ValidateControls()
        {
            Boolean lError = false;
            Boolean lbln_FocusRow = false;
            ErrorWindow.Result lnResult;

            lo_MsgStr = string.Empty;
            lcPrefix = string.Empty; lcSuffix = string.Empty;
            lError = true;
            lbln_FocusRow = false;
            // With the family box loaded and unchecked, a client code and client name are
            // required. With it checked, a family code is required instead and the client fields
            // are not tested.
            if (chkFamilyProfileSetting != null)
            {
                if ((!chkFamilyProfileSetting.IsChecked.GetValueOrDefault() && chkFamilyProfileSetting.IsChecked.HasValue) && string.IsNullOrEmpty(ctxtClientCode.Text))
                {
                    crud.CancelTransaction(); myPager.IsEnabled = false;
                    lnResult = MessageHelper.Show("Client Code cannnot be Empty", "Client Code Problem");
                    this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientCode.Focus(); }));
                    return false;
                }
            }
            if (chkFamilyProfileSetting != null)
            {
                if ((!chkFamilyProfileSetting.IsChecked.GetValueOrDefault() && chkFamilyProfileSetting.IsChecked.HasValue) && string.IsNullOrEmpty(ctxtClientName.Text))
                {
                    crud.CancelTransaction(); myPager.IsEnabled = false;
                    lnResult = MessageHelper.Show("Client Name cannot be Left Empty", "Client Name Problem");
                    this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientName.Focus(); }));
                    return false;
                }
            }
            if (chkFamilyProfileSetting != null)
            {
                if (chkFamilyProfileSetting.IsChecked.GetValueOrDefault() && chkFamilyProfileSetting.IsChecked.HasValue)
                {
                    if (string.IsNullOrWhiteSpace(leFamily.Text))
                    {
                        MessageHelper.Show("family Code cannnot be Empty"); return false;
                    }
                }
            }

            // Before the family box has loaded the client code and name are always required. The
            // remaining checks run only in this else-if chain.
            if (chkFamilyProfileSetting == null && string.IsNullOrEmpty(ctxtClientCode.Text))
            {
                crud.CancelTransaction(); myPager.IsEnabled = false;
                lnResult = MessageHelper.Show("Client Code cannnot be Empty", "Client Code Problem");
                this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientCode.Focus(); }));
                return false;
            }
            else if (chkFamilyProfileSetting == null && string.IsNullOrEmpty(ctxtClientName.Text))
            {
                crud.CancelTransaction(); myPager.IsEnabled = false;
                lnResult = MessageHelper.Show("Client Name cannnot be Empty", "Client Name Problem");
                this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientName.Focus(); }));
                return false;
            }
            else if (GrConQueryFIIMaster.VisibleRowCount == 0)
            {
                crud.CancelTransaction(); myPager.IsEnabled = false;
                lnResult = MessageHelper.Show("No Selection Criteria Selected", "Selection Criteria Problem");
                this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientName.Focus(); }));
                return false;
            }
            else
            {
                // Stops at the first row whose caption is blank or whitespace. Captions are read
                // from the grid's visible rows, so rows hidden by a filter are not checked.
                for (int lnI = 0; lnI <= GrConQueryFIIMaster.VisibleRowCount - 1; lnI++)
                {
                    lcCaptionHeader = (string)GrConQueryFIIMaster.GetCellValue(lnI, "CHEADERVALUE");
                    if (string.IsNullOrWhiteSpace(lcCaptionHeader))
                    {
                        lbln_FocusRow = true;
                        break;
                    }
                }

                if (lbln_FocusRow)
                {
                    crud.CancelTransaction(); myPager.IsEnabled = false;
                    lnResult = MessageHelper.Show("Caption/Header Cannot be Left Empty", "Caption/Header Problem");
                    this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientName.Focus(); }));
                    return false;
                }

                else
                {
                    lbln_FocusRow = false;
                    // Both exchange grids are scanned into the same flag, so a blank in either
                    // grid fails the check. The message is built from the last prefix or suffix
                    // read.
                    for (int lnI = 0; lnI <= GrConQueryExchange.VisibleRowCount - 1; lnI++)
                    {
                        lcPrefix = (string)GrConQueryExchange.GetCellValue(lnI, "CPREFIXVALUE");
                        if (lcPrefix.Trim() == "")
                        {
                            lbln_FocusRow = true;
                            break;
                        }
                        lcSuffix = (string)GrConQueryExchange.GetCellValue(lnI, "CSUFFIXVALUE");
                        if (lcSuffix.Trim() == "")
                        {
                            lbln_FocusRow = true;
                            break;
                        }
                    }

                    for (int lnI = 0; lnI <= GrConQueryExchangeA.VisibleRowCount - 1; lnI++)
                    {
                        lcPrefix = (string)GrConQueryExchangeA.GetCellValue(lnI, "CPREFIXVALUE1");
                        if (lcPrefix.Trim() == "")
                        {
                            lbln_FocusRow = true;
                            break;
                        }
                        lcSuffix = (string)GrConQueryExchangeA.GetCellValue(lnI, "CSUFFIXVALUE1");
                        if (lcSuffix.Trim() == "")
                        {
                            lbln_FocusRow = true;
                            break;
                        }
                    }

                    if (lbln_FocusRow)
                    {
                        myPager.IsEnabled = false;
                        crud.CancelTransaction();
                        lnResult = MessageHelper.Show("Exchange " + ((lcPrefix.Trim() == string.Empty) ? lcSuffix : lcPrefix) + " Field value Cannot be Left Empty", "Exchange Prefix/Suffix Problem");
                        this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientName.Focus(); }));
                        return false;
                    }
                    else if (string.IsNullOrWhiteSpace(cbFileType.Text))
                    {
                        myPager.IsEnabled = false;
                        crud.CancelTransaction();
                        lnResult = MessageHelper.Show("Default Output File-Type cannnot be Empty", "File-Type Problem");
                        this.Dispatcher.BeginInvoke((Action)(() => { cbFileType.Focus(); }));
                        return false;
                    }
                    else if ((ctxtFileSeperator.Text.Trim() == string.Empty) && ((cbFileType.Text == "Txt") || (cbFileType.Text == "Csv")))
                    {
                        // A separator is required only when the file type text is exactly "Txt" or
                        // "Csv". Other types may leave it blank.
                        myPager.IsEnabled = false;
                        crud.CancelTransaction(); lnResult = MessageHelper.Show("File Seprator cannot be Left Empty", "File Seprator Problem");
                        this.Dispatcher.BeginInvoke((Action)(() => { ctxtFileSeperator.Focus(); }));
                        return false;
                    }
                    else
                    {
                        // lo_MsgStr is emptied at the start of the method, so this branch returns
                        // true unless something sets it in between.
                        if (lo_MsgStr != "")
                        {
                            MessageHelper.Show(lo_MsgStr);
                            lError = false;
                            myPager.IsEnabled = false;
                            crud.CancelTransaction(); EnableDisableControls(false);
                        }
                        else { lError = true; }
                        return lError;
                    }
                }
            }

        }

        /// <summary>
        /// Builds one text line per selection row, uploads it and lets the upload-completed handler
        /// call the update service. No labels are written into a line, so a field is known only by
        /// its position. The order is: selection fields, retrieve value, buy/sell defaults,
        /// thirteen headers, thirteen footers, first exchange table, group, file options, e-mail,
        /// output flags, second exchange table, then the second buy/sell pair.
        /// </summary>
        private void GenerateUploadDataFile()
        {
            lcclientcode = ctxtClientCode.Text;
            lcclientname = ctxtClientName.Text;
            lcsegment = cbSegment.Text;
            lcformatnumber = spnFormatNumber.Text.Trim();
            lcemailbody = ctxtBodyofLetter.Text;

            // Every part is reset so values from an earlier save cannot leak into this one, since
            // all of them are fields rather than locals.
            lcSelection = string.Empty; lcOrdfldvalue = string.Empty; lcHeaderfldvalue = string.Empty;
            lcPrefixvalue = string.Empty; lcSuffixvalue = string.Empty; lcFormatvalue = string.Empty;
            lcExcelcolumn = string.Empty; lcRetfldvalue = string.Empty; lcBuydefault = string.Empty;
            lcSelldefault = string.Empty; lcBuydefault1 = string.Empty; lcSelldefault1 = string.Empty;
            lcSquareBuydefault = string.Empty; lcSquareSelldefault = string.Empty;
            lcHeader1 = string.Empty; lcHeader2 = string.Empty; lcHeader3 = string.Empty;
            lcHeader4 = string.Empty; lcHeader5 = string.Empty; lcHeader6 = string.Empty;
            lcHeader7 = string.Empty; lcHeader8 = string.Empty; lcHeader9 = string.Empty;
            lcHeader10 = string.Empty; lcHeader11 = string.Empty; lcHeader12 = string.Empty; lcHeader13 = string.Empty;
            lcFooter1 = string.Empty; lcFooter2 = string.Empty; lcFooter3 = string.Empty;
            lcFooter4 = string.Empty; lcFooter5 = string.Empty; lcFooter6 = string.Empty;
            lcFooter7 = string.Empty; lcFooter8 = string.Empty; lcFooter9 = string.Empty;
            lcFooter10 = string.Empty; lcFooter11 = string.Empty; lcFooter12 = string.Empty; lcFooter13 = string.Empty;
            lcExchPrefixvalue = string.Empty; lcExchSufixvalue = string.Empty; lcExchPrefixvalue1 = string.Empty;
            lcExchSufixvalue1 = string.Empty; lcGroupvalue = string.Empty; lcFiletype = string.Empty; lcTradeWiseDetail = string.Empty;
            lcGroupBy = string.Empty; lcFileNameing = string.Empty; lcVerticalContract = string.Empty; lcFileSeprator = string.Empty;
            lcEmailID = string.Empty; lcSubject = string.Empty; lcExchangecase = string.Empty;
            lcBuysellseperate = string.Empty; lcShowheader = string.Empty; lcExportfile = string.Empty;



            // Each exchange row adds "CODE=VALUE;" to the prefix and suffix strings. For example,
            // rows X1/P1/S1 and X2/P2/S2 give "X1=P1;X2=P2;~" and "X1=S1;X2=S2;~" once the closing
            // tilde is added. GetFIIExchange splits this same shape back into rows.
            for (int iRow = 0; iRow <= GrConQueryExchange.VisibleRowCount - 1; iRow++)
            {
                lcExchPrefixvalue = lcExchPrefixvalue + GrConQueryExchange.GetCellValue(iRow, "CCODE").ToString().Trim() + "=" + GrConQueryExchange.GetCellValue(iRow, "CPREFIXVALUE").ToString().Trim() + ";";
                lcExchSufixvalue = lcExchSufixvalue + GrConQueryExchange.GetCellValue(iRow, "CCODE").ToString().Trim() + "=" + GrConQueryExchange.GetCellValue(iRow, "CSUFFIXVALUE").ToString().Trim() + ";";
            }
            lcExchPrefixvalue = lcExchPrefixvalue.Trim() + "~";
            lcExchSufixvalue = lcExchSufixvalue.Trim() + "~";

            for (int iRow = 0; iRow <= GrConQueryExchangeA.VisibleRowCount - 1; iRow++)
            {
                lcExchPrefixvalue1 = lcExchPrefixvalue1 + GrConQueryExchangeA.GetCellValue(iRow, "CCODE").ToString().Trim() + "=" + GrConQueryExchangeA.GetCellValue(iRow, "CPREFIXVALUE1").ToString().Trim() + ";";
                lcExchSufixvalue1 = lcExchSufixvalue1 + GrConQueryExchangeA.GetCellValue(iRow, "CCODE").ToString().Trim() + "=" + GrConQueryExchangeA.GetCellValue(iRow, "CSUFFIXVALUE1").ToString().Trim() + ";";
            }
            lcExchPrefixvalue1 = lcExchPrefixvalue1.Trim() + "~";
            lcExchSufixvalue1 = lcExchSufixvalue1.Trim() + "~";

            // Form-level values are rebuilt inside the loop and written into every row's line, so
            // each line carries the full header, footer and option set next to its own field
            // settings.
            for (int iRow = 0; iRow <= GrConQueryFIIMaster.VisibleRowCount - 1; iRow++)
            {
                
                lcSelection = GrConQueryFIIMaster.GetCellValue(iRow, "CFIELDNAME").ToString().Trim() + "~";
                lcOrdfldvalue = GrConQueryFIIMaster.GetCellValue(iRow, "NORDERNUMBER").ToString().Trim() + "~";
                lcHeaderfldvalue = GrConQueryFIIMaster.GetCellValue(iRow, "CHEADERVALUE").ToString().Trim() + "~";
                // Several fields end in " ~" instead of "~", which keeps a blank value as a single
                // space between the separators.
                lcPrefixvalue = GrConQueryFIIMaster.GetCellValue(iRow, "CPREFIXVALUE").ToString().Trim() + " ~";
                lcSuffixvalue = GrConQueryFIIMaster.GetCellValue(iRow, "CSUFFIXVALUE").ToString().Trim() + " ~";
                lcFormatvalue = GrConQueryFIIMaster.GetCellValue(iRow, "CFORMATVALUE").ToString().Trim() + " ~";
                lcExcelcolumn = GrConQueryFIIMaster.GetCellValue(iRow, "NEXCELCOLUMN").ToString().Trim() + " ~";

                string lcSeleStr = lcSelection.Replace("~", "");
                // Outside insert mode the retrieve value is looked up again from loFIILookUp by
                // selection name: cash value for "Cash Segment", otherwise the non-cash value. In
                // insert mode it is taken from the row's CRETRIVEFIELD cell.
                if (CurrCRUDState.ToString() != "Inserted")
                {
                    lcRetfldvalue = string.Empty;
                    if (loFIILookUp.Where(x => x.CSELECTION == lcSeleStr).ToList() != null && loFIILookUp.Where(x => x.CSELECTION == lcSeleStr).ToList().Count > 0)
                    {
                        if (lcsegment == "Cash Segment")
                            lcRetfldvalue = loFIILookUp.Where(x => x.CSELECTION == lcSeleStr).ToList()[0].CCASHFIELDVALUE;
                        else
                            lcRetfldvalue = loFIILookUp.Where(x => x.CSELECTION == lcSeleStr).ToList()[0].CFOFIELDVALUE;
                    }
                }
                else
                    lcRetfldvalue = GrConQueryFIIMaster.GetCellValue(iRow, "CRETRIVEFIELD").ToString().Trim();
                // A blank retrieve value becomes " ~", matching the padding used for the other
                // optional fields.
                lcRetfldvalue = lcRetfldvalue.Trim() == string.Empty ? " ~" : lcRetfldvalue.Trim() + "~";
                lcBuydefault = ctxtBuyValue.Text.Trim() + " ~";
                lcSelldefault = ctxtSellValue.Text.Trim() + " ~";
                lcBuydefault1 = ctxtBuyValue1.Text.Trim() + " ~";
                lcSelldefault1 = ctxtSellValue1.Text.Trim() + " ~";
                lcSquareBuydefault = ctxtSquareOffBuyValue.Text.Trim() + " ~";
                lcSquareSelldefault = ctxtSquareOffSellValue.Text.Trim() + " ~";
                lcHeader1 = ctxtHeader1.Text.Trim() + " ~"; lcHeader2 = ctxtHeader2.Text.Trim() + " ~";
                lcHeader3 = ctxtHeader3.Text.Trim() + " ~"; lcHeader4 = ctxtHeader4.Text.Trim() + " ~";
                lcHeader5 = ctxtHeader5.Text.Trim() + " ~"; lcHeader6 = ctxtHeader6.Text.Trim() + " ~";
                lcHeader7 = ctxtHeader7.Text.Trim() + " ~"; lcHeader8 = ctxtHeader8.Text.Trim() + " ~";
                lcHeader9 = ctxtHeader9.Text.Trim() + " ~"; lcHeader10 = ctxtHeader10.Text.Trim() + " ~";
                lcHeader11 = ctxtHeader11.Text.Trim() + " ~"; lcHeader12 = ctxtHeader12.Text.Trim() + " ~";
                lcHeader13 = ctxtHeader13.Text.Trim() + " ~";
                lcFooter1 = ctxtFooter1.Text.Trim() + " ~"; lcFooter2 = ctxtFooter2.Text.Trim() + " ~";
                lcFooter3 = ctxtFooter3.Text.Trim() + " ~"; lcFooter4 = ctxtFooter4.Text.Trim() + " ~";
                lcFooter5 = ctxtFooter5.Text.Trim() + " ~"; lcFooter6 = ctxtFooter6.Text.Trim() + " ~";
                lcFooter7 = ctxtFooter7.Text.Trim() + " ~"; lcFooter8 = ctxtFooter8.Text.Trim() + " ~";
                lcFooter9 = ctxtFooter9.Text.Trim() + " ~"; lcFooter10 = ctxtFooter10.Text.Trim() + " ~";
                lcFooter11 = ctxtFooter11.Text.Trim() + " ~"; lcFooter12 = ctxtFooter12.Text.Trim() + " ~";
                lcFooter13 = ctxtFooter13.Text.Trim() + " ~";

                lcGroupvalue = GrConQueryFIIMaster.GetCellValue(iRow, "CGROUPFIELDNAME").ToString().Trim();
                lcGroupvalue = lcGroupvalue.Trim() == string.Empty ? " ~" : lcGroupvalue.Trim() + " ~";
                lcFiletype = cbFileType.Text.Trim() + "~";
                // Check boxes become "Y" or "N". A null (indeterminate) state counts as "N",
                // because GetValueOrDefault returns false for it.
                lcTradeWiseDetail = (chkTradeWiseDetails.IsChecked.GetValueOrDefault() && chkTradeWiseDetails.IsChecked.HasValue ? "Y" : "N") + "~";
                lcGroupBy = (chkShowGroupByTotal.IsChecked.GetValueOrDefault() && chkShowGroupByTotal.IsChecked.HasValue ? "Y" : "N") + "~";
                lcFileNameing = ctxtFileName.Text.Trim() + " ~";
                lcVerticalContract = (chkVerticalContract.IsChecked.GetValueOrDefault() && chkVerticalContract.IsChecked.HasValue ? "Y" : "N") + " ~";
                lcFileSeprator = ctxtFileSeperator.Text.Trim() + "~";
                lcEmailID = ctxtEmailId.Text.Trim() + " ~";
                lcSubject = ctxtSubject.Text.Trim() + " ~";
                // Only the first character of the exchange-output text is kept. For example, "2
                // One File Exch Wise Sheet" gives "2", and the view handler maps "2" back to that
                // label when loading.
                lcExchangecase = cbExchFileOutput.Text.Trim().Substring(0, 1) + " ~";
                // "Yes" gives "1" and any other text gives "0", for both the separate-sheet and
                // show-header options.
                lcBuysellseperate = ((cbBuysellSeperateSheet.Text.Trim() == "Yes") ? "1" : "0") + " ~";
                lcShowheader = ((cbShowHeader.Text.Trim() == "Yes") ? "1" : "0") + " ~";


                // Appends this row's complete line. Changing the order here changes the meaning of
                // every field after the change.
                lcExportfile = lcExportfile + lcSelection + lcOrdfldvalue + lcHeaderfldvalue + lcPrefixvalue + lcSuffixvalue + lcFormatvalue + lcExcelcolumn + lcRetfldvalue + lcBuydefault + lcSelldefault + lcSquareBuydefault + lcSquareSelldefault + lcHeader1 + lcHeader2 + lcHeader3 + lcHeader4 + lcHeader5 + lcHeader6 + lcHeader7 + lcHeader8 + lcHeader9 + lcHeader10 + lcHeader11 + lcHeader12 + lcHeader13 + lcFooter1 + lcFooter2 + lcFooter3 + lcFooter4 + lcFooter5 + lcFooter6 + lcFooter7 + lcFooter8 + lcFooter9 + lcFooter10 + lcFooter11 + lcFooter12 + lcFooter13 + lcExchPrefixvalue + lcExchSufixvalue + lcGroupvalue + lcFiletype + lcTradeWiseDetail + lcGroupBy + lcFileNameing + lcVerticalContract + lcFileSeprator + lcEmailID + lcSubject + lcExchangecase + lcBuysellseperate + lcShowheader + lcExchPrefixvalue1 + lcExchSufixvalue1 + lcBuydefault1 + lcSelldefault1;
                // Lines are joined with Environment.NewLine and no newline follows the last one.
                // For three rows the text holds exactly two line breaks.
                if (iRow != GrConQueryFIIMaster.VisibleRowCount - 1)
                {
                    lcExportfile = lcExportfile + Environment.NewLine;
                }
            }

            // The file name joins a random number from 1 to 999999 with the UTC time of day
            // stripped of ':' and '.', then adds ".dat". This makes name clashes between uploads
            // unlikely but not impossible.
            filename = string.Format("{0}{1}", RandomNumber.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".dat";
            // The text is serialized and then compressed before upload. Whatever reads the file
            // must reverse both steps in the opposite order.
            byte[] strArray = ServerSerialization.Client.Serialize(lcExportfile);
            byte[] compressedByteArray = DeCompressor.GetCompressedByteArray(strArray);

            // Both handlers are attached before StartUpload so neither the completion nor an error
            // can fire before it is handled.
            objUploader = new Uploader(filename, compressedByteArray);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompletedForInsertMail);
            objUploader.StartUpload();
        }

        /// <summary>
        /// Builds the update parameters from the firm number and financial year captured at load
        /// and from the current form values. Import file and directory are sent empty, and the
        /// uploaded file's name goes to the update call separately.
        /// </summary>
        private QueryFIIConfDetailsParam Assign(string lcFileName)
        {
            lcclientcode = ctxtClientCode.Text;
            lcclientname = ctxtClientName.Text;
            lcsegment = cbSegment.Text;
            lcformatnumber = spnFormatNumber.Text.Trim();
            lcemailbody = ctxtBodyofLetter.Text;

            // When a family code is entered the client code is sent empty, so the saved record is
            // identified by the family code.
            if (!string.IsNullOrWhiteSpace(leFamily.Text))
                lcclientcode = string.Empty;

            QueryFIIConfDetailsParam _Param = new QueryFIIConfDetailsParam
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icclientcode = lcclientcode,
                icsegment = lcsegment,
                informatnumber = lcformatnumber,
                icemailbody = lcemailbody,
                icimportfile = "",
                icfiledirectory = "",
                icFamilyCode = leFamily.Text
                
            };

            return _Param;
        }

        /// <summary>
        /// Requests the header list for normal load, browse, search or Excel. The view handler then
        /// uses the user state, the called type's name, to pick what to do with the result.
        /// </summary>
        public void FillRecords(CalledType calledType)
        {
            try
            {
                lcSql = string.Empty; bool blnCount = false; bool blByGrBtn = false; lcOowncode = string.Empty; lcSegment = string.Empty;
                int nFormatNumber = 0;
                IsLoading = true;
                EnableDisableControls(true);
                // For Normal and Excel, a header list that already holds more than one row is
                // bound straight to the browse grid and the method returns without a service call.
                // Otherwise the count is requested as well.
                if (calledType == CalledType.Normal || calledType == CalledType.Excel)
                {
                    if (loQueryFIIHeader != null && loQueryFIIHeader.Count > 1)
                    {
                        IsLoading = false;
                        mBrowseBox.GridControl.ShowLoadingPanel = false;
                        mBrowseBox.GridControl.ItemsSource = loQueryFIIHeader;
                        if (calledType == CalledType.Browse)
                        {
                            IsLoading = false;
                            mBrowseBox.GridView.ReportCode = "748";
                            if (!ContainsTab(string.Format("{0}-Browse Window", this.TitleHint)))
                                this.AddTabItem(mBrowseBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                        }
                        return;
                    }
                    else
                    {
                        mBrowseBox.GridControl.ShowLoadingPanel = true;
                        blnCount = true;
                    }
                }
                else if (calledType == CalledType.Search || calledType == CalledType.Browse || calledType == CalledType.Excel)
                {
                    // Search and Browse always ask the service for the record count, which the
                    // handler uses to set the pager range.
                    blnCount = true;
                }
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetQueryFIIConfMasterViewCompleted += new EventHandler<GetQueryFIIConfMasterViewCompletedEventArgs>(mClient_GetQueryFIIConfMasterViewCompleted);
                // The record number is sent as null, so the service chooses which record to
                // return. The called type is sent both as text and as the async user state.
                mClient.GetQueryFIIConfMasterViewAsync(null, blnCount, blByGrBtn, lcOowncode, lcSegment, nFormatNumber, calledType.ToString(), calledType);

                lcSql = null; lcOowncode = null; lcSegment = null; blnCount = false; blByGrBtn = false;
                nFormatNumber = 0;
            }
            catch (Exception ex)
            {
                crud.CancelTransaction();
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Resets every editor to empty, selects the first segment and unbinds the three grids. It
        /// does not touch CurrCRUDState, the pager or the profile fields.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                loBrowse22.Clear();
                ctxtClientCode.Text = string.Empty;
                ctxtClientName.Text = string.Empty;
                // Index 0 is "Cash Segment" because of the list built in the constructor. A
                // cleared form therefore defaults to the cash branch of every segment test.
                cbSegment.SelectedIndex = 0;
                spnFormatNumber.Text = string.Empty;
                cbSelection.Text = string.Empty;
                ctxtCaptionHeader.Text = string.Empty;
                ctxtPrefix.Text = string.Empty;
                ctxtSuffix.Text = string.Empty;
                cbFormat.Text = string.Empty;
                chkActiveHidden.IsChecked = false;
                ctxtBuyValue.Text = string.Empty;
                ctxtSellValue.Text = string.Empty;
                ctxtBuyValue1.Text = string.Empty;
                ctxtSellValue1.Text = string.Empty;
                ctxtSquareOffBuyValue.Text = string.Empty;
                ctxtSquareOffSellValue.Text = string.Empty;
                cbFileType.Text = string.Empty;
                ctxtFileName.Text = string.Empty;
                chkVerticalContract.IsChecked = false;
                ctxtFileSeperator.Text = string.Empty;
                cbExchFileOutput.Text = string.Empty;
                cbBuysellSeperateSheet.Text = string.Empty;
                cbShowHeader.Text = string.Empty;
                ctxtEmailId.Text = string.Empty;
                ctxtSubject.Text = string.Empty;
                ctxtBodyofLetter.Text = string.Empty;
                ctxtHeader1.Text = string.Empty;
                ctxtHeader2.Text = string.Empty;
                ctxtHeader3.Text = string.Empty;
                ctxtHeader4.Text = string.Empty;
                ctxtHeader5.Text = string.Empty;
                ctxtHeader6.Text = string.Empty;
                ctxtHeader7.Text = string.Empty;
                ctxtHeader8.Text = string.Empty;
                ctxtHeader9.Text = string.Empty;
                ctxtHeader10.Text = string.Empty;
                ctxtHeader11.Text = string.Empty;
                ctxtHeader12.Text = string.Empty;
                ctxtHeader13.Text = string.Empty;
                ctxtFooter1.Text = string.Empty;
                ctxtFooter2.Text = string.Empty;
                ctxtFooter3.Text = string.Empty;
                ctxtFooter4.Text = string.Empty;
                ctxtFooter5.Text = string.Empty;
                ctxtFooter6.Text = string.Empty;
                ctxtFooter7.Text = string.Empty;
                ctxtFooter8.Text = string.Empty;
                ctxtFooter9.Text = string.Empty;
                ctxtFooter10.Text = string.Empty;
                ctxtFooter11.Text = string.Empty;
                ctxtFooter12.Text = string.Empty;
                ctxtFooter13.Text = string.Empty;
                // Unbinding the grids leaves VisibleRowCount at zero, so ValidateControls fails
                // with "No Selection Criteria" until rows are loaded or added again.
                GrConQueryFIIMaster.ItemsSource = null;
                GrConQueryExchange.ItemsSource = null;
                GrConQueryExchangeA.ItemsSource = null;
            }
            catch (Exception ex)
            { MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds the search window's columns from pipe-separated lists that are paired by
        /// position. Every list must have the same number of entries as FieldName, six for Find and
        /// four for the client lookup.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Search Window";
                // Set 1 shows segment and format number so Find can pick a specific saved layout.
                // Set 2 lists clients only, for filling the client fields during Add.
                if (lnSearchNo == 1)
                {
                    FieldHeader = "Client Code|Client Name|Terminal Code|Branch Code|Segment|Format No.";
                    FieldName = "OOWNCODE|FIBSACCT|CTERMCODE|BRCODE|SEGMENT|NFORMATNUMBER";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|250|100|100|100|100";
                    DataType = "C|C|C|C|C|N";
                    ColumnSummary = "N|N|N|N|N|N";
                    mBrowseBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl);
                }
                else if (lnSearchNo == 2)
                {
                    FieldHeader = "Client Code|Client Name|Terminal Code|Branch Code";
                    FieldName = "OOWNCODE|FIBSACCT|CTERMCODE|BRCODE";
                    ColumnVisible = "Y|Y|Y|Y";
                    ColumnWidth = "100|250|100|100";
                    DataType = "C|C|C|C";
                    ColumnSummary = "N|N|N|N";
                    mBrowseBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Sets up the six browse columns. The header, width, type, field-name and visibility
        /// arrays are read by position and must stay the same length.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mBrowseBox.SetTitle("Browse FII:IC-XLS Field Master");
            mBrowseBox.SetFieldHeader(new string[] { "Client Code", "Client Name", "Terminal", "Branch", "Format No.", "Segment" });
            mBrowseBox.SetColumnWidth(new string[] { "90", "250", "90", "90", "50", "150" });
            mBrowseBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C" });
            mBrowseBox.SetFieldName(new string[] { "CCLIENTCODE", "FIBSACCT", "CTERMCODE", "BRCODE", "NFORMATNUMBER", "CSEGMENT" });
            mBrowseBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y" });
        }
        #endregion

        #region ServiceEventHandler
        /// <summary>
        /// Runs when a search-window row is confirmed. lcSearchType decides whether the pick fills
        /// the client fields, fills the profile fields, or fetches the saved layout by code,
        /// segment and format number.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                GetQueryFIIClientSC tlo_Clnt = mSearchBox.GridControl.SelectedItem as GetQueryFIIClientSC;
                if (tlo_Clnt != null)
                {
                    lcSearchCode = tlo_Clnt.OOWNCODE;
                    lcSegment = tlo_Clnt.SEGMENT;
                    int lnFormatNumber = tlo_Clnt.NFORMATNUMBER;
                    // "AllClients" comes from the client-code button and "AllProfileClients" from
                    // the profile-code button. Any other value, such as the initial
                    // "ExistingClients", loads the picked layout.
                    if (lcSearchType == "AllClients")
                    {
                        ctxtClientCode.Text = tlo_Clnt.OOWNCODE;
                        ctxtClientName.Text = tlo_Clnt.FIBSACCT;
                    }
                    else if (lcSearchType == "AllProfileClients")
                    {
                        ctxtProfileClientCode.Text = tlo_Clnt.OOWNCODE;
                        spnProfileFormatNumber.Text = tlo_Clnt.NFORMATNUMBER.ToString();
                    }
                    else { FetchingRecord(0, true, lcSearchCode, lcSegment, lnFormatNumber); }
                }
                mSearchBox.Hide();
            }
        }

        /// <summary>
        /// Switches to the first tab and loads the double-clicked row. The grid gives a zero-based
        /// index and the service takes a one-based record number, so row 0 loads record 1.
        /// </summary>
        private void mBrowseBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            TabControl.SelectedIndex = 0;
            int lnIndex = Convert.ToInt32(mBrowseBox.GridView.FocusedRowHandle + 1);
            FetchingRecord(SelectedRecordNo + 1, false, "", "", 0);
        }

        /// <summary>
        /// Requests one layout. A record number pages through layouts, while SearchRecord set to
        /// true fetches by client code, segment and format number instead. The count is not
        /// requested, so the pager range stays as it is.
        /// </summary>
        public void FetchingRecord(System.Nullable<Int32> nRecordNo, bool SearchRecord, string lcOowncode, string lcSegment, int lnFormatNumber)
        {
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetQueryFIIConfMasterViewCompleted += new EventHandler<GetQueryFIIConfMasterViewCompletedEventArgs>(mClient_GetQueryFIIConfMasterViewCompleted);
                // The user state is "Normal", so the view handler fills the form rather than a
                // browse grid or an export.
                mClient.GetQueryFIIConfMasterViewAsync(nRecordNo, false, SearchRecord, lcOowncode, lcSegment, lnFormatNumber, CalledType.Normal.ToString(), CalledType.Normal);


            }
            catch (Exception ex)
            {
                crud.CancelTransaction();
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Turns the stored exchange strings back into grid rows. Prefix and suffix strings are
        /// split on ';' and paired by index, and each entry is split on '=' into code and value.
        /// </summary>
        private List<GetFIIExchangeSC> GetFIIExchange(string lcExchPrefix, string lcExchSuffix, int lnOptn)
        {
            loExchValues = new List<GetFIIExchangeSC>();

            lcCode = string.Empty; lcPrefix = string.Empty; lcSuffix = string.Empty;
            string[] lcarrPrefixStr, lcarrSufixStr;


            // The last part after the final ';' is skipped by the loop bound. For example,
            // "X1=P1;X2=P2;~" yields only X1 and X2. Each remaining entry must contain '=', and
            // the suffix string must have at least as many entries as the prefix string.
            lcarrPrefixStr = lcExchPrefix.Split(new string[] { ";" }, StringSplitOptions.None);
            lcarrSufixStr = lcExchSuffix.Split(new string[] { ";" }, StringSplitOptions.None);
            // Option 1 fills the first exchange table's properties and any other option fills the
            // second table's (the ones ending in 1), so each result can bind to its own grid.
            if (lnOptn==1)
            {
            for (int lnList = 0; lnList < lcarrPrefixStr.Length - 1; lnList++)
            {
                string[] ltstr1, ltstr2;
            ltstr1 = lcarrPrefixStr[lnList].Split(new string[] { "=" }, StringSplitOptions.None);
            ltstr2 = lcarrSufixStr[lnList].Split(new string[] { "=" }, StringSplitOptions.None);
            loExchValues.Add(new GetFIIExchangeSC { CCODE = ltstr1[0], CPREFIXVALUE = ltstr1[1], CSUFFIXVALUE = ltstr2[1] });
            }
            }
            else
            {
                for (int lnList = 0; lnList < lcarrPrefixStr.Length - 1; lnList++)
            {
                string[] ltstr1, ltstr2;
            ltstr1 = lcarrPrefixStr[lnList].Split(new string[] { "=" }, StringSplitOptions.None);
            ltstr2 = lcarrSufixStr[lnList].Split(new string[] { "=" }, StringSplitOptions.None);
            loExchValues.Add(new GetFIIExchangeSC { CCODE = ltstr1[0], CPREFIXVALUE1 = ltstr1[1], CSUFFIXVALUE1 = ltstr2[1] });
            }
            }
            return loExchValues;
        }

        /// <summary>
        /// Sends one check or lookup request. The operation name is passed both as a service
        /// argument and as the async user state, and the completion handler branches on it.
        /// </summary>
        private void CheckGet_Details(string lcClientCode, string lcSegment, Int32 lnFormatNumber, string lcUserState)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetQueryFIICheckGet_DetailsCompleted += new EventHandler<GetQueryFIICheckGet_DetailsCompletedEventArgs>(mClient_GetQueryFIICheckGet_DetailsCompleted);
                mClient.GetQueryFIICheckGet_DetailsAsync(lcClientCode, lcSegment, lnFormatNumber, lcUserState, lcUserState);
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion

        #region UserControlEvents

        /// <summary>
        /// Captures the family check box the first time it loads and starts it unchecked. The
        /// handler then detaches itself so a reload cannot reset the box.
        /// </summary>
        void chkFamilyProfileSetting_Loaded(object sender, RoutedEventArgs e)
        {
            chkFamilyProfileSetting = (CheckEdit)sender;
            chkFamilyProfileSetting.IsChecked = false;
            chkFamilyProfileSetting.Loaded -= new RoutedEventHandler(chkFamilyProfileSetting_Loaded);
        }


        /// <summary>
        /// Captures the profile check box, starts it unchecked and subscribes to its value changes
        /// before detaching from Loaded.
        /// </summary>
        void nchkProfileSetting_Loaded(object sender, RoutedEventArgs e)
        {
            chkProfileSetting = (CheckEdit)sender;
            chkProfileSetting.IsChecked = false;
            chkProfileSetting.EditValueChanged += new EditValueChangedEventHandler(chkProfileSetting_EditValueChanged);
            chkProfileSetting.Loaded -= new RoutedEventHandler(nchkProfileSetting_Loaded);
        }

        /// <summary>
        /// Checking the box opens the profile code, profile format number and profile lookup button
        /// and moves focus there. Unchecking locks them again and returns focus to the selection
        /// combo.
        /// </summary>
        void chkProfileSetting_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                ctxtProfileClientCode.IsReadOnly = false;
                spnProfileFormatNumber.IsReadOnly = false;
                csProfileClientCode.IsEnabled = true;
                ctxtProfileClientCode.Focus();
            }
            else
            {
                ctxtProfileClientCode.IsReadOnly = true;
                spnProfileFormatNumber.IsReadOnly = true;
                csProfileClientCode.IsEnabled = false;
                cbSelection.Focus();
            }
        }

        /// <summary>
        /// In insert or update mode, writes the codes of all ticked families into the picker text,
        /// comma-separated. For example, ticked A1 and B2 give "A1,B2". With nothing ticked, the
        /// text is left as it was.
        /// </summary>
        void leFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if ((CurrCRUDState == "Inserted" || CurrCRUDState == "Updated") && leFamily.ItemsSource != null)
            {
                var obj = ((List<GetFamilyMaster>)leFamily.ItemsSource).Where(x => x.NSelect).ToList();
                if (obj != null && obj.Count > 0)
                {
                    leFamily.Text = string.Join(",", obj.Select(x => x.OOWNCODE));

                }
            }
        }

        /// <summary>
        /// Stops popups from opening on a read-only combo. The exact-type test means subclasses of
        /// ComboBoxEdit are not covered.
        /// </summary>
        private void ComboPopupOpening(object sender, OpenPopupEventArgs e)
        {
             if( typeof(ComboBoxEdit) == sender.GetType())
                {
                    if (((ComboBoxEdit)sender).IsReadOnly)
                    {
                        ((ComboBoxEdit)sender).CancelPopup();             
                }
                }
        }

        /// <summary>
        /// Closes the segment popup as soon as it opens while the combo is read-only.
        /// </summary>
        private void cbSegment_PopupOpened(object sender, RoutedEventArgs e)
        {
            if(cbSegment.IsReadOnly)
            {
                cbSegment.IsPopupOpen = false;
            }
            else
            {
                cbSegment.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// The space key toggles the segment popup, opening it when closed and closing it when
        /// open.
        /// </summary>
        private void cbSegment_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (((ComboBoxEdit)sender).IsPopupOpen)
            {
                ((ComboBoxEdit)sender).ClosePopup();
            }
            else
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
            }

        }

        /// <summary>
        /// In insert or update mode, unchecking clears and locks the family picker, so a family
        /// code left from before cannot be saved.
        /// </summary>
        void chkFamilyProfileSetting_Unchecked(object sender, RoutedEventArgs e)
        {
            if ((CurrCRUDState == "Inserted" || CurrCRUDState == "Updated"))
            {
                leFamily.Text = "";
                chkFamilyProfileSetting = (CheckEdit)sender;
                leFamily.IsReadOnly = true;
            }
        }

        /// <summary>
        /// The family list is fetched only the first time the box is checked in edit mode. After
        /// the picker has items, checking again reuses them without a new call.
        /// </summary>
        void chkFamilyProfileSetting_Checked(object sender, RoutedEventArgs e)
        {
            if ((CurrCRUDState == "Inserted" || CurrCRUDState == "Updated"))
            {
                chkFamilyProfileSetting = (CheckEdit)sender;
                if (leFamily.ItemsSource == null)
                {
                    MISReportProxy = ServiceFactory.CreateMISReportsClient();
                    MISReportProxy.getDupIDMasterCompleted += new EventHandler<getDupIDMasterCompletedEventArgs>(MISReportProxy_getDupIDMasterCompleted);
                    MISReportProxy.getDupIDMasterAsync("FAMILY",null);
                    IsLoading = true;
                }
            }
        }


        /// <summary>
        /// Starts the actual save once the compressed file is on the server. The uploaded name goes
        /// to the update service together with CurrCRUDState as both the operation and the user
        /// state.
        /// </summary>
        private void objUploader_FileUploadCompletedForInsertMail(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
           
            // Only the "Uploaded" state triggers the update. Other states are ignored.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetQueryFIIConfMasterUpdateCompleted += new EventHandler<GetQueryFIIConfMasterUpdateCompletedEventArgs>(mClient_GetQueryFIIConMasterUpdateCompleted);
                mClient.GetQueryFIIConfMasterUpdateAsync(Assign(" "), "", e.ItemInfo.Name, Convert.ToString(CurrCRUDState), Convert.ToString(CurrCRUDState));

            }
        }

        /// <summary>
        /// Reports the upload failure, clears the busy indicator and cancels the toolbar
        /// transaction. It also detaches itself from the uploader.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            IsLoading = false;
            crud.CancelTransaction();
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
        }

        /// <summary>
        /// Removing and then adding the handler leaves exactly one SearchDone subscription, however
        /// many times the window has been closed.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        /// <summary>
        /// Runs when a letter filter button is pressed. It builds an SQL fragment on client names
        /// and requests matching clients. "Refresh" and "Confirm" clear the list without sending a
        /// request.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            tcSubString = string.Empty;
            SearchColumnGenerator();
            mSearchBox.ItemsSource = null;
            lcFilter = ((System.Windows.Controls.ContentControl)sender).Content.ToString();
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All")
                    tcSubString = "";
                else if (lcFilter == "0-9")
                    if (lcSearchType == "AllClients" | lcSearchType == "AllProfileClients")
                    {
                        // For "0-9", names whose first character has an ASCII code below 65 or
                        // above 90 match, meaning anything outside upper-case A to Z. Client modes
                        // start the fragment with " and " and join the Ldfibs table, while Find
                        // starts it with "Where".
                        tcSubString = " and  (ascii(Substr(Ldfibs.Fibsacct, 1,1)) < 65 or ascii(Substr(Ldfibs.Fibsacct, 1,1)) > 90)";
                    }
                    else
                    {
                        tcSubString = " Where (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90)";
                    }
                else
                {
                    if (lcSearchType == "AllClients" | lcSearchType == "AllProfileClients")
                    {
                        // The chosen letter becomes a LIKE prefix. Single quotes are doubled so a
                        // quote in the button text cannot end the string literal early.
                        tcSubString = " and Ldfibs.Fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                    }
                    else
                    {
                        tcSubString = "Where Fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                    }
                }
                mClient.SearchQueryFIIConfMasterCompleted += new EventHandler<SearchQueryFIIConfMasterCompletedEventArgs>(mClient_SearchQueryFIIConfMasterCompleted);
                // The search type decides which client set the service searches. The fragment is
                // appended to that query as shown.
                mClient.SearchQueryFIIConfMasterAsync(lcSearchType, tcSubString, "Button");
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
        }
        #endregion

        #region Button Events
        /// <summary>
        /// The firm number and financial year are captured when the control loads. Assign sends
        /// them, so a save before this runs would send empty values.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber; lcFinancialYear = CurrentCompany.FinancialYear;
        }

        /// <summary>
        /// Opens a blank layout for entry with default values: format number 1, BUY/SELL defaults,
        /// first file type and output options, and the active column ticked. Both profile check
        /// boxes are made editable, so they must have loaded before Add is pressed.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientCode.Focus(); }));
            // Sets the search window to the four-column client lookup and makes a pick fill the
            // client fields rather than load a layout.
            lnSearchNo = 2;
            lcSearchType = "AllClients";
            ClearControls();
            ctxtClientCode.IsEnabled = true;
            ctxtClientName.IsEnabled = false;
            spnFormatNumber.IsEnabled = true;
            ctxtProfileClientCode.Text = string.Empty;
            cbSegment.SelectedIndex = 0;
            spnFormatNumber.Text = "1";
            ctxtBuyValue.Text = "BUY";
            ctxtSellValue.Text = "SELL";
            ctxtBuyValue1.Text = "BUY";
            ctxtSellValue1.Text = "SELL";
            ctxtSquareOffBuyValue.Text = "BUY";
            ctxtSquareOffSellValue.Text = "SELL";
            // Selecting index 1 and then 0 makes the file-type selection really change to index 0,
            // even when index 0 was already selected.
            cbFileType.SelectedIndex = 1;
            cbFileType.SelectedIndex = 0;
            chkActiveHidden.IsChecked = true;
            cbExchFileOutput.SelectedIndex = 0;
            cbBuysellSeperateSheet.SelectedIndex = 0;
            cbShowHeader.SelectedIndex = 0;
            cbSegment.IsEnabled = true;
            TabOption.SelectedTabIndex = 0;

            chkProfileSetting.IsReadOnly = false;
            chkProfileSetting.IsChecked = false;
            ctxtProfileClientCode.IsReadOnly = true;

            chkFamilyProfileSetting.IsReadOnly = false;
            chkFamilyProfileSetting.IsChecked = false;
            csProfileClientCode.IsEnabled = false;
            ctxtProfileClientCode.IsReadOnly = true;
            leFamily.IsReadOnly = true;
            // Fields are unlocked last, after all defaults are set. The selection and exchange
            // grids stay empty until a segment is chosen and rows are added.
            EnableDisableControls(false);
        }

        /// <summary>
        /// In insert or update mode, opens the client lookup. In insert mode it first clears the
        /// code and name so a new pick replaces them.
        /// </summary>
        private void ctxtClientCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                lcSearchType = "AllClients";
                ctxtClientCode.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtClientCode.Text;
                ctxtClientName.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtClientName.Text;
                mSearchBox.Columns.Clear();
                SearchColumnGenerator();
                // Each handler is removed before it is added, so repeated opens do not stack
                // duplicate subscriptions.
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone); mSearchBox.ShowDialog();
                mSearchBox.GridControl.FilterString = string.Empty;
                mSearchBox.Title = "Account Search";
            }
        }

        /// <summary>
        /// In insert or update mode, opens the client lookup in profile mode, so a pick fills the
        /// profile code and format number instead of the client fields.
        /// </summary>
        private void ctxtProfileCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                lcSearchType = "AllProfileClients";
                mSearchBox.Columns.Clear();
                SearchColumnGenerator();
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.GridControl.FilterString = string.Empty;
                mSearchBox.Title = "Account Search";

                mSearchBox.ShowDialog();
            }
        }

        /// <summary>
        /// Opens the loaded layout for editing when it has detail rows. Client, name, segment and
        /// format number stay disabled because they identify the record being updated. The family
        /// controls are unlocked so a family can be chosen.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (loQueryFIIDetails != null && loQueryFIIDetails.Count > 0)
            {
                EnableDisableControls(false);
                cbSelection.SelectedIndex = 0; ctxtCaptionHeader.Text = cbSelection.DisplayText;
                ctxtClientCode.IsEnabled = false;
                ctxtClientName.IsEnabled = false;
                cbSegment.IsEnabled = false;
                spnFormatNumber.IsEnabled = false;
                chkFamilyProfileSetting.IsChecked = false;
                chkFamilyProfileSetting.IsReadOnly = false;
                csProfileClientCode.IsEnabled = true;
                leFamily.IsReadOnly = false;
                cbSelection.Focus();
            }
            else
            {
                MessageHelper.Show("No record to edit", "No Record");
            }
        }

        /// <summary>
        /// A null DataContext on the layout root means no record has been loaded, so there is
        /// nothing to delete. Otherwise it sends an update with an empty file name and
        /// CurrCRUDState, which the Delete action sets to "Deleted".
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result lnResult = MessageHelper.Show("No Detail Found for Deletion", "No Data");
                crud.CommitTransaction(); ctxtClientCode.Focus(); return;
            }
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetQueryFIIConfMasterUpdateCompleted += new EventHandler<GetQueryFIIConfMasterUpdateCompletedEventArgs>(mClient_GetQueryFIIConMasterUpdateCompleted);
            mClient.GetQueryFIIConfMasterUpdateAsync(Assign(" "), "", "", Convert.ToString(CurrCRUDState), Convert.ToString(CurrCRUDState));
        }

        /// <summary>
        /// Jumps to record 1 without checking the count.
        /// </summary>
        private void btnBasic_FirstRecordClick(object sender, BasicButtonArgs e)
        {
            ln_RecNo = 1;
            FetchingRecord(ln_RecNo, false, "", "", 0);
        }

        /// <summary>
        /// The counter is moved before the bounds test, so at the last record it goes one past
        /// ln_MaxRecNo without fetching anything.
        /// </summary>
        private void btnBasic_NextRecordClick(object sender, BasicButtonArgs e)
        {
            ln_RecNo += 1;
            if (ln_RecNo <= ln_MaxRecNo)
            {
                FetchingRecord(ln_RecNo, false, "", "", 0);
            }
        }

        /// <summary>
        /// Fetches only when the decreased number is still between 1 and ln_MaxRecNo.
        /// </summary>
        private void btnBasic_PreviousRecordClick(object sender, BasicButtonArgs e)
        {
            ln_RecNo -= 1;
            if ((ln_RecNo > 0) & (ln_RecNo <= ln_MaxRecNo))
            {
                FetchingRecord(ln_RecNo, false, "", "", 0);
            }
        }

        /// <summary>
        /// Fetches record ln_MaxRecNo, which is still 0 until a load has reported a count.
        /// </summary>
        private void btnBasic_LastRecordClick(object sender, BasicButtonArgs e)
        {
            ln_RecNo = ln_MaxRecNo;
            FetchingRecord(ln_RecNo, false, "", "", 0);
        }

        /// <summary>
        /// Shows the six-column Find window. Close, SearchDone and filter handlers are each removed
        /// and then added, so exactly one of each is attached.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            lnSearchNo = 1;
            SearchColumnGenerator();
            mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// Creates a new browse box each time, with its own double-click handler, and requests the
        /// list with the Browse state. The view handler then fills the grid and adds the browse
        /// tab.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            IsLoading = true;
            mBrowseBox = new SearchBox();
            mBrowseBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mBrowseBox_GridDoubleClickHandler);
            GenerateBrowseWindow();
            mBrowseBox.Open(true);
            mBrowseBox.GridControl.ShowLoadingPanel = true;
            FillRecords(CalledType.Browse);
        }

        /// <summary>
        /// Saving is asynchronous: this only validates and starts the upload. The busy indicator is
        /// cleared later by the upload error handler or the update completion handler.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {

            if (ValidateControls())
            {
                IsLoading = true;
                GenerateUploadDataFile();
            }
        }

        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        /// <summary>
        /// Commits pending edits on the selection view when any editor closes, so values read later
        /// with GetCellValue match what was typed. Dispose shows this handler attached to both
        /// exchange views as well.
        /// </summary>
        private void grVwQueryFIIMaster_HiddenEditor(object sender, EditorEventArgs e)
        {
            grVwQueryFIIMaster.CommitEditing();
        }

        /// <summary>
        /// Removes the focused selection row in insert or update mode. The first row cannot be
        /// removed. The rest are renumbered from 1, so removing the second of rows 1, 2, 3 leaves
        /// order numbers 1 and 2.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grVwQueryFIIMaster.FocusedRowHandle == 0)
                { MessageHelper.Show("First Slab Details Cannot be Deleted"); }
                else
                {
                    // The working copy is rebuilt from the grid's current source first, so the
                    // index being removed refers to the same rows the user sees.
                    loBrowse22 = new ObservableCollection<GetQueryFIIConfDetailsSC>();
                    List<GetQueryFIIConfDetailsSC> rows = ((IEnumerable<GetQueryFIIConfDetailsSC>)GrConQueryFIIMaster.ItemsSource).ToList();
                    loBrowse22 = new ObservableCollection<GetQueryFIIConfDetailsSC>(rows);
                    loBrowse22.RemoveAt(grVwQueryFIIMaster.FocusedRowHandle);
                    GrConQueryFIIMaster.ItemsSource = loBrowse22;

                    for (int iRow = 0; iRow <= loBrowse22.Count - 1; iRow++)
                    {
                        loBrowse22[iRow].NORDERNUMBER = iRow + 1;
                    }
                    GrConQueryFIIMaster.RefreshData();
                }
            }

        }

        /// <summary>
        /// Inserts a blank row at the focused position and renumbers all rows from 1. It requires
        /// loaded detail rows and leaves the focus on the new row.
        /// </summary>
        private void insertRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if ((loBrowse22 != null) && loQueryFIIDetails.Count() > 0)
                {
                    int lnRowPos = grVwQueryFIIMaster.FocusedRowHandle;
                    // Blank text fields are a single space rather than empty, which keeps
                    // ValidateControls' caption check and the upload's trimming consistent.
                    loBrowse22.Insert(lnRowPos, new GetQueryFIIConfDetailsSC
                    {
                        CFIELDNAME = " ",
                        CFORMATVALUE = " ",
                        CHEADERVALUE = " ",
                        CPREFIXVALUE = " ",
                        CSUFFIXVALUE = " ",
                        NEXCELCOLUMN = 1,
                        NORDERNUMBER = lnRowPos,
                        CRETRIVEFIELD = " ", 
                        CGROUPFIELDNAME = " "});

                    GrConQueryFIIMaster.ItemsSource = loBrowse22;
                    GrConQueryFIIMaster.RefreshData();
                    // Order numbers are rewritten through the grid. For example, inserting at
                    // position 1 among three rows gives 1, 2 (new), 3, 4.
                    for (int iRow = 0; iRow <= GrConQueryFIIMaster.VisibleRowCount - 1; iRow++)
                    {
                        GrConQueryFIIMaster.SetCellValue(iRow, "NORDERNUMBER", iRow + 1);
                        GrConQueryFIIMaster.RefreshData();
                    }

                    grVwQueryFIIMaster.FocusedRowHandle = lnRowPos;
                    // The working copy is rebuilt from the grid's source after renumbering, so
                    // later inserts and deletes start from the current order.
                    loBrowse22 = new ObservableCollection<GetQueryFIIConfDetailsSC>();
                    List<GetQueryFIIConfDetailsSC> rows = ((IEnumerable<GetQueryFIIConfDetailsSC>)GrConQueryFIIMaster.ItemsSource).ToList();
                    loBrowse22 = new ObservableCollection<GetQueryFIIConfDetailsSC>(rows);
                }
            }
        }

        /// <summary>
        /// Copies the focused row into the side editors so the add and edit buttons act on its
        /// values. An NEXCELCOLUMN of 1 ticks the active box and any other value clears it.
        /// </summary>
        private void grVwQueryFIIMaster_FocusedRowChanged(object sender, DevExpress.Xpf.Grid.FocusedRowChangedEventArgs e)
        {
            if ((loQueryFIIDetails.Count > 0) && (grVwQueryFIIMaster.FocusedRowHandle >= 0))
            {
                GetQueryFIIConfDetailsSC tlo_QryFII = grVwQueryFIIMaster.FocusedRowData.Row as GetQueryFIIConfDetailsSC;
                if (tlo_QryFII != null)
                {
                    cbSelection.Text = tlo_QryFII.CFIELDNAME;
                    ctxtCaptionHeader.Text = tlo_QryFII.CHEADERVALUE;
                    ctxtPrefix.Text = tlo_QryFII.CPREFIXVALUE;
                    ctxtSuffix.Text = tlo_QryFII.CSUFFIXVALUE;
                    cbFormat.Text = tlo_QryFII.CFORMATVALUE;
                    chkActiveHidden.IsChecked = tlo_QryFII.NEXCELCOLUMN == 1 ? true : false;
                }
            }
        }
        #endregion

        #region ComboBox Events

        /// <summary>
        /// Choosing a different field resets the editors: the caption defaults to the field's
        /// display text, and prefix, suffix and format are cleared.
        /// </summary>
        private void cbSelection_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            ctxtCaptionHeader.Text = cbSelection.Text;
            ctxtPrefix.Text = "";
            ctxtSuffix.Text = "";
            cbFormat.Text = "";
        }

        /// <summary>
        /// In insert mode, leaving the segment loads that segment's exchange lists for both
        /// exchange grids. The check handler also proposes the next free format number.
        /// </summary>
        private void cbSegment_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted")
            {
                CheckGet_Details(ctxtClientCode.Text, cbSegment.Text, 0, "Get_ExchangeFieldValue");
                CheckGet_Details(ctxtClientCode.Text, cbSegment.Text, 0, "Get_ExchangeFieldValue1");
            }
        }
        #endregion

        #region SpinEdit Events
        /// <summary>
        /// In insert or update mode, asks whether this client already has a layout under the
        /// segment and format number and warns if one exists. The format text must convert to an
        /// integer.
        /// </summary>
        private void spnFormatNumber_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                CheckGet_Details(ctxtClientCode.Text, cbSegment.Text, Convert.ToInt32(spnFormatNumber.Text), "Check_ClientFormatExist");
            }
        }

        /// <summary>
        /// Attached to the profile format editor's Validate event, as Dispose shows. With the
        /// profile box ticked it checks that the profile client has a layout under that format, and
        /// the handler then copies it in.
        /// </summary>
        private void spnProfileFormatNumber_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (chkProfileSetting.IsChecked.GetValueOrDefault() && chkProfileSetting.IsChecked.HasValue)
                    CheckGet_Details(ctxtProfileClientCode.Text, cbSegment.Text, Convert.ToInt32(spnProfileFormatNumber.Text), "Check_ProfileExist");
            }
        }
        #endregion

        #region TextBox Events

        /// <summary>
        /// Fires on each change of the code text. In insert mode it asks whether the client exists,
        /// and a found client's name is filled in by the check handler.
        /// </summary>
        private void ctxtClientCode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" && !string.IsNullOrWhiteSpace(ctxtClientCode.Text))
            {
                CheckGet_Details(ctxtClientCode.Text, "", 0, "ClientCode_Exist");
            }
        }
        #endregion

        #region Pager Events
        /// <summary>
        /// Loads the record whose number the pager reports as its new page.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo, false, "", "", 0);
        }
        #endregion

        #region Events From XAML
        /// <summary>
        /// Leaving the profile box while it is unchecked moves focus on to the selection combo.
        /// </summary>
        private void chkProfileSetting_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!chkProfileSetting.IsChecked.GetValueOrDefault() && chkProfileSetting.IsChecked.HasValue)
                cbSelection.Focus();
        }

        /// <summary>
        /// Appends a selection row from the side editors in insert or update mode. The caption must
        /// not be blank, and the chosen field must exist in loFIILookUp, because element [0] of its
        /// match supplies the retrieve value and group name for the segment.
        /// </summary>
        private void butAdd_Click(object sender, RoutedEventArgs e)
        {
            List<string> lcarrCashFldValue, lcarrCashFldGrp, lcarrCurrFldValue, lcarrCurrFldGrp;
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (ctxtCaptionHeader.Text.Trim() == string.Empty)
                {
                    ErrorWindow.Result lnResult = MessageHelper.Show("Caption/Header of Selection '" + cbSelection.Text.Trim() + "' cannot be Left Empty", "Client Code Problem");
                    this.Dispatcher.BeginInvoke((Action)(() => { ctxtCaptionHeader.Focus(); }));
                    return;
                }

                lcSelection = cbSelection.Text.Trim();
                // Four separate queries return the same matching rows, and each projects one
                // column. Only the first match is used afterwards.
                lcarrCashFldValue = loFIILookUp.Where(t => t.CSELECTION.Trim() == lcSelection).Select(t => t.CCASHFIELDVALUE).ToList();
                lcarrCashFldGrp = loFIILookUp.Where(t => t.CSELECTION.Trim() == lcSelection).Select(t => t.CCASHGROUP).ToList();
                lcarrCurrFldValue = loFIILookUp.Where(t => t.CSELECTION.Trim() == lcSelection).Select(t => t.CFOFIELDVALUE).ToList();
                lcarrCurrFldGrp = loFIILookUp.Where(t => t.CSELECTION.Trim() == lcSelection).Select(t => t.CFOGROUP).ToList();

                lcRetriveField = string.Empty; lcGroupFieldName = string.Empty;
                // "Cash Segment" uses the cash retrieve value and group. Every other segment text
                // uses the non-cash pair.
                if (cbSegment.Text.Trim() == "Cash Segment")
                {
                    lcRetriveField = lcarrCashFldValue[0].ToString();
                    lcGroupFieldName = lcarrCashFldGrp[0].ToString();
                }
                else
                {
                    lcRetriveField = lcarrCurrFldValue[0].ToString();
                    lcGroupFieldName = lcarrCurrFldGrp[0].ToString();
                }

                // The order number is computed before the add. Three existing rows give the new
                // row order 4.
                loBrowse22.Add(new GetQueryFIIConfDetailsSC { CFIELDNAME = cbSelection.Text, CFORMATVALUE = cbFormat.Text, CHEADERVALUE = ctxtCaptionHeader.Text, CPREFIXVALUE = ctxtPrefix.Text, CSUFFIXVALUE = ctxtSuffix.Text, NEXCELCOLUMN = (chkActiveHidden.IsChecked.GetValueOrDefault() && chkActiveHidden.IsChecked.HasValue ? 1 : 0), NORDERNUMBER = loBrowse22.Count() + 1, CRETRIVEFIELD = lcRetriveField, CGROUPFIELDNAME = lcGroupFieldName });

                // The grid is bound to a copied list that holds the same row objects as
                // loBrowse22. Editing a row through the grid therefore also changes the working
                // copy, but adding rows to one list does not add them to the other.
                loList = new List<GetQueryFIIConfDetailsSC>(loBrowse22);
                loQueryFIIDetails = loList;
                GrConQueryFIIMaster.ItemsSource = loQueryFIIDetails;
                GrConQueryFIIMaster.RefreshData();
            }
        }

        /// <summary>
        /// Overwrites the focused row's object with the editor values and the retrieve and group
        /// values for the segment. A row must be focused, and the field must exist in loFIILookUp.
        /// </summary>
        private void butInfoEdit_Click(object sender, RoutedEventArgs e)
        {
            List<string> lcarrCashFldValue, lcarrCashFldGrp, lcarrCurrFldValue, lcarrCurrFldGrp;
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                lcSelection = cbSelection.Text.Trim();
                lcarrCashFldValue = loFIILookUp.Where(t => t.CSELECTION.Trim() == lcSelection).Select(t => t.CCASHFIELDVALUE).ToList();
                lcarrCashFldGrp = loFIILookUp.Where(t => t.CSELECTION.Trim() == lcSelection).Select(t => t.CCASHGROUP).ToList();
                lcarrCurrFldValue = loFIILookUp.Where(t => t.CSELECTION.Trim() == lcSelection).Select(t => t.CFOFIELDVALUE).ToList();
                lcarrCurrFldGrp = loFIILookUp.Where(t => t.CSELECTION.Trim() == lcSelection).Select(t => t.CFOGROUP).ToList();

                lcRetriveField = string.Empty; lcGroupFieldName = string.Empty;
                if (cbSegment.Text.Trim() == "Cash Segment")
                {
                    lcRetriveField = lcarrCashFldValue[0].ToString();
                    lcGroupFieldName = lcarrCashFldGrp[0].ToString();
                }
                else
                {
                    lcRetriveField = lcarrCurrFldValue[0].ToString();
                    lcGroupFieldName = lcarrCurrFldGrp[0].ToString();
                }


                // The focused row object is changed in place, so every list holding that object
                // sees the new values.
                GetQueryFIIConfDetailsSC tblObj = grVwQueryFIIMaster.FocusedRowData.Row as GetQueryFIIConfDetailsSC;

                tblObj.CFIELDNAME = cbSelection.Text;
                tblObj.CFORMATVALUE = cbFormat.Text;
                tblObj.CHEADERVALUE = ctxtCaptionHeader.Text;
                tblObj.CPREFIXVALUE = ctxtPrefix.Text;
                tblObj.CSUFFIXVALUE = ctxtSuffix.Text;
                tblObj.NEXCELCOLUMN = (chkActiveHidden.IsChecked.GetValueOrDefault() && chkActiveHidden.IsChecked.HasValue ? 1 : 0);
                tblObj.CRETRIVEFIELD = lcRetriveField;
                tblObj.CGROUPFIELDNAME = lcGroupFieldName;

                // Setting the source to null and then to loBrowse22 forces the grid to rebind and
                // show the changed values.
                GrConQueryFIIMaster.ItemsSource = null;
                GrConQueryFIIMaster.ItemsSource = loBrowse22;
                GrConQueryFIIMaster.RefreshData();
            }
        }

        /// <summary>
        /// Enter on either button acts like a click.
        /// </summary>
        private void butAdd_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
                butAdd_Click(sender, e);
        }

        private void butEdit_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
                butInfoEdit_Click(sender, e);
        }
        #endregion

        #region Service Async Calls
        /// <summary>
        /// Fills the search window with the clients returned by the filter request. The columns are
        /// rebuilt first so they match the current search type, and an empty result is still bound
        /// so old rows disappear.
        /// </summary>
        private void mClient_SearchQueryFIIConfMasterCompleted(object sender, SearchQueryFIIConfMasterCompletedEventArgs e)
        {
            mListContainer = null; // Container Items
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                DeCompressor.Execute(e.Result, out mListContainer, true, "", ""))
            {
                List<GetQueryFIIClientSC> mClnt = DeCompressor.Execute<List<GetQueryFIIClientSC>>(mListContainer[0].ListItem, "");
                mSearchBox.Columns.Clear();
                SearchColumnGenerator();
                if (mClnt.Count > 0)
                {
                    mSearchBox.ItemsSource = mClnt;
                }
                else
                {
                    mSearchBox.ItemsSource = mClnt;
                    MessageHelper.Show("No Data Found", "Data");
                }
                mSearchBox.GridControl.ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// Branches on the operation name sent as user state. Exchange lists fill the two exchange
        /// grids, "ClientCode_Exist" fills the client name, "Check_ClientFormatExist" warns about
        /// duplicates, and "Check_ProfileExist" loads another layout as a template.
        /// </summary>
        private void mClient_GetQueryFIICheckGet_DetailsCompleted(object sender, GetQueryFIICheckGet_DetailsCompletedEventArgs e)
        {
            List<GetFIIExchangeSC> loQueryFIIExchange;
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                DeCompressor.Execute(e.Result, out mListContainer, true, "", ""))
            {
                if (e.UserState == "Get_ExchangeFieldValue")
                {
                    loQueryFIIExchange = DeCompressor.Execute<List<GetFIIExchangeSC>>(mListContainer[0].ListItem, "");
                    GrConQueryExchange.ItemsSource = loQueryFIIExchange;
                    if (CurrCRUDState == "Inserted")
                    {
                        // Proposes the next format number in insert mode: 0 becomes 1, and any
                        // other value n becomes n + 1. For example, 1 gives 2 and 4 gives 5. Both
                        // exchange branches run it, so the reply that arrives last sets the value.
                        int lnFmtNo = e.tnNextFormatNo == 1 ? e.tnNextFormatNo + 1 : e.tnNextFormatNo == 0 ? 1 : e.tnNextFormatNo + 1;
                        spnFormatNumber.Text = Convert.ToString(lnFmtNo).Trim();
                    }
                }
                else if (e.UserState == "Get_ExchangeFieldValue1")
                {
                    loQueryFIIExchange = DeCompressor.Execute<List<GetFIIExchangeSC>>(mListContainer[0].ListItem, "");
                    GrConQueryExchangeA.ItemsSource = loQueryFIIExchange;
                    if (CurrCRUDState == "Inserted")
                    {
                        int lnFmtNo = e.tnNextFormatNo == 1 ? e.tnNextFormatNo + 1 : e.tnNextFormatNo == 0 ? 1 : e.tnNextFormatNo + 1;
                        spnFormatNumber.Text = Convert.ToString(lnFmtNo).Trim();
                    }
                }

                else if (e.UserState == "ClientCode_Exist")
                {
                    // An empty list means the code is not in the client master. The user is told
                    // and focus returns to the code field, while the name is left unchanged.
                    List<tblQueryFormatClient> loClicntCode = DeCompressor.Execute<List<tblQueryFormatClient>>(mListContainer[0].ListItem, "");
                    if (loClicntCode == null || loClicntCode.Count == 0)
                    {
                        ErrorWindow.Result lnResult = MessageHelper.Show("Client Code does not Exist in Master", "Data Error");
                        this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientCode.Focus(); }));
                    }
                    else if (loClicntCode.Count > 0)
                    {
                        ctxtClientName.Text = loClicntCode[0].ClientName;
                    }
                }
                else if (e.UserState == "Get_FormatNumber")
                {
                    List<tblQueryFormatNo> laRecFormatNo = DeCompressor.Execute<List<tblQueryFormatNo>>(mListContainer[0].ListItem, "");
                    if (laRecFormatNo.Count > 0)
                        spnFormatNumber.Text = Convert.ToString(laRecFormatNo[0].FormatNo);
                }
                else if (e.UserState == "Check_ClientFormatExist")
                {
                    // Only warns. The save is still allowed, and the service decides what happens
                    // to a duplicate.
                    List<tblQueryFormatClient> loClicntCode = DeCompressor.Execute<List<tblQueryFormatClient>>(mListContainer[0].ListItem, "");
                    if (loClicntCode.Count > 0)
                    {
                        MessageHelper.Show("Client FII:IC-XLS Field Master Format Details already Exist");
                    }

                }
                else if (e.UserState == "Check_ProfileExist")
                {
                    // If no layout is found, the profile code is cleared and its format reset to
                    // 1. If one is found, the view call with the profile client, segment and
                    // format loads it into the form as a template.
                    List<tblQueryFormatClient> loClicntCode = DeCompressor.Execute<List<tblQueryFormatClient>>(mListContainer[0].ListItem, "");
                    if (loClicntCode.Count == 0)
                    {
                        MessageHelper.Show("Profile Setting Not Found");
                        ctxtProfileClientCode.Text = string.Empty;
                        spnProfileFormatNumber.Text = "1";
                        this.Dispatcher.BeginInvoke((Action)(() => { cbSelection.Focus(); }));
                    }
                    else
                    {
                        // The profile values are copied into fields before the call so they are
                        // still available after the form is rebound.
                        IsLoading = true;
                        lcProfileClientCode = ctxtProfileClientCode.Text;
                        lcSegmentName = cbSegment.Text;
                        Int16 lnFormatNumber = Convert.ToInt16(spnProfileFormatNumber.Text);
                        IsProfile = true;
                        mClientX = ServiceFactory.CreateMasterClient();
                        mClientX.GetQueryFIIConfMasterViewCompleted += new EventHandler<GetQueryFIIConfMasterViewCompletedEventArgs>(mClient_GetQueryFIIConfMasterViewCompleted);
                        // Uses mClientX so the request does not replace mClient. The
                        // "Check_ProfileExist" user state makes the view handler keep the pager
                        // and the current format number.
                        mClientX.GetQueryFIIConfMasterViewAsync(0, false, true, lcProfileClientCode, lcSegmentName, lnFormatNumber, "Check_ProfileExist", "Check_ProfileExist");
                    }
                }
            }
        }

        /// <summary>
        /// Unpacks a view result with header list at [0], details at [1], field lookup at [2] and
        /// exchange list at [3]. It fills the pager, grids and side editors, then either binds the
        /// browse grid, exports to Excel, or binds the form, depending on the user state.
        /// </summary>
        private void mClient_GetQueryFIIConfMasterViewCompleted(object sender, GetQueryFIIConfMasterViewCompletedEventArgs e)
        {
            mClient.GetQueryFIIConfMasterViewCompleted -= new EventHandler<GetQueryFIIConfMasterViewCompletedEventArgs>(mClient_GetQueryFIIConfMasterViewCompleted);
            // The client code and name are saved before any binding, so a profile template load
            // can put them back afterwards.
            lcClientCode = ctxtClientCode.Text;
            lcClientName = ctxtClientName.Text;
            mListContainer = null; // Container Items
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                DeCompressor.Execute(e.Result, out mListContainer, true, "", ""))
            {
                IsLoading = false;
                Helper.RoleButton(crud, e.RoleButton);
                loQueryFIIHeader = DeCompressor.Execute<List<GetQueryFIIConfHeaderSC>>(mListContainer[0].ListItem, "");
                loQueryFIIDetails = DeCompressor.Execute<List<GetQueryFIIConfDetailsSC>>(mListContainer[1].ListItem, "");
                loFIILookUp = DeCompressor.Execute<List<GetFIILookUpSC>>(mListContainer[2].ListItem, "");
                loQueryFIIExchange = DeCompressor.Execute<List<GetFIIExchangeSC>>(mListContainer[3].ListItem, "");
                // Both exchange lists start from container [3]. When a header exists they are
                // replaced by parsing the header's stored exchange strings.
                loQueryFIIExchange1 = DeCompressor.Execute<List<GetFIIExchangeSC>>(mListContainer[3].ListItem, "");
                loQueryFIIEntire = loQueryFIIHeader;
                if (loQueryFIIHeader.Count > 0)
                {
                    loQueryFIIExchange = GetFIIExchange(loQueryFIIHeader[0].CEXCHPREFIXVALUE, loQueryFIIHeader[0].CEXCHSUFIXVALUE, 1);
                    loQueryFIIExchange1 = GetFIIExchange(loQueryFIIHeader[0].CEXCHPREFIXVALUE1, loQueryFIIHeader[0].CEXCHSUFIXVALUE1, 2);

                    // A profile template load leaves the pager untouched, since it does not move
                    // to another record.
                    if (e.UserState.ToString() != "Check_ProfileExist")
                    {
                        if (e.vCount > 0)
                        {
                            ln_MaxRecNo = e.vCount;
                            myPager.InitializePager(ln_MaxRecNo);
                        }
                        // Any state other than "Normal" re-initializes the pager with the current
                        // maximum, even when no count came back.
                        if (e.UserState.ToString() != "Normal")
                        {
                            myPager.InitializePager(ln_MaxRecNo);
                        }
                        myPager.TxtTop.Text = Convert.ToString(loQueryFIIHeader[0].NRECORDNO);
                    }
                }
                if (loFIILookUp.Count > 0)
                    cbSelection.ItemsSource = loFIILookUp;
                if (loQueryFIIDetails.Count > 0)
                {
                    // The grid shows rows sorted by order number, while loBrowse22 receives the
                    // list in the order the service returned it.
                    GrConQueryFIIMaster.ItemsSource = loQueryFIIDetails.OrderBy(x => x.NORDERNUMBER);

                    loBrow = new ObservableCollection<GetQueryFIIConfDetailsSC>(loQueryFIIDetails);
                    loBrowse22 = loBrow;
                    loBrow = null;

                    // The first row is focused and its values are copied into the side editors, so
                    // the editors show the first field straight after a load.
                    grVwQueryFIIMaster.FocusedRowHandle = 0;
                    cbSelection.Text = loQueryFIIDetails.FirstOrDefault().CFIELDNAME;
                    ctxtCaptionHeader.Text = loQueryFIIDetails.FirstOrDefault().CHEADERVALUE;
                    ctxtPrefix.Text = loQueryFIIDetails.FirstOrDefault().CPREFIXVALUE;
                    ctxtSuffix.Text = loQueryFIIDetails.FirstOrDefault().CSUFFIXVALUE;
                    cbFormat.EditValue = loQueryFIIDetails.FirstOrDefault().CFORMATVALUE;
                }
                if (loQueryFIIExchange.Count > 0)
                {
                    GrConQueryExchange.ItemsSource = loQueryFIIExchange;
                    GrConQueryExchangeA.ItemsSource = loQueryFIIExchange1;
                }

                // In the browse branch the header list fills the browse grid, and the browse tab
                // is added only if a tab with that title is not already open.
                if (e.UserState.ToString() == "Browse")
                {
                    mBrowseBox.GridControl.ShowLoadingPanel = false;
                    mBrowseBox.GridControl.ItemsSource = loQueryFIIHeader;
                    mBrowseBox.GridView.ReportCode = "385";
                    if (!ContainsTab(string.Format("{0}-Browse Window", this.TitleHint)))
                        this.AddTabItem(mBrowseBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                }
                else if (e.UserState.ToString() == "Excel")
                {
                    // The export runs here for the single-header path of GenerateExcelFile, with
                    // the same heading and column colours used there.
                    mBrowseBox.GridControl.ItemsSource = loQueryFIIHeader;
                    sRepHdr = "FII : IC- XLS Field Master Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "FIBSACCT|CSEGMENT|";
                    lcColorStyle = "Cyan|Yellow|";
                    lcStr = ExportToExcel.ExportDataGrid(mBrowseBox.GridControl, "FII_IC_XLS_Field_Master", "FII_IC_XLS_Field_Master", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                    mBrowseBox.GridControl.FilterString = string.Empty;
                    if (!string.IsNullOrWhiteSpace(lcStr))
                        MessageHelper.Show(lcStr, "Export Done", "");
                }
                else
                {
                    if (loQueryFIIHeader.Count > 0)
                    {
                        // The format number is read before binding, because setting the
                        // DataContext can overwrite it. A profile template load puts it back, so
                        // the copied layout keeps the client's own format number.
                        lcFrmt = spnFormatNumber.Text;
                        LayoutRoot.DataContext = loQueryFIIHeader[0];
                        if (e.UserState.ToString() == "Check_ProfileExist")
                            spnFormatNumber.Text = lcFrmt;
                        ctxtBodyofLetter.Text = loQueryFIIHeader[0].CEMAILBODY;
                        cbSegment.Text = loQueryFIIHeader.First().CSEGMENT.ToString();
                        cbFileType.Text = loQueryFIIHeader.First().CFILETYPE.ToString();
                        cbBuysellSeperateSheet.Text = loQueryFIIHeader.First().CBUYSELLSEPERATE.ToString();
                        cbExchFileOutput.Text = loQueryFIIHeader.First().CEXCHANGECASE.ToString();
                        cbShowHeader.Text = loQueryFIIHeader.First().CSHOWHEADER.ToString();

                        // The stored exchange-output code is a single digit. Codes 1 to 4 are
                        // expanded to the combo's full labels, and any other value is left as
                        // stored.
                        if (cbExchFileOutput.Text.Trim() == "1")
                        {
                            cbExchFileOutput.Text = "1 All Together";
                        }
                        else if (cbExchFileOutput.Text.Trim() == "2")
                        {
                            cbExchFileOutput.Text = "2 One File Exch Wise Sheet";
                        }
                        else if (cbExchFileOutput.Text.Trim() == "3")
                        {
                            cbExchFileOutput.Text = "3 Exch Wise Different File";
                        }
                        else if (cbExchFileOutput.Text.Trim() == "4")
                        {
                            cbExchFileOutput.Text = "4 Exchange Wise Buy Sell Separate File";
                        }

                        // "Y" ticks each box and any other value clears it, the reverse of the
                        // "Y"/"N" written during upload.
                        if (loQueryFIIHeader[0].CTRADEWISEDETAILS == "Y")
                        {
                            chkTradeWiseDetails.IsChecked = true;
                        }
                        else
                        {
                            chkTradeWiseDetails.IsChecked = false;
                        }

                        if (loQueryFIIHeader[0].CGROUPBYTOTAL == "Y")
                        {
                            chkShowGroupByTotal.IsChecked = true;
                        }
                        else
                        {
                            chkShowGroupByTotal.IsChecked = false;
                        }

                        if (loQueryFIIHeader[0].CVERTICALCONTRACT == "Y")
                        {
                            chkVerticalContract.IsChecked = true;
                        }
                        else
                        {
                            chkVerticalContract.IsChecked = false;
                        }
                        // After a profile template load the client code and name saved at the top
                        // are restored, so the template is saved under the current client.
                        if (IsProfile)
                        {
                            ctxtClientCode.Text = lcClientCode;
                            ctxtClientName.Text = lcClientName;
                            IsProfile = false;
                        }
                    }
                }


            }
            // Runs on both success and failure, so the busy indicator and the search panel's
            // loading state are always cleared.
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Fills the family picker with the family list and makes it editable. The handler detaches
        /// itself first, so a later request needs a new subscription.
        /// </summary>
        private void MISReportProxy_getDupIDMasterCompleted(object sender, getDupIDMasterCompletedEventArgs e)
        {
            IsLoading = false;
            MISReportProxy.getDupIDMasterCompleted -= new EventHandler<getDupIDMasterCompletedEventArgs>(MISReportProxy_getDupIDMasterCompleted);
            mContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mContainer, true, "", ""))
            {
                leFamily.ItemsSource = DeCompressor.Execute<List<GetFamilyMaster>>(mContainer[0].ListItem, "");
                leFamily.IsReadOnly = false;
            }

        }

        /// <summary>
        /// On error, shows it, re-enables the pager and cancels the transaction. On success, the
        /// reset to view mode and the reload from the first record happen only if the message box
        /// returns Confirm.
        /// </summary>
        private void mClient_GetQueryFIIConMasterUpdateCompleted(object sender, GetQueryFIIConfMasterUpdateCompletedEventArgs e)
        {
            IsLoading = false;
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
            }
            else
            {
                ErrorWindow.Result lnResult = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                // The message includes the state word, for example "Record Updated Successfully".
                if (lnResult == ErrorWindow.Result.Confirm)
                {
                    CurrCRUDState = "Normal"; ClearControls();
                    FillRecords(CalledType.Normal);
                    EnableDisableControls(true);
                    ln_RecNo = 1; myPager._CurrRec = 1; myPager.IsEnabled = true;
                    this.Dispatcher.BeginInvoke((Action)(() => { ctxtClientCode.Focus(); }));
                    crud.CurrFormState = FormStates.Open;
                    crud.CancelTransaction();
                   
                }
            }
        }
        #endregion

        #region Interface Members
        /// <summary>
        /// Title text shown for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "FII:IC-XLS Field Master";
        }

        /// <summary>
        /// Control that receives focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return lysel; }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Aborts the three service clients, detaches handlers, and releases lists, fields and
        /// controls. Each handler removal is harmless if that handler was never attached.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetQueryFIIConfMasterViewCompleted -= new EventHandler<GetQueryFIIConfMasterViewCompletedEventArgs>(mClient_GetQueryFIIConfMasterViewCompleted);
                mClient.GetQueryFIIConfMasterUpdateCompleted -= new EventHandler<GetQueryFIIConfMasterUpdateCompletedEventArgs>(mClient_GetQueryFIIConMasterUpdateCompleted);
                mClient.SearchQueryFIIConfMasterCompleted -= new EventHandler<SearchQueryFIIConfMasterCompletedEventArgs>(mClient_SearchQueryFIIConfMasterCompleted);
                mClient.GetQueryFIICheckGet_DetailsCompleted -= new EventHandler<GetQueryFIICheckGet_DetailsCompletedEventArgs>(mClient_GetQueryFIICheckGet_DetailsCompleted);
                mClient = null;
            }
            if (mClientX != null)
            {
                mClientX.Abort();
                mClientX.GetQueryFIIConfMasterViewCompleted -= new EventHandler<GetQueryFIIConfMasterViewCompletedEventArgs>(mClient_GetQueryFIIConfMasterViewCompleted);
                mClientX = null;
            }
            if (MISReportProxy != null)
            {
                MISReportProxy.Abort();
                MISReportProxy.getDupIDMasterCompleted -= new EventHandler<getDupIDMasterCompletedEventArgs>(MISReportProxy_getDupIDMasterCompleted);
                MISReportProxy = null;
            }
            // The check boxes are reached through fields set in their Loaded handlers. If they
            // never loaded, their handlers are left as they are.
            if (chkFamilyProfileSetting != null)
            {
                chkFamilyProfileSetting.Checked -= new RoutedEventHandler(chkFamilyProfileSetting_Checked);
                chkFamilyProfileSetting.Loaded -= new RoutedEventHandler(chkFamilyProfileSetting_Loaded);
                chkFamilyProfileSetting.Unchecked -= new RoutedEventHandler(chkFamilyProfileSetting_Unchecked);
            }
            
            if (chkProfileSetting != null)
            {
                chkProfileSetting.Loaded -= new RoutedEventHandler(nchkProfileSetting_Loaded);
                chkProfileSetting.EditValueChanged -= new EditValueChangedEventHandler(chkProfileSetting_EditValueChanged);
                chkProfileSetting.LostFocus -= new RoutedEventHandler(chkProfileSetting_LostFocus);
            }
            // Detaches the handlers attached to named controls here or in markup, so the controls
            // no longer call into this instance.
            leFamily.PopupClosed -= new ClosePopupEventHandler(leFamily_PopupClosed);
            cbSegment.LostFocus -= new RoutedEventHandler(cbSegment_LostFocus);
            cbSegment.PopupOpening -= new OpenPopupEventHandler(ComboPopupOpening);
            cbSegment.KeyDown -= new System.Windows.Input.KeyEventHandler(cbSegment_KeyDown);
            cbSegment.PopupOpened -= new RoutedEventHandler(cbSegment_PopupOpened);
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompletedForInsertMail);
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);

            }
            if (mSearchBox != null)
            {
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            }
            ctxtClientCode.DefaultButtonClick -= new RoutedEventHandler(ctxtClientCode_DefaultButtonClick);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            cbSelection.SelectedIndexChanged -= new RoutedEventHandler(cbSelection_SelectedIndexChanged);

            ctxtClientCode.EditValueChanged -= new EditValueChangedEventHandler(ctxtClientCode_EditValueChanged);
            cbSegment.KeyDown -= new System.Windows.Input.KeyEventHandler(cbSegment_KeyDown);
            cbSegment.LostFocus -= new RoutedEventHandler(cbSegment_LostFocus);
            cbSegment.PopupOpened -= new RoutedEventHandler(cbSegment_PopupOpened);
            spnFormatNumber.LostFocus -= new RoutedEventHandler(spnFormatNumber_LostFocus);
            // The profile format handler is attached to Validate, so it is removed from Validate.
            spnProfileFormatNumber.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(spnProfileFormatNumber_LostFocus);

            grVwQueryFIIMaster.HiddenEditor -= new EditorEventHandler(grVwQueryFIIMaster_HiddenEditor);
            grVwQueryFIIMaster.FocusedRowChanged -= new FocusedRowChangedEventHandler(grVwQueryFIIMaster_FocusedRowChanged);
            grVwQueryExchange.HiddenEditor -= new EditorEventHandler(grVwQueryFIIMaster_HiddenEditor);
            grVwQueryExchangeA.HiddenEditor -= new EditorEventHandler(grVwQueryFIIMaster_HiddenEditor);
            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);

            cbSelection.ItemsSource = null;

            GrConQueryFIIMaster.ItemsSource = null;
            GrConQueryExchange.ItemsSource = null;
            GrConQueryExchangeA.ItemsSource = null;
            mBrowseBox.GridControl.ItemsSource = null;
            loBrowse22 = null;

           

            // Lists and strings are set to null so the disposed control no longer keeps their data
            // reachable.
            lstSegment = lstFileType = lstExchFileOutput = lstBuySellSeperatSheet = lstShowHeader = lstFormat = null;
            loQueryFIIHeader = null; loQueryFIIDetails = null;
            loQueryFIIExchange = null; loQueryFIIExchange1 = null;
            loFIILookUp = null; loMinApp = null;
            mListContainer = null; lstShortcutInfo = null;  loExchValues = null;
            loList = null; mContainer = null;
            lnSearchNo = ln_MaxRecNo = 0;
            ln_RecNo = 0;
            lcFirmumber = lcFinancialYear = lcSearchType = CurrCRUDState = null;
            IsProfile = false;
            lo_MsgStr = lcPrefix = lcSuffix = lcCaptionHeader = lcclientcode = lcclientname = lcsegment = lcformatnumber = lcemailbody = null;
            lcSelection = lcOrdfldvalue = lcHeaderfldvalue = lcPrefixvalue = lcSuffixvalue = lcFormatvalue = lcExcelcolumn = lcRetfldvalue = lcBuydefault = lcSelldefault = null;
            lcBuydefault1 = lcSelldefault1 = null;
            lcSquareBuydefault = lcSquareSelldefault = null;
            lcHeader1 = lcHeader2 = lcHeader3 = lcHeader4 = lcHeader5 = lcHeader6 = lcHeader7 = lcHeader8 = lcHeader9 = lcHeader10 = lcHeader11 = lcHeader12 = lcHeader13 = null;
            lcFooter1 = lcFooter2 = lcFooter3 = lcFooter4 = lcFooter5 = lcFooter6 = lcFooter7 = lcFooter8 = lcFooter9 = lcFooter10 = lcFooter11 = lcFooter12 = lcFooter13 = null;
            lcExchPrefixvalue = lcExchSufixvalue = lcExchPrefixvalue1 = lcExchSufixvalue1 = lcGroupvalue = lcFiletype = lcTradeWiseDetail = lcGroupBy = lcFileNameing = lcVerticalContract = lcFileSeprator = lcEmailID = lcSubject = lcExchangecase = lcBuysellseperate = lcShowheader = lcExportfile = filename = null;
            lcSql = lcOowncode = lcSegment = lcClientCode = lcClientName = sRepHdr = lcFieldname = lcColorStyle = lcStr = lcFrmt = null;
            FieldHeader = FieldName = ColumnVisible = ColumnWidth = DataType = ColumnSummary = lcSearchCode = lcCode = tcSubString = lcFilter = lcRetriveField = lcGroupFieldName = lcProfileClientCode = lcSegmentName = null;

            objUploader = null; chkProfileSetting = null; app = null; RandomNumber = null; mBrowseBox = null; mSearchBox = null;
            colGrid1 = null; colGrid2 = null; colGrid3 = null; colGrid4 = null; colGrid5 = null; colGrid6 = null; colGrid7 = null;
            colGrid8 = null; colGrid9 = null; colGrid10 = null;
            GrConQueryFIIMaster.Columns.Clear();
            GrConQueryFIIMaster = null; grVwQueryFIIMaster = null;
            GrConQueryExchange.Columns.Clear();
            GrConQueryExchange = null; grVwQueryExchange = null;
            grVwQueryExchangeA = null;

            ctxtBodyofLetter.Text = null;
            cbSegment.Text = null; cbFileType.Text = null; cbBuysellSeperateSheet.Text = null; cbExchFileOutput.Text = null; cbShowHeader.Text = null; cbExchFileOutput.Text = null;
            ctxtClientCode.Text = null; ctxtClientName.Text = null; IsProfile = false;

            butAdd = null; butEdit = null; butEditAdd = null; butInfoEdit = null;  cbBuysellSeperateSheet = null; cbExchFileOutput = null; cbFileType = null; cbFormat = null; cbSegment = null; cbSelection = null; cbShowHeader = null; chkActiveHidden = null; chkProfileSetting = null; chkShowGroupByTotal = null; chkTradeWiseDetails = null; chkVerticalContract = null; crud = null; csClientCode = null; csProfileClientCode = null; ctxtBodyofLetter = null; ctxtBuyValue = null; ctxtSellValue = null; ctxtBuyValue1 = null; ctxtSellValue1 = null; ctxtCaptionHeader = null; ctxtClientCode = null; ctxtClientName = null; ctxtEmailId = null; ctxtFileName = null; ctxtFileSeperator = null; ctxtFooter1 = null; ctxtFooter10 = null; ctxtFooter11 = null; ctxtFooter12 = null; ctxtFooter13 = null; ctxtFooter2 = null; ctxtFooter3 = null; ctxtFooter4 = null; ctxtFooter5 = null; ctxtFooter6 = null; ctxtFooter7 = null; ctxtFooter8 = null; ctxtFooter9 = null; ctxtHeader1 = null; ctxtHeader10 = null; ctxtHeader11 = null; ctxtHeader12 = null; ctxtHeader13 = null; ctxtHeader2 = null; ctxtHeader3 = null; ctxtHeader4 = null; ctxtHeader5 = null; ctxtHeader6 = null; ctxtHeader7 = null; ctxtHeader8 = null; ctxtHeader9 = null; ctxtPrefix = null; ctxtProfileClientCode = null; ctxtSellValue = null; ctxtSquareOffBuyValue = null; ctxtSquareOffSellValue = null; ctxtSubject = null; ctxtSuffix = null; deleteRow2Item = null; deleteRow2ItemA = null; deleteRowItem = null; GrConQueryExchange = null; GrConQueryExchangeA = null; GrConQueryFIIMaster = null; grpSelectionCriteria = null; myPager = null; objUploader = null; RandomNumber = null; spnFormatNumber = null; spnProfileFormatNumber = null; TabOption = null;
            // Clearing resources and detaching the layout root and content releases the visual
            // tree last, after every handler that refers to it has been removed.
            this.Resources.Clear();
            ln_MaxRecNo = 0; ln_RecNo = 0;
            _CurrCRUDControl = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null; this.Content = null;
        }

        /// <summary>
        /// Item type for the segment combo. Its Segment text, such as "Cash Segment", is what the
        /// rest of the screen compares against.
        /// </summary>
        public class SegmentList
        {
            public string Segment { get; set; }
        }
        #endregion
    }
}
