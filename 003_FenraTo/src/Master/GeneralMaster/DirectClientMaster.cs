/*
 * Keeps a form for direct client records, showing one record at a time and sending add, edit and
 * delete requests to the master service. The toolbar btnBasic gets delegates in CrudNavigation,
 * and each sets CurrCRUDState before its handler runs. That state, together with AddEditBtn and
 * DP_MainClientFocus, decides which columns the shared search window shows and how a pick from it
 * is applied. Saving is a chain of steps: duplicate checks, a DP id check, then a main client
 * check. Each check may ask the service and carry on from its completed handler before
 * ExProcDirectClientMastAsync is called. Paging, browsing, search, printing and Excel export all
 * read the cached _DirectClientDetails list.
 */
using AppControls;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Editors.DataPager.DataSources;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using Model;

namespace FenraTo.Master.GeneralMaster
{
    /// <summary>
    /// Interaction logic for DirectClientMaster.xaml
    /// </summary>
    public partial class DirectClientMaster : BaseControl, IBaseControl
    {
        #region Service Object
        /// <summary>
        /// Most requests build a new client into this field, and each completed handler detaches
        /// itself from whichever client the field holds when that handler runs.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Used only by the print path whose OutputIndex is 2, which builds a report from the
        /// reports service's result.
        /// </summary>
        ReportDataProxy.MyServiceClient mWindow = null;
        /// <summary>
        /// Logs Search, Browse and Excel clicks through OptionHistoryAsync; its completed handler
        /// does nothing but detach itself.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;
        #endregion Service Object

        #region Class Object
        /// <summary>
        /// One search window serves three lookups: records, main clients and DP codes.
        /// SearchGridColumnGenerator rebuilds its columns before every opening, so the grid matches
        /// the current mode.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        /// <summary>
        /// Browse replaces this instance with a new window each time. Excel export reconfigures and
        /// uses whichever instance the field holds at that moment.
        /// </summary>
        MyBrowseWindow mSearchBox = new MyBrowseWindow();
        SearchBox GenerateColumn = new SearchBox();
        /// <summary>
        /// Holds the options returned by the print dialog. The master-service print handler reads
        /// OutputIndex from here again, so the field must keep the same options until that handler
        /// runs.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();

        /// <summary>
        /// Hosts the print dialog while it is open; dxBillPrint_Closed sets it back to null.
        /// </summary>
        BaseDXWindow dxWindow = null;
        #endregion Class Object

        #region Local variable
        /// <summary>
        /// Cached records from the last load. The pager, FetchingRecord, the browse grid, the
        /// record search and the duplicate checks in btnBasic_SaveClick all index or filter this
        /// list.
        /// </summary>
        List<DirectClientMasterSC> _DirectClientDetails = new List<DirectClientMasterSC>();
        /// <summary>
        /// Holds the last main client lookup result, replaced by every GetMainClient response.
        /// SaveAfterDpCheck checks against it locally and goes to the service only while it is
        /// empty.
        /// </summary>
        List<getClientlisttable> _MainClientDeatails = new List<getClientlisttable>();
        /// <summary>
        /// Holds the last DP master lookup result, replaced by every GetDiectDPmaster response.
        /// btnBasic_SaveClick checks against it locally and goes to the service only while it is
        /// empty.
        /// </summary>
        List<DpMasterSC> _DpmasterDetails = new List<DpMasterSC>();
        DirectClientMasterReport _DReport = new DirectClientMasterReport();
        /// <summary>
        /// Rebuilt from the text boxes on each call to Assign.
        /// </summary>
        DirectClientMParam DirectClientParam = new DirectClientMParam();
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        /// <summary>
        /// Out target for DeCompressor.Execute. Each completed handler sets it to null before
        /// unpacking, and the first container's ListItem carries the rows.
        /// </summary>
        List<ListContainer> mContainer = null;
        /// <summary>
        /// Zero-based index into _DirectClientDetails of the record picked through the pager, the
        /// browse grid or the search window.
        /// </summary>
        int ln_RecNo = 1;
        /// <summary>
        /// Record count passed to myPager.InitializePager after each load.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// 0 while viewing, 1 in add mode, 2 in edit mode. Each reload in
        /// mClient_getDirectClientMasterDetailsCompleted sets it back to 0.
        /// </summary>
        int AddEditBtn = 0;

        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. Assign sends its first letter, the
        /// stored procedure call gets the whole word, and the success message shows the word.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Selects the search mode: 0 searches records, 1 looks up main clients, 2 looks up DP
        /// codes. Each button or search handler sets it before the columns are built.
        /// </summary>
        private int DP_MainClientFocus = 0;
        #endregion Local variable

        /// <summary>
        /// btnBasic exists only after InitializeComponent, so it is assigned afterwards.
        /// FillViewData then starts the load. The search window events are attached once here;
        /// search_Closed puts SearchDone back after every close.
        /// </summary>
        public DirectClientMaster()
        {
            base.AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = btnBasic;
            FillViewData();
            ShortCutBind();
            CrudNavigation();
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        }

        #region FechingData
        /// <summary>
        /// Builds the stored procedure parameter from the text boxes and the company number.
        /// CurrCRUDState must hold one of the words set in CrudNavigation, because Substring(0, 1)
        /// throws on an empty string. For example, "Updated" gives icuseraction "U" and "Deleted"
        /// gives "D".
        /// </summary>
        Model.DirectClientMParam Assign()
        {
            DirectClientParam = new Model.DirectClientMParam();
            DirectClientParam.icfirmnumber = CurrentCompany.Firmnumber;
            DirectClientParam.icclientcode = ctxtClientCode.Text;
            DirectClientParam.icclientname = ctxtClientName.Text;
            // An empty DP code or DP id is sent as a single space, never as an empty string.
            DirectClientParam.icdpcode = ctxtClientDPcode.Text == string.Empty ? " " : ctxtClientDPcode.Text;

            DirectClientParam.icdpid = ctxtClientDPID.Text == string.Empty ? " " : ctxtClientDPID.Text;
            DirectClientParam.icmainclientcode = ctxtMainClientCode.Text;
            DirectClientParam.icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1);
            return DirectClientParam;
        }
        #endregion FetchingData

        #region CRUD Navigation
        /// <summary>
        /// Each delegate returns true after its handler runs. Add, Edit and Delete set
        /// CurrCRUDState first, because Assign and the save chain read it. Save leaves the state as
        /// Add or Edit set it. Cancel reloads everything through FillViewData, which clears the
        /// state and makes the fields read-only again.
        /// </summary>
        void CrudNavigation()
        {
            btnBasic.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick();
                return true;
            };

            btnBasic.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick();
                return true;
            };
            btnBasic.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick();
                return true;
            };
            btnBasic.SaveFunc = () =>
            {
                btnBasic_SaveClick();
                return true;
            };
            btnBasic.ExcelFunc = () =>
            {
                btnBasic_ExcelClick();
                return true;
            };
            btnBasic.BrowseFunc = () =>
            {
                btnBasic_BrowseClick();
                return true;
            };
            btnBasic.SearchFunc = () =>
            {
                btnBasic_SearchClick();
                return true;
            };
            btnBasic.PrintFunc = () =>
            {
                btnBasic_PrintClick();
                return true;
            };
            btnBasic.CancelFunc = () =>
            {
                FillViewData();
                return true;
            };

            btnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            // The toolbar runs this delegate itself; nothing in this form calls Validate directly.
            btnBasic.ValidateFunc = Validate;
        }

        /// <summary>
        /// Checks this control's bindings with MyValidationHelper. On failure it shows the errors
        /// and returns false, so the toolbar's action does not go on.
        /// </summary>
        bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        void InfoClick()
        {
            // Only sets the base flag; the rows the base shows are the ones ShortCutBind handed to
            // ShortcutKeyInfo.
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the rows for the shortcut key help grid, one per toolbar action, with the label,
        /// the key chord and a description. STr4 is filled only for the Add, Edit and Delete rows.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "DIRECTCLIENTADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "DIRECTCLIENTEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "DIRECTCLIENTDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion CRUD Navigation

        #region CustomMethod
        /// <summary>
        /// Clears CurrCRUDState, then asks for the full record list on a new client and shows the
        /// loading state. mClient_getDirectClientMasterDetailsCompleted puts the form back in view
        /// mode. The constructor, Cancel and a successful update or delete all call this.
        /// </summary>
        void FillViewData()
        {
            CurrCRUDState = string.Empty;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getDirectClientMasterDetailsCompleted += new EventHandler<MasterProxy.getDirectClientMasterDetailsCompletedEventArgs>(mClient_getDirectClientMasterDetailsCompleted);
            mClient.getDirectClientMasterDetailsAsync();
            IsLoading = true;
        }

        /// <summary>
        /// Sets up mSearchBox with five columns. Each setter takes one value per column, in the
        /// same order as the field names. For example, the third column shows DIRECTCLINTSUBCODE
        /// under "Main Client" at width 120. Exceptions are written to the error log and not
        /// rethrown.
        /// </summary>
        void GenerateBrowseWindow()
        {
            try
            {
                mSearchBox.GridControl.FilterString = string.Empty;
                mSearchBox.SetTitle("Browse Direct Client Master Data");
                mSearchBox.SetFieldHeader("D. Client Code", "Direct Client Name", "Main Client", "Dp Code", "Dp Id");
                mSearchBox.SetColumnWidth("120", "150", "120", "90", "90");
                mSearchBox.SetDataType("C", "C", "C", "C", "C");
                mSearchBox.SetFieldName("DIRECTCLINTCODE", "DIRECTCLINTNAME", "DIRECTCLINTSUBCODE", "DIRECTCLINTDPCODE", "DIRECTCLINTDPID");
                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N", "N", "N");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the search grid and builds three columns from pipe-separated lists. Header, field
        /// name, visibility, width, type and summary are matched by position.
        /// </summary>
        public void SearchGridColumnGenerator()
        {
            search.Columns.Clear();
            SearchBox searchbox = new SearchBox();

            search.GridControl.FilterString = string.Empty;
            string HeaderNames = string.Empty;

            string HeaderWidth = string.Empty;
            string HeaderDataType = string.Empty;
            string DataNames = string.Empty;
            string HeaderVisible = string.Empty;
            string HeaderSummary = string.Empty;

            search.Title = "Account Search";

            // Record search, used when viewing. The field names are properties of
            // DirectClientMasterSC, which search_RadioButtonChecked puts in ItemsSource in this
            // mode.
            if (AddEditBtn == 0 && DP_MainClientFocus == 0)
            {
                HeaderNames = "D. Client Code|Client Name|Main Client";
                DataNames = "DIRECTCLINTCODE|DIRECTCLINTNAME|DIRECTCLINTSUBCODE";
                HeaderVisible = "Y|Y|Y";
                HeaderWidth = "150|300|100";
                HeaderDataType = "C|C|C";
                HeaderSummary = "N|N|N";
                searchbox.Generate(HeaderNames, DataNames, HeaderVisible, HeaderWidth, HeaderDataType, HeaderSummary, search.GridControl);
            }
            else if ((AddEditBtn == 1 || AddEditBtn == 2) && DP_MainClientFocus == 2)
            {
               
                HeaderNames = "Depository Code|Depository Name|Depository Type";
                DataNames = "DpCode|DepositoryName|Depository";
                HeaderVisible = "Y|Y|Y";
                HeaderWidth = "150|300|170";
                HeaderDataType = "C|C|C";
                HeaderSummary = "N|N|N";
                searchbox.Generate(HeaderNames, DataNames, HeaderVisible, HeaderWidth, HeaderDataType, HeaderSummary, search.GridControl);
            }
            else if ((AddEditBtn == 1 || AddEditBtn == 2) && DP_MainClientFocus == 1)
            {
                
                HeaderNames = "Main Client Code|Main Client Name|Branch Code";
                DataNames = "OOWNCODE|FIBSACCT|BRCODE";
                HeaderVisible = "Y|Y|Y";
                HeaderWidth = "150|300|100";
                HeaderDataType = "C|C|C";
                HeaderSummary = "N|N|N";
                searchbox.Generate(HeaderNames, DataNames, HeaderVisible, HeaderWidth, HeaderDataType, HeaderSummary, search.GridControl);
            }
        }

        /// <summary>
        /// Opens the print dialog only when records are loaded. A new report control is made for
        /// each opening and its OK event is attached. ShowDialog blocks until the dialog closes,
        /// and the Closed handler then sets dxWindow to null.
        /// </summary>
        void btnBasic_PrintClick()
        {

            if (_DirectClientDetails != null && _DirectClientDetails.Count > 0)
            {
                this._DReport = new DirectClientMasterReport();
                this._DReport.OkClickEvent += this._DReport_OkClickEvent;
                this.dxWindow = new BaseDXWindow
                {
                    _CurrActionControl = this._DReport.BaicBtn,
                    Width = 592,
                    AnimationType = WindowAnimationType.SlideFromTop,
                    Title = "Direct Client Master Printing",
                    Content = this._DReport
                };
                this.dxWindow.Closed += this.dxBillPrint_Closed;
                this.dxWindow.ShowDialog();
            }
            else
            {
                MessageHelper.Show("No records found for Print", "Print");
            }

        }

        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            this.dxWindow = null;
        }

        /// <summary>
        /// The report control passes the chosen PrintOptionsSC as sender. The content is detached
        /// before the window closes, and OutputIndex then decides the service. The value 2 goes to
        /// the reports service for a report shown in the form. Every other value goes to the master
        /// service, which returns a file for PrintFactory.
        /// </summary>
        void _DReport_OkClickEvent(object sender, EventArgs e)
        {
            this._PrintOptionsSC = (Model.PrintOptionsSC)sender;
            this.dxWindow.Content = null;
            this.dxWindow.Close();
            if (this._PrintOptionsSC.OutputIndex != 2)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDosDirectClientMasterCompleted += new EventHandler<MasterProxy.GetDosDirectClientMasterCompletedEventArgs>(mClient_GetDosDirectClientMasterCompleted);
                // Boolean options are sent as 1 or 0. For example, IsRangeSelected true with
                // IsCompanyEntire false sends 1 and 0 in those places.
                mClient.GetDosDirectClientMasterAsync(this._PrintOptionsSC.cFileName,
                                      this._PrintOptionsSC.AlphaSelFrom,
                                      this._PrintOptionsSC.AlphaSelTo,
                                      this._PrintOptionsSC.CompNameFrom,
                                      this._PrintOptionsSC.CompNameTo,
                                      this._PrintOptionsSC.UdsSelTxt,
                                      this._PrintOptionsSC.NoofCopies,
                                      this._PrintOptionsSC.OutputIndex,
                                      this._PrintOptionsSC.IsReportOrderAlpha ? 1 : 0,
                                      this._PrintOptionsSC.IsRangeSelected ? 1 : 0,
                                      this._PrintOptionsSC.IsCompanyEntire ? 1 : 0,
                                      this._PrintOptionsSC.IsClientEntire ? 1 : 0,
                                      this._PrintOptionsSC.IsAlphabeticalSelected ? 1 : 0,
                                     CurrentCompany.Telnofen);
            }
            else
            {
                mWindow = ServiceFactory.CreateMyReportsClient();
                mWindow.GetDosDirectClientMasterCompleted += new EventHandler<ReportDataProxy.GetDosDirectClientMasterCompletedEventArgs>(mWindow_GetDosDirectClientMasterCompleted);
                mWindow.GetDosDirectClientMasterAsync(this._PrintOptionsSC.cFileName,
                                      this._PrintOptionsSC.AlphaSelFrom,
                                      this._PrintOptionsSC.AlphaSelTo,
                                      this._PrintOptionsSC.CompNameFrom,
                                      this._PrintOptionsSC.CompNameTo,
                                      this._PrintOptionsSC.UdsSelTxt,
                                      this._PrintOptionsSC.NoofCopies,
                                      this._PrintOptionsSC.OutputIndex,
                                      this._PrintOptionsSC.IsReportOrderAlpha ? 1 : 0,
                                      this._PrintOptionsSC.IsRangeSelected ? 1 : 0,
                                      this._PrintOptionsSC.IsCompanyEntire ? 1 : 0,
                                      this._PrintOptionsSC.IsClientEntire ? 1 : 0,
                                      this._PrintOptionsSC.IsAlphabeticalSelected ? 1 : 0,
                                      CurrentCompany.Telnofen);
            }
            IsLoading = true;
        }

        /// <summary>
        /// Handles the reports-service result. It unzips the result and fills the hidden report
        /// parameters. XMLFile is the zip name without ".zip", so "abc.zip" becomes "abc". The
        /// address is address1 and address2 joined by a space. A null result shows a message.
        /// Errors are checked only after the null test.
        /// </summary>
        void mWindow_GetDosDirectClientMasterCompleted(object sender, ReportDataProxy.GetDosDirectClientMasterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mWindow.GetDosDirectClientMasterCompleted -= new EventHandler<ReportDataProxy.GetDosDirectClientMasterCompletedEventArgs>(mWindow_GetDosDirectClientMasterCompleted);
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        DeCompressor.UnZipFile(e.Result);
                        Web.Reports.DirectClientMReport xtraReport = new Web.Reports.DirectClientMReport();
                        xtraReport.Parameters["XMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                        xtraReport.Parameters["XMLFile"].Visible = false;
                        xtraReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        xtraReport.Parameters["pcTelnoFen"].Visible = false;
                        xtraReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        xtraReport.Parameters["lcFinancialYear"].Visible = false;
                        xtraReport.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        xtraReport.Parameters["pcAddress"].Visible = false;
                        // Building ReportModel with the report and this form is the whole display
                        // step; the instance is not kept.
                        ReportModel xyz = new ReportModel(xtraReport, this);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exit for the Code Selected by You", "Incorrect Data Input");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the master-service print result. The stored OutputIndex is mapped to a
        /// PrintFactory mode: 0 gives 1, 1 gives 2 and 3 gives 4. Any other index does nothing. A
        /// null result shows a message instead.
        /// </summary>
        void mClient_GetDosDirectClientMasterCompleted(object sender, MasterProxy.GetDosDirectClientMasterCompletedEventArgs e)
        {
            try
            {
                mClient.GetDosDirectClientMasterCompleted -= new EventHandler<MasterProxy.GetDosDirectClientMasterCompletedEventArgs>(mClient_GetDosDirectClientMasterCompleted);
                IsLoading = false;
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4);
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The logging call needs no result, so this handler only detaches itself from the current
        /// logging client.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        #endregion CustomMethod

        #region ServiceMethod
        #region CRUD

        /// <summary>
        /// Logs the click, switches to record search with focus 0 and rebuilds the columns. It
        /// attaches RadioButtonChecked for this opening and shows the window as a modal dialog.
        /// SearchDone or search_Closed removes that handler again.
        /// </summary>
        void btnBasic_SearchClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("Master - General Master I", "Direct Client Master - Search Click", 54);
            DP_MainClientFocus = 0;
            SearchGridColumnGenerator();
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            search.ShowDialog();
        }

        /// <summary>
        /// Puts the form into add mode. The pager is locked, every entry field becomes editable and
        /// all fields, the name labels included, are cleared. After a successful insert it runs
        /// again, so the form is ready for the next record. The focus call goes through the
        /// dispatcher rather than running inline.
        /// </summary>
        public void AddFunction()
        {
            AddEditBtn = 1;
            myPager.IsEnabled = false;
            ctxtClientCode.IsReadOnly = false;
            ctxtClientName.IsReadOnly = false;
            ctxtClientDPcode.IsReadOnly = false;
            ctxtClientDPID.IsEnabled = true;
            ctxtMainClientCode.IsEnabled = true;

            ctxtClientCode.Text = string.Empty;
            ctxtClientName.Text = string.Empty;
            ctxtClientDPcode.Text = string.Empty;
            ctxtDPname.Text = string.Empty;
            ctxtClientDPID.Text = string.Empty;
            ctxtDPname.Text = string.Empty;
            ctxtMainClientCode.Text = string.Empty;
            ctxtMainClientname.Text = string.Empty;

            MyExtendedMethods.BeginInvoke(Dispatcher, () =>
                {
                    ctxtClientCode.Focus();
                });
        }
        void btnBasic_AddClick()
        {
            AddFunction();
        }

        /// <summary>
        /// Opens the browse tab only once, keyed by the title "{TitleHint}-Browse Window". If that
        /// tab already exists, tab index 1 is selected instead. Each opening builds a new
        /// MyBrowseWindow, attaches its Enter and double click events and binds a copy of the
        /// cached list.
        /// </summary>
        void btnBasic_BrowseClick()
        {
            if (this._DirectClientDetails.Count > 0 && this._DirectClientDetails != null)
            {
                if (!ContainsTab(string.Format("{0}-Browse Window", this.TitleHint)))
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Masters", "General Master I - Direct Client Master - Browse Click", 54);
                    this.IsLoading = true;
                    mSearchBox = new MyBrowseWindow();
                    mSearchBox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridRowDoubleClicked);
                    mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                    GenerateBrowseWindow();
                    mSearchBox.GenerateGridColumns();
                    mSearchBox.GridControl.ItemsSource = _DirectClientDetails.ToList();
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    this.AddTabItem(mSearchBox, string.Format("{0}-Browse Window", this.TitleHint));
                    this.IsLoading = false;
                }
                else
                {
                    this.SelectedTabIndex = 1;
                }
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }

        /// <summary>
        /// Inserts are checked for a duplicate code, and then a duplicate name, against the cached
        /// list. Both sides are trimmed, so " C01 " matches "C01". A match cancels the toolbar
        /// transaction and shows a message on the field. Updates skip these checks, because the
        /// code is read-only in edit mode.
        /// </summary>
        void btnBasic_SaveClick()
        {
            if (CurrCRUDState != "Updated")
            {
                if (!string.IsNullOrWhiteSpace(ctxtClientCode.Text))
                {
                    var List = this._DirectClientDetails.Where(x => x.DIRECTCLINTCODE.Trim() == ctxtClientCode.Text.Trim()).ToList();
                    if (List.Count > 0)
                    {
                        btnBasic.CancelTransaction();
                        MessageHelper.Show("Duplicate Direct Client Account Code", "Account Code Problem", ctxtClientCode);
                        return;
                    }
                }

                if (!string.IsNullOrEmpty(ctxtClientName.Text))
                {
                    var List = this._DirectClientDetails.Where(x => x.DIRECTCLINTNAME.Trim() == ctxtClientName.Text.Trim()).ToList();
                    if (List.Count > 0)
                    {
                        btnBasic.CancelTransaction();
                        MessageHelper.Show("Duplicate Direct Client Account Name", "Account Name Problem", ctxtClientName);
                        return;
                    }
                }
            }

            // If the DP cache is empty, the check runs on the service with the tag "SaveLost" and
            // this method returns. The DP completed handler then carries on with SaveAfterDpCheck.
            // Single quotes are doubled for the filter text, so O'K becomes O''K.
            if (!string.IsNullOrEmpty(ctxtClientDPID.Text))
            {
                if (_DpmasterDetails.Count > 0)
                {
                    string DpName = this._DpmasterDetails.Where(x => x.DpCode.Trim() == ctxtClientDPID.Text.Trim()).Select(x => x.DepositoryName).FirstOrDefault();
                    if (string.IsNullOrEmpty(DpName))
                    {
                        btnBasic.CancelTransaction();
                        ctxtClientDPID.Text = string.Empty;
                        MessageHelper.Show("Dp Id does not exist in the Dp Master", "Dp Id Problem", ctxtClientDPID);
                        return;
                    }
                }
                else
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetDiectDPmasterCompleted += new EventHandler<MasterProxy.GetDiectDPmasterCompletedEventArgs>(mClient_GetDiectDPmasterCompleted);
                    mClient.GetDiectDPmasterAsync(" and tblDpmaster.cdpcode = '" + ctxtClientDPID.Text.Trim().Replace("'", "''") + "' ", "SaveLost");
                    IsLoading = true;
                    return;
                }
            }

            // Reached only when the DP id is empty or was found in the cache.
            SaveAfterDpCheck();
        }

        /// <summary>
        /// Second step of the save. The main client code is checked against the cache, or by a
        /// "SaveLost" service lookup whose completed handler sends the save itself. The stored
        /// procedure call is made only when both code and name are non-empty. Otherwise the method
        /// returns without a call or a message.
        /// </summary>
        void SaveAfterDpCheck()
        {
            if (!string.IsNullOrEmpty(ctxtMainClientCode.Text))
            {
                if (this._MainClientDeatails.Count > 0)
                {
                    // Codes are compared trimmed, and the check passes on a matching row with a
                    // non-empty FIBSACCT.
                    string ClientName = this._MainClientDeatails.Where(x => x.OOWNCODE.Trim() == ctxtMainClientCode.Text.Trim()).Select(x => x.FIBSACCT).FirstOrDefault();
                    if (string.IsNullOrEmpty(ClientName))
                    {
                        btnBasic.CancelTransaction();
                        ctxtMainClientCode.Text = string.Empty;
                        MessageHelper.Show("Main Client Code does not exist in the Client Master", "Main Client Code Problem", ctxtMainClientCode);
                        return;
                    }
                }
                else
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetMainClientCompleted += new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                    mClient.GetMainClientAsync(" and oowncode='" + ctxtMainClientCode.Text.Trim().Replace("'", "''") + "' ", "SaveLost");
                    IsLoading = true;
                    return;
                }
            }

            if (!string.IsNullOrEmpty(ctxtClientCode.Text) && !string.IsNullOrEmpty(ctxtClientName.Text))
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcDirectClientMastCompleted += new EventHandler<MasterProxy.ExProcDirectClientMastCompletedEventArgs>(mExcecuteProc_ExProcDirectClientMastCompleted);
                mClient.ExProcDirectClientMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
        }

        /// <summary>
        /// Enters edit mode only when records exist. The client code stays read-only, because it
        /// identifies the record being changed. Focus moves to the name field.
        /// </summary>
        void btnBasic_EditClick()
        {
            if (this._DirectClientDetails.Count > 0 && this._DirectClientDetails != null)
            {
                AddEditBtn = 2;
                myPager.IsEnabled = false;
                ctxtClientCode.IsReadOnly = true;
                ctxtClientName.IsReadOnly = false;
                ctxtClientDPcode.IsReadOnly = false;
                ctxtClientDPID.IsEnabled = true;
                ctxtMainClientCode.IsEnabled = true;

                MyExtendedMethods.BeginInvoke(Dispatcher, () =>
                {
                    ctxtClientName.Focus();
                });
            }
            else
            {
                MessageHelper.Show("No record to edit", "No Record");
            }
        }

        /// <summary>
        /// Copies the record at a zero-based index into the fields, including the DP and main
        /// client names kept with it. An index at or beyond Count leaves the fields as they are.
        /// </summary>
        public void FetchingRecord(int nRecordNo)
        {
            if (nRecordNo < _DirectClientDetails.Count)
            {
                ctxtClientCode.Text = this._DirectClientDetails[nRecordNo].DIRECTCLINTCODE;
                ctxtClientName.Text = this._DirectClientDetails[nRecordNo].DIRECTCLINTNAME;
                ctxtClientDPcode.Text = this._DirectClientDetails[nRecordNo].DIRECTCLINTDPCODE;
                ctxtClientDPID.Text = this._DirectClientDetails[nRecordNo].DIRECTCLINTDPID;
                ctxtDPname.Text = this._DirectClientDetails[nRecordNo].CDEPOSITORYNAME;

                ctxtMainClientCode.Text = this._DirectClientDetails[nRecordNo].DIRECTCLINTSUBCODE;
                ctxtMainClientname.Text = this._DirectClientDetails[nRecordNo].MAINCLINTNAME;
            }
        }

        /// <summary>
        /// Sends the fields shown now with the state "Deleted", so Assign gives "D". The result
        /// handler reloads the list and commits the transaction.
        /// </summary>
        void btnBasic_DeleteClick()
        {
            if (this._DirectClientDetails.Count > 0 && this._DirectClientDetails != null)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcDirectClientMastCompleted += new EventHandler<MasterProxy.ExProcDirectClientMastCompletedEventArgs>(mExcecuteProc_ExProcDirectClientMastCompleted);
                mClient.ExProcDirectClientMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }

        /// <summary>
        /// Reuses mSearchBox as the grid to export. Its columns are set, the cached list is bound,
        /// and the export goes ahead only if the grid shows rows. The cursor shows wait during the
        /// export. A non-blank result from ExportDataGrid is shown to the user.
        /// </summary>
        void btnBasic_ExcelClick()
        {
            if (this._DirectClientDetails != null && this._DirectClientDetails.Count > 0)
            {
                GenerateBrowseWindow();
                mSearchBox.GridControl.ItemsSource = this._DirectClientDetails.ToList();
                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Masters", "General Master I - Direct Client Master - Excel Click", 54);
                    this.Cursor = Cursors.Wait;
                    string MainHeader = "Direct Client Master Details For F.Y." + CurrentCompany.FinancialYear;

                    string Footer = "FIBSACCT|";
                    string FooterColor = "Cyan|";
                    string saveFile = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "DirectClientMaster", "DirectClientMaster", MainHeader, CurrentCompany.Telnofen, Footer, FooterColor, AppResources.XLVersion, 0, null);

                    if (!string.IsNullOrWhiteSpace(saveFile))
                    {
                        MessageHelper.Show(saveFile, "Excel");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }
        #endregion CRUD

        #region Dxpager
        /// <summary>
        /// The pager's value is one-based, so page 3 shows the record at index 2.
        /// </summary>
        void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }
        #endregion Dxpager

        #region GridMethod
        /// <summary>
        /// Pressing Enter in the browse grid and double-clicking a row both go through the same
        /// handler.
        /// </summary>
        void mSearchBox_GridEnterClicked(object sender, KeyEventArgs e)
        {
            mSearchBox_GridDoubleClickHandler(0);
        }

        void mSearchBox_GridRowDoubleClicked(object sender, RowDoubleClickEventArgs e)
        {
            mSearchBox_GridDoubleClickHandler(0);
        }

        /// <summary>
        /// Refuses while adding or editing, so a pick cannot overwrite unsaved fields. Otherwise it
        /// queues a switch back to tab 0. It maps the focused row handle to its list index, which
        /// stays valid when the grid is sorted, because the bound copy keeps _DirectClientDetails
        /// order. The pager text is one-based, so index 4 shows as 5.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    TabControl.SelectedIndex = 0;
                }));
                if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle))
                {
                    var nRecNo = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    ln_RecNo = nRecNo;
                    FetchingRecord(ln_RecNo);
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }
        #endregion GridMethod

        #region Other Method
        /// <summary>
        /// Works only in add or edit mode. It clears the main client code and name, switches to
        /// main client lookup and opens the search window.
        /// </summary>
        void ClientMainClentBtn_Click(object sender, RoutedEventArgs e)
        {
            if (AddEditBtn != 0)
            {
                ctxtMainClientCode.Text = string.Empty;
                ctxtMainClientname.Text = string.Empty;
                DP_MainClientFocus = 1;
                SearchGridColumnGenerator();

                search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
                search.ShowDialog();
            }
        }

        /// <summary>
        /// Works only in add or edit mode and switches to DP lookup. Unlike the main client button,
        /// it keeps the current DP fields until a pick replaces them.
        /// </summary>
        void ClientDpBtn_Click(object sender, RoutedEventArgs e)
        {
            if (AddEditBtn != 0)
            {
                DP_MainClientFocus = 2;
                SearchGridColumnGenerator();

                search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
                search.ShowDialog();
            }
        }

        /// <summary>
        /// The key is the text of the checked button: "All", "0-9", a letter, "Refresh" or
        /// "Confirm". "Confirm" loads nothing here. The previous results are cleared first, so
        /// stale rows do not show while a request is running.
        /// </summary>
        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                search.DataContext = null;
                search.ItemsSource = null;
                string tcMainstring = string.Empty;

                string key = ((System.Windows.Controls.ContentControl)sender).Content.ToString();
                // Main client lookup: the key becomes a filter for the service, and "All" sends no
                // filter. "0-9" keeps accounts whose first character is outside ASCII 65 to 90,
                // that is, not an uppercase letter. A letter such as K adds "fibsacct like 'K%'".
                // Every case except "All" excludes Bank and Cash types.
                if (AddEditBtn != 0 && DP_MainClientFocus == 1)
                {
                    if (key != "Refresh" && key != "Confirm")
                    {
                        if (key == "All") tcMainstring = "";
                        else if (key == "0-9") tcMainstring = "  and (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
                        else tcMainstring = tcMainstring + " and fibsacct like '" + key + "%' and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetMainClientCompleted += new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                        mClient.GetMainClientAsync(tcMainstring, "ClientSerch");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                    // tcMainstring starts empty on every call, so Refresh asks for the unfiltered
                    // list.
                    if (key == "Refresh")
                    {
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetMainClientCompleted += new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                        mClient.GetMainClientAsync(tcMainstring, "ClientSerch");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                }
                else if (AddEditBtn != 0 && DP_MainClientFocus == 2)
                {
                    if (key != "Refresh" && key != "Confirm")
                    {
                        if (key == "All") tcMainstring = ""; else if (key == "0-9") tcMainstring = " and (ascii(substr(tblDpmaster.cdpcode, 1,1)) < 65 or ascii(substr(tblDpmaster.cdpcode, 1,1)) > 90) ";
                        else tcMainstring = tcMainstring + " and tblDpmaster.cdpcode like '" + key + "%' ";
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetDiectDPmasterCompleted += new EventHandler<MasterProxy.GetDiectDPmasterCompletedEventArgs>(mClient_GetDiectDPmasterCompleted);
                        mClient.GetDiectDPmasterAsync(tcMainstring, "DpSerch");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                    if (key == "Refresh")
                    {
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetDiectDPmasterCompleted += new EventHandler<MasterProxy.GetDiectDPmasterCompletedEventArgs>(mClient_GetDiectDPmasterCompleted);
                        mClient.GetDiectDPmasterAsync(tcMainstring, "DpSerch");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                }
                else if (AddEditBtn == 0 && DP_MainClientFocus == 0)
                {
                    if (key != "Refresh" && key != "Confirm")
                    {
                        if (key == "All")
                        {
                            search.GridControl.ShowLoadingPanel = true;
                            var tab0tempDir = _DirectClientDetails.OrderBy(X => X.DIRECTCLINTNAME).ToList();
                            if (tab0tempDir.Count > 0)
                            {
                                search.ItemsSource = tab0tempDir;
                                search.GridControl.ShowLoadingPanel = false;
                            }
                            else
                            {
                                search.ItemsSource = tab0tempDir;
                                search.GridControl.ShowLoadingPanel = false;
                                MessageHelper.Show("No data found", "Data");
                                return;
                            }
                        }
                        else if (key == "0-9")
                        {
                            search.GridControl.ShowLoadingPanel = true;
                            // Only names beginning with a digit from 0 to 9 are kept, which is
                            // narrower than the ASCII test the service lookups use.
                            var tab0tempDir = _DirectClientDetails.Where(x => x.DIRECTCLINTNAME.StartsWith("0")
                                                                      || x.DIRECTCLINTNAME.StartsWith("1")
                                                                      || x.DIRECTCLINTNAME.StartsWith("2")
                                                                      || x.DIRECTCLINTNAME.StartsWith("3")
                                                                      || x.DIRECTCLINTNAME.StartsWith("4")
                                                                      || x.DIRECTCLINTNAME.StartsWith("5")
                                                                      || x.DIRECTCLINTNAME.StartsWith("6")
                                                                      || x.DIRECTCLINTNAME.StartsWith("7")
                                                                      || x.DIRECTCLINTNAME.StartsWith("8")
                                                                      || x.DIRECTCLINTNAME.StartsWith("9")).OrderBy(X => X.DIRECTCLINTNAME).ToList();
                            if (tab0tempDir.Count > 0)
                            {
                                search.ItemsSource = tab0tempDir;
                                search.GridControl.ShowLoadingPanel = false;
                            }
                            else
                            {
                                search.ItemsSource = tab0tempDir;
                                search.GridControl.ShowLoadingPanel = false;
                                MessageHelper.Show("No data found", "Data");
                                return;
                            }
                        }
                        else
                        {
                            // tcMainstring is empty here, so the prefix is just the key, for
                            // example "M" matches "Mehta" but not "mehta".
                            tcMainstring += key;
                            search.GridControl.ShowLoadingPanel = true;
                            var tab0tempDir = _DirectClientDetails.Where(x => x.DIRECTCLINTNAME.StartsWith(tcMainstring)).OrderBy(X => X.DIRECTCLINTNAME).ToList();
                            if (tab0tempDir.Count > 0)
                            {
                                search.ItemsSource = tab0tempDir;
                                search.GridControl.ShowLoadingPanel = false;
                            }
                            else
                            {
                                search.ItemsSource = tab0tempDir;
                                search.GridControl.ShowLoadingPanel = false;
                                MessageHelper.Show("No data found", "Data");
                                return;
                            }
                        }
                    }
                    // With an empty prefix StartsWith matches every name, so Refresh shows the
                    // whole cached list sorted by name.
                    if (key == "Refresh")
                    {
                        search.GridControl.ShowLoadingPanel = true;
                        var tab0tempDir = _DirectClientDetails.Where(x => x.DIRECTCLINTNAME.StartsWith(tcMainstring)).OrderBy(X => X.DIRECTCLINTNAME).ToList();
                        if (tab0tempDir.Count > 0)
                        {
                            search.ItemsSource = tab0tempDir;
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = tab0tempDir;
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Removes SearchDone and adds it back, which leaves one subscription for the next opening.
        /// It also drops the RadioButtonChecked handler attached when this opening began.
        /// </summary>
        void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ItemsSource = string.Empty;
        }

        /// <summary>
        /// Runs only when the window reports a finished pick, and applies the pick according to the
        /// current mode. After every completed pick the window is hidden and emptied, and
        /// RadioButtonChecked is detached.
        /// </summary>
        void search_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                if (AddEditBtn == 0 && DP_MainClientFocus == 0)
                {
                    DirectClientMasterSC oSelected = ((search.TableView).DataControl.SelectedItem as DirectClientMasterSC);
                    if (oSelected != null)
                    {
                        // Finds the picked record's position in the cached list by code. If it
                        // sits at index 4, the fields show that record and the pager text reads 5.
                        var pos = this._DirectClientDetails.Select((value, index) => new { value, index }).Where(k => k.value.DIRECTCLINTCODE == oSelected.DIRECTCLINTCODE).FirstOrDefault();
                        ln_RecNo = pos.index;
                        FetchingRecord(ln_RecNo);
                        myPager._CurrRec = ln_RecNo;
                        myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                    }
                }
                else if ((AddEditBtn == 1 || AddEditBtn == 2) && DP_MainClientFocus == 2)
                {
                    // DP pick: copies the code and depository name into the form without another
                    // service call.
                    DpMasterSC oSelected = (search.TableView).DataControl.SelectedItem as DpMasterSC;
                    if (oSelected != null)
                    {
                        ctxtClientDPID.Text = oSelected.DpCode;
                        ctxtDPname.Text = oSelected.DepositoryName;
                    }
                }
                else if ((AddEditBtn == 1 || AddEditBtn == 2) && DP_MainClientFocus == 1)
                {
                    // Main client pick: OOWNCODE fills the code and FIBSACCT the name shown beside
                    // it.
                    getClientlisttable oSelected = (search.TableView).DataControl.SelectedItem as getClientlisttable;
                    if (oSelected != null)
                    {
                        ctxtMainClientCode.Text = oSelected.OOWNCODE;
                        ctxtMainClientname.Text = oSelected.FIBSACCT;
                    }
                }
                search.Hide();
                search.ItemsSource = null;
                search.DataContext = null;
                search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            }
        }

        /// <summary>
        /// In add or edit mode, a non-empty DP id is looked up with the tag "DpLost" when the field
        /// loses focus, and the handler fills in the depository name. Single quotes are doubled in
        /// the filter.
        /// </summary>
        private void ctxtClientDPID_LostFocus(object sender, RoutedEventArgs e)
        {
            if (AddEditBtn != 0)
            {
                if (!string.IsNullOrEmpty(ctxtClientDPID.Text))
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetDiectDPmasterCompleted += new EventHandler<MasterProxy.GetDiectDPmasterCompletedEventArgs>(mClient_GetDiectDPmasterCompleted);
                    mClient.GetDiectDPmasterAsync(" and tblDpmaster.cdpcode = '" + ctxtClientDPID.Text.Trim().Replace("'", "''") + "' ", "DpLost");
                    IsLoading = true;
                }
            }
        }

        /// <summary>
        /// The same lookup for the main client code, tagged "ClientLost", which fills in the main
        /// client name.
        /// </summary>
        void ctxtMainClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (AddEditBtn != 0)
            {
                if (!string.IsNullOrEmpty(ctxtMainClientCode.Text))
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetMainClientCompleted += new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                    mClient.GetMainClientAsync(" and oowncode='" + ctxtMainClientCode.Text.Trim().Replace("'", "''") + "' ", "ClientLost");
                    IsLoading = true;
                }
            }
        }

        #endregion Other Method

        #region ServiceCompleted

        /// <summary>
        /// One handler serves three callers, and e.UserState tells them apart. "DpSerch" fills the
        /// search grid. "DpLost" and "SaveLost" take the first row's depository name, and
        /// "SaveLost" then goes on to SaveAfterDpCheck. Every response replaces _DpmasterDetails,
        /// so a later save checks against whatever the last lookup returned.
        /// </summary>
        void mClient_GetDiectDPmasterCompleted(object sender, MasterProxy.GetDiectDPmasterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.GetDiectDPmasterCompleted -= new EventHandler<MasterProxy.GetDiectDPmasterCompletedEventArgs>(mClient_GetDiectDPmasterCompleted);
                mContainer = null;
                search.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    _DpmasterDetails = DeCompressor.Execute<List<DpMasterSC>>(mContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "DpSerch")
                    {
                        if (_DpmasterDetails.Count > 0 && _DpmasterDetails != null)
                        {
                            search.ItemsSource = _DpmasterDetails.ToList();
                        }
                        else
                        {
                            search.ItemsSource = _DpmasterDetails;
                            MessageHelper.Show("No data found", "No Data");
                            return;
                        }
                    }
                    else if (Convert.ToString(e.UserState) == "DpLost" || Convert.ToString(e.UserState) == "SaveLost")
                    {
                        if (_DpmasterDetails.Count > 0 && _DpmasterDetails != null)
                        {
                            ctxtDPname.Text = _DpmasterDetails.FirstOrDefault().DepositoryName;
                            if (Convert.ToString(e.UserState) == "SaveLost")
                            {
                                SaveAfterDpCheck();
                            }
                        }
                        else
                        {
                            // Only a save in progress cancels the toolbar transaction. Both a save
                            // and a lost-focus lookup clear the name and return focus to the DP
                            // id.
                            if (Convert.ToString(e.UserState) == "SaveLost") btnBasic.CancelTransaction();
                            ctxtDPname.Text = string.Empty;
                            MessageHelper.Show("DPID '" + ctxtClientDPID.Text + "' not found", "No Data", ctxtClientDPID);
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same pattern for main clients: "ClientSerch" fills the grid, while "ClientLost" and
        /// "SaveLost" take FIBSACCT from the first row. On "SaveLost" this handler sends the stored
        /// procedure call itself, as the last step of the save chain. If no row comes back, a save
        /// is cancelled and focus returns to the code field.
        /// </summary>
        void mClient_GetMainClientCompleted(object sender, MasterProxy.GetMainClientCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mContainer = null;
                search.GridControl.ShowLoadingPanel = false;
                mClient.GetMainClientCompleted -= new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    _MainClientDeatails = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "ClientSerch")
                    {
                        if (this._MainClientDeatails.Count > 0 && this._MainClientDeatails != null)
                        {
                            search.ItemsSource = this._MainClientDeatails.ToList();
                        }
                        else
                        {
                            search.ItemsSource = this._MainClientDeatails;
                            MessageHelper.Show("No data found", "No Data");
                            return;
                        }
                    }
                    else if (Convert.ToString(e.UserState) == "ClientLost" || Convert.ToString(e.UserState) == "SaveLost")
                    {
                        if (_MainClientDeatails.Count > 0 && this._MainClientDeatails != null)
                        {
                            ctxtMainClientname.Text = _MainClientDeatails.FirstOrDefault().FIBSACCT;
                            if (Convert.ToString(e.UserState) == "SaveLost")
                            {
                                mClient = ServiceFactory.CreateMasterClient();
                                mClient.ExProcDirectClientMastCompleted += new EventHandler<MasterProxy.ExProcDirectClientMastCompletedEventArgs>(mExcecuteProc_ExProcDirectClientMastCompleted);
                                mClient.ExProcDirectClientMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                                IsLoading = true;
                            }
                        }
                        else
                        {
                            if (Convert.ToString(e.UserState) == "SaveLost") btnBasic.CancelTransaction();
                            ctxtMainClientname.Text = string.Empty;
                            MessageHelper.Show("Main Client Code '" + ctxtMainClientCode.Text + "' not found", "No Data", ctxtMainClientCode);
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Puts the form into view mode before the result is checked: fields read-only, pager on,
        /// both modes reset to 0. A failed load therefore still leaves the form in view mode. On
        /// success, the role buttons come from e.RoleButton, the first record fills the fields and
        /// the pager gets the record count.
        /// </summary>
        void mClient_getDirectClientMasterDetailsCompleted(object sender, MasterProxy.getDirectClientMasterDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                ctxtClientCode.IsReadOnly = true;
                ctxtClientName.IsReadOnly = true;
                ctxtClientDPcode.IsReadOnly = true;
                ctxtClientDPID.IsEnabled = false;
                ctxtMainClientCode.IsEnabled = false;
                mContainer = null;
                myPager.IsEnabled = true;
                DP_MainClientFocus = 0;
                AddEditBtn = 0;
                mClient.getDirectClientMasterDetailsCompleted -= new EventHandler<MasterProxy.getDirectClientMasterDetailsCompletedEventArgs>(mClient_getDirectClientMasterDetailsCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    Helper.RoleButton(btnBasic, e.RoleButton);
                    _DirectClientDetails = DeCompressor.Execute<List<DirectClientMasterSC>>(mContainer[0].ListItem);
                    if (_DirectClientDetails.Count > 0 && _DirectClientDetails != null)
                    {
                        ctxtClientCode.Text = _DirectClientDetails.FirstOrDefault().DIRECTCLINTCODE;
                        ctxtClientName.Text = _DirectClientDetails.FirstOrDefault().DIRECTCLINTNAME;
                        ctxtClientDPcode.Text = _DirectClientDetails.FirstOrDefault().DIRECTCLINTDPCODE;
                        ctxtClientDPID.Text = _DirectClientDetails.FirstOrDefault().DIRECTCLINTDPID;
                        ctxtDPname.Text = _DirectClientDetails.FirstOrDefault().CDEPOSITORYNAME;
                        ctxtMainClientCode.Text = _DirectClientDetails.FirstOrDefault().DIRECTCLINTSUBCODE;
                        ctxtMainClientname.Text = _DirectClientDetails.FirstOrDefault().MAINCLINTNAME;
                        ln_RecNo = 1;
                        ln_MaxRecNo = _DirectClientDetails.Count;
                        myPager.InitializePager(ln_MaxRecNo);
                    }
                    else
                    {
                        // An empty list clears every field and shows a message on the code field;
                        // the pager is not initialised again.
                        ctxtClientCode.Text = string.Empty;
                        ctxtClientName.Text = string.Empty;
                        ctxtClientDPcode.Text = string.Empty;
                        ctxtClientDPID.Text = string.Empty;
                        ctxtDPname.Text = string.Empty;
                        ctxtMainClientCode.Text = string.Empty;
                        ctxtMainClientname.Text = string.Empty;
                        MessageHelper.Show("No data found", "Data", ctxtClientCode);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On success the message uses the state word, as in "Record Updated Successfully.".
        /// Updates and deletes reload the list and commit the transaction. Inserts keep the form in
        /// add mode for the next entry and cancel the transaction, so the list is not reloaded
        /// here. A service error only cancels the transaction.
        /// </summary>
        void mExcecuteProc_ExProcDirectClientMastCompleted(object sender, MasterProxy.ExProcDirectClientMastCompletedEventArgs e)
        {
            try
            {
                mClient.ExProcDirectClientMastCompleted -= new EventHandler<MasterProxy.ExProcDirectClientMastCompletedEventArgs>(mExcecuteProc_ExProcDirectClientMastCompleted);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Direct Client Master", ctxtClientCode);
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        FillViewData();
                        btnBasic.CommitTransaction();
                    }
                    else
                    {
                        AddFunction();
                        btnBasic.CancelTransaction();
                    }
                }
                else
                {
                    btnBasic.CancelTransaction();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion ServiceCompleted

        #endregion ServiceMethod

        #region IBaseControl Members

        /// <summary>
        /// Fixed title returned for the IBaseControl contract.
        /// </summary>
        public string GetTitle()
        {
            return "Direct Client Master";
        }
        #endregion IBaseControl Members

        #region IDispose Meber
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Returns null, so this control names no default focus target.
            get { return null; }
        }

        /// <summary>
        /// Aborts any open service clients and detaches every handler this control attached. It
        /// then sets the lists, the search window, the pager, the toolbar and the buttons to null.
        /// No member that uses those references can run after this.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getDirectClientMasterDetailsCompleted -= new EventHandler<MasterProxy.getDirectClientMasterDetailsCompletedEventArgs>(mClient_getDirectClientMasterDetailsCompleted);
                mClient.GetDiectDPmasterCompleted -= new EventHandler<MasterProxy.GetDiectDPmasterCompletedEventArgs>(mClient_GetDiectDPmasterCompleted);
                mClient.GetMainClientCompleted -= new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                mClient.ExProcDirectClientMastCompleted -= new EventHandler<MasterProxy.ExProcDirectClientMastCompletedEventArgs>(mExcecuteProc_ExProcDirectClientMastCompleted);
                mClient = null;
            }
            if (mWindow != null)
            {
                mWindow.Abort();
                mWindow.GetDosDirectClientMasterCompleted -= new EventHandler<ReportDataProxy.GetDosDirectClientMasterCompletedEventArgs>(mWindow_GetDosDirectClientMasterCompleted);
                mWindow = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.Closed -= new EventHandler(search_Closed);
            if (mSearchBox != null)
            {
                mSearchBox.GridEnterClicked -= new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                mSearchBox.GridRowDoubleClicked -= new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridRowDoubleClicked);
                mSearchBox = null;
            }
            ctxtClientDPID.LostFocus -= new RoutedEventHandler(ctxtClientDPID_LostFocus);
            ctxtMainClientCode.LostFocus -= new RoutedEventHandler(ctxtMainClientCode_LostFocus);
            myPager.PagerIndexChanged -= new CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            if (_DReport != null)
            {
                _DReport.OkClickEvent -= new EventHandler(_DReport_OkClickEvent);
                _DReport = null;
            }
            if (ClientMainClentBtn != null)
            {
                ClientMainClentBtn.Click -= new RoutedEventHandler(ClientMainClentBtn_Click);
                ClientMainClentBtn = null;
            }
            if (ClientDpBtn != null)
            {
                ClientDpBtn.Click -= new RoutedEventHandler(ClientDpBtn_Click);
                ClientDpBtn = null;
            }
            this._DirectClientDetails = null;
            this._DpmasterDetails = null;
            this._MainClientDeatails = null;
            this._DReport = null;
            this.DirectClientParam = null;
            this.lstShortcutInfo = null;
            this.mContainer = null;
            this.myPager = null;
            this.search = null;
            this.btnBasic = null;
            dxWindow = null;
        }

        #endregion IDispose Members
    }
}
