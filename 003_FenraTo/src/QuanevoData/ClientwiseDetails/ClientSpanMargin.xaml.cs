#region ...Using...
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Linq;
using FenraTo.QueryDataProxy;
using Model;
using FenraTo.Common;
using AppControls;
using DevExpress.Xpf.Grid;
using Microsoft.Win32;
using System.IO;
using System.Globalization;
using FenraTo.ReportDataProxy;
using DevExpress.Data;
using System.Reflection;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Core;
using System.ServiceModel;
using System.Windows.Media.Media3D;
using FenraTo.LDErrorWriter;
using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;
using System.Linq.Expressions;
using FenraTo.MainReport;
using DevExpress.Xpf.Ribbon.Customization;
#endregion

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    /// <summary>A class to describe the Client Span Margin window</summary>
    public partial class ClientSpanMargin: BaseControl, IBaseControl
    {
        #region ...Variables...
        
        /// <summary>
        /// Rows behind the leAccCode lookup and record paging. getClientSpanClientList fills it in
        /// the span margin modes and getCompanyList fills it for the request options.
        /// SetControlAccCounter searches it by RECORDNUMBER, and the email callback searches it by
        /// OOWNCODE to pick recipient addresses.
        /// </summary>
        protected internal List<getClientlisttable> listClients = null;
        /// <summary>
        /// Result rows of the span margin query. Each completion replaces the list and binds it
        /// either to the main grid or to the browse window's grid.
        /// </summary>
        protected internal List<ClientSpanMarginEntity> listClientSpanMargin = null;
        /// <summary>
        /// Criteria object bound as LayoutRoot.DataContext. AddDefaultDetails or
        /// ControlAddDefaultDetails must create it before anything reads it, because the queries,
        /// log texts and Excel header take OOWNCODE, FIBSACCT, TransactionDate or AngleSelection
        /// from it.
        /// </summary>
        protected internal ClientSpanMarginCriteria objClientSpanMarginCriteria = null;

        /// <summary>
        /// Editable rows of the request grid. Load handlers replace the list and CreateRow appends
        /// to it. The client-list callback writes into it by index, using the row number carried as
        /// the request's user state.
        /// </summary>
        List<modCstdlTrdPOAReq> _ListCustodian = null; 
        /// <summary>
        /// Rows the user deleted that came from the server (IsExitingRecord). For brDematStock2726
        /// and brDematStock2752, SaveClick re-adds them flagged IsDeletedRecord so the upload
        /// carries the deletion. Rows added on screen never enter this list.
        /// </summary>
        List<modCstdlTrdPOAReq> _DeletedListCustodian = null;
        /// <summary>
        /// Depository choices taken from the second list of the ledger balance reply. They are the
        /// combo source for the cDpcode and cDpid columns, and their first entry seeds DP code and
        /// DP ID on rows that CreateRow adds for brDematStock2752.
        /// </summary>
        List<ComboBoxData> _DpDetails = null;
        /// <summary>
        /// Query service client. Several methods replace it with a new client before a call, and
        /// the completion handlers detach through this field.
        /// </summary>
        QuanevoDataServiceClient objqwery = null;
        MyServiceClient objReport = null;
        /// <summary>
        /// Day-to-day service client, created on first use and reused afterwards. Because it is
        /// reused, each completion handler must detach itself, or a later subscription would make
        /// it run twice for one reply.
        /// </summary>
        DayToDayServiceClient _DayToDayProxy = null;
        
        /// <summary>
        /// Holds the client passed in for zoom mode. For the request options it is set to the first
        /// company loaded. In brDematStock2752 it records the last code whose balance was
        /// requested, so CheckLedgerBalance can skip a repeat request.
        /// </summary>
        string lcClientCode = string.Empty;
        string lcClientName = string.Empty;
        /// <summary>
        /// Set when brDematStock2726 switches the grid to the export column layout. The next
        /// refresh sees it, regenerates the normal request columns and clears it.
        /// </summary>
        bool IsExportClick = false;

        FormTypeName FormType { get; set; }
        /// <summary>
        /// Browse window created by BrowseClick. The span margin callback fills its grid while
        /// IsBrowseClick is set.
        /// </summary>
        SearchBox mSearchBox = null;

        /// <summary>
        /// Account search window, created on first use and reused. The client-list callback fills
        /// its grid when the request carries the "ClientSearch" user state.
        /// </summary>
        LDSearchWindow _ClientSearch = null;
        /// <summary>
        /// Set while a browse is in flight. It makes CallClientSpanMargin and EmailClick ask for
        /// the sub report, and it routes the span margin result into the browse window; the
        /// callback then clears it.
        /// </summary>
        bool IsBrowseClick = false;
        /// <summary>
        /// Set by OkClick so the client-list callback fills the lookup instead of paging to the
        /// first record or opening the print window.
        /// </summary>
        bool IsOkClick = false;

        /// <summary>
        /// Set by PrintClick. When the client list has to be fetched first, this flag makes the
        /// client-list callback open the print window instead of loading record 1.
        /// </summary>
        bool IsPrintClick = false;
        NotionalProfitLoss.NotionalProfitLossClientFile objNotionalProfitLossClientFile = null;
        public BaseDXWindow dxClientSpanPrint = null;
        protected internal NotionalPrfLossFilterCriteria objNotPrfLossFilterCriteria;

        /// <summary>
        /// Date used when loading the company list for the request options and, in zoom mode, as
        /// the transaction date. dtTransaction_Validate overwrites it whenever a non-empty date is
        /// entered.
        /// </summary>
        DateTime ldSpanDate;
        /// <summary>
        /// Uploader for the serialized save payload. SaveClick creates it and attaches its
        /// handlers; Dispose detaches them and disposes it.
        /// </summary>
        Uploader objUploader;
        string ImportFileName = string.Empty;
        /// <summary>
        /// Right returned by the role check. While it is false, EnableGridRows keeps Save (and
        /// Import for brDematStock2710) disabled for the request options, even when editing is
        /// otherwise allowed.
        /// </summary>
        bool lOptionEnable = false;
        #endregion

        #region ... Declaration ...

        /// <summary>
        /// Option string that selects the screen variant. It is compared verbatim throughout and
        /// stays null when the zoom constructor is used.
        /// </summary>
        string OptionTyp = string.Empty;

        /// <summary>
        /// Copy of the criteria's OOWNCODE taken at the last span margin query. ExcelClick uses it
        /// as the header code when the option is "SpanMarginZoom".
        /// </summary>
        string _SpanOwncode = string.Empty;
        /// <summary>
        /// Taken from the chosen company's cOnlyLedgerBalance, where only "Y" gives true. It is
        /// passed to the ledger balance and client detail requests and stays true until a company
        /// is chosen.
        /// </summary>
        bool OnlyLedgerBalance = true;
        
        #endregion ... Declaration ...

        /// <summary>
        /// Client used only for action logging. A new one is created for each logged action, and
        /// Dispose aborts the last one.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>Constructor</summary>
        public ClientSpanMargin(FormTypeName _FormType, string option = null)
        {
            // The option is stored before anything else runs, because ShortCutBind,
            // AddDefaultDetails, ButtonFunk, GridColumnGenerator and GetExchangeList all branch on
            // it.
            OptionTyp = option;
            FormType = _FormType;
            InitializeComponent();

            if (FormType == FormTypeName.Others)
            {
                // Import is switched on here only for brDematStock2710. OptionCustomization then
                // hides it for brDematStock2726, brDematStock2752 and brPowerofAtt2751.
                if (OptionTyp == "brDematStock2710")
                {
                    navCrud.ShowImport = true;
                }

                // The four request options share the lookup-based layout. Each gets its own grid
                // report code, and OptionCustomization then adds that option's extra editors,
                // toolbar flags and grid handlers.
                if (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752" || OptionTyp == "brPowerofAtt2751")
                {
                    leAccCode.PopupMaxHeight = 300;
                    
                    if (OptionTyp == "brDematStock2726")
                        dgvClientSpanMargin.ReportCode = "773";  // Rpt Code

                    else if (OptionTyp == "brDematStock2710")
                        dgvClientSpanMargin.ReportCode = "755";  // Rpt Code

                    else if (OptionTyp == "brDematStock2752")
                        dgvClientSpanMargin.ReportCode = "845";  // Rpt Code

                    else if (OptionTyp == "brPowerofAtt2751")
                        dgvClientSpanMargin.ReportCode = "852";  // Rpt Code

                    OptionCustomization();
                }
                else
                {
                    // Any other option under Others is the scrip-wise span margin view, which
                    // pages through records.
                    dgvClientSpanMargin.ReportCode = "460";
                    navCrud.ShowNavigation = true;
                }
            }

            if (FormType == FormTypeName.AccountWise)
                navCrud.ShowNavigation = true;

            if (FormType == FormTypeName.AccountWise || FormType == FormTypeName.ZoomClientWise)
                lcAcccode.Width = 190;

            // The order matters. AddDefaultDetails creates the criteria that later steps read.
            // ButtonFunk must follow OptionCustomization because it tests the ShowImport and
            // ShowSave flags that method sets. EnableButtons(false) keeps the data buttons off
            // until a load succeeds.
            ShortCutBind();
            AddDefaultDetails();
            ButtonFunk();
            _CurrActionControl = navCrud;
            _CurrActionControl1 = navCrudOK;
            EnableButtons(false);
            GridColumnGenerator();
            // Only brDematStock2726 requests an exchange list; for other options this call does
            // nothing.
            GetExchangeList();

            // Request options pick the company from the leAccCode lookup. The span margin modes
            // type a code into ctxtAccCode, whose lost-focus handler resolves it.
            if (FormType == FormTypeName.AccountWise || FormType == FormTypeName.Others)
            {
                if (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752" || OptionTyp == "brPowerofAtt2751")
                {
                    leAccCode.Visibility = System.Windows.Visibility.Visible;
                    ctxtAccCode.Visibility = System.Windows.Visibility.Collapsed;
                }
                else
                {
                    leAccCode.Visibility = System.Windows.Visibility.Collapsed;
                    ctxtAccCode.Visibility = System.Windows.Visibility.Visible;
                    ctxtAccCode.IsEnabled = true;
                    ctxtAccCode.IsReadOnly = false;
                }

                // brPowerofAtt2751 is left out of the role check, so its lOptionEnable stays
                // false; that option hides Save in OptionCustomization anyway.
                if (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2752" || OptionTyp == "brDematStock2726")
                    CheckRole();
            }
        }

        /// <summary>
        /// Opens the view for a known client and date. OptionTyp stays null here, so none of the
        /// request-option branches in the helpers run. The criteria are built from the passed
        /// values instead of today's date.
        /// </summary>
        public ClientSpanMargin(FormTypeName _FormType, DateTime _ldSpanDate, string _lcClientCode, string _lcClientName)
        {
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = navCrud;
            _CurrActionControl1 = navCrudOK;
            navCrud.ShowNavigation = false;
            this.FormType = _FormType;
            this.ldSpanDate = _ldSpanDate;
            this.lcClientCode = _lcClientCode;
            this.lcClientName = _lcClientName;

            ctxtAccCode.Text = lcClientCode;
            txtAccName.Text = lcClientName;

            ControlAddDefaultDetails();
            ButtonFunk();
            EnableButtons(false);
            GridColumnGenerator();

            if (FormType == FormTypeName.ZoomClientWise)
            {
                // Zoom mode freezes the date, OK and Search and loads the passed client at once.
                // RefreshClick skips its date range check here because FormType is not Others.
                navCrudOK.EnableButton(ButtonType.Ok, false);
                dtTransaction.IsEnabled = false;

                objClientSpanMarginCriteria.OOWNCODE = lcClientCode;
                objClientSpanMarginCriteria.FIBSACCT = lcClientName;
                leAccCode.IsEnabled = false;
                leAccCode.Visibility = System.Windows.Visibility.Collapsed;
                ctxtAccCode.Visibility = System.Windows.Visibility.Visible;
                ctxtAccCode.Text = lcClientCode;
                txtAccName.Text = lcClientName;
                navCrud.EnableButton(ButtonType.Search, false);
                RefreshClick();
            }
        }

        #region ...DayToDay Special...

        /// <summary>
        /// Appends a blank request row whose bid rate is the selected company's nPurchaseRate. With
        /// no company selected the rate is 0, so no row is added: a message is shown and
        /// EnableGridRows locks the editable columns and turns Save, Import or Export and Excel
        /// off.
        /// </summary>
        private void CreateRow()
        {

            if (_ListCustodian == null)
                _ListCustodian = new List<modCstdlTrdPOAReq>();

            int iRowId = _ListCustodian.Count() > 0 ? _ListCustodian.Count() - 1 : 0;

            double nRate = 0.0;
            string cScripCode = string.Empty;
            if (leAccCode.SelectedItem != null)
            {
                nRate = (leAccCode.SelectedItem as getClientlisttable).nPurchaseRate;
                cScripCode = (leAccCode.SelectedItem as getClientlisttable).OOWNCODE;
            }

            if (nRate > 0)
            {
                // For brDematStock2752 the new row is prefilled. DP code and DP ID come from the
                // first depository entry, client code and name from the item stored in the
                // leClientCode editor's Tag, and the ledger balance from the last balance check.
                if (OptionTyp == "brDematStock2752")
                {
                    modCstdlTrdPOAReq objInfo = new modCstdlTrdPOAReq() { RowId = iRowId, IsExitingRecord = false, nBidRate = nRate, cScripcode = cScripCode, cCategory = "RI" };
                    if (_DpDetails != null && _DpDetails.Count > 0)
                    {
                        objInfo.cDpcode = _DpDetails[0].DisplayMember;
                        objInfo.cDpid = _DpDetails[0].CValueMember;
                    }

                    getClientlisttable objcode = GetSetAllClient(false, null);
                    if (objcode != null)
                    {
                        objInfo.cClientcode = objcode.OOWNCODE;
                        objInfo.cScripname = objcode.FIBSACCT;
                        objInfo.nLedgerBalance = _LedgerBalance;
                    }

                    _ListCustodian.Add(objInfo);
                    gridClientSpanMargin.RefreshData();
                }
                else
                    _ListCustodian.Add(new modCstdlTrdPOAReq { cClientcode = "", RowId = iRowId, IsExitingRecord = false, nBidRate = nRate, cScripcode = cScripCode, cCategory = "RI" });

                // Rebinding, committing any pending edit and moving to the last row put the focus
                // on the new row, so the user can type into it straight away.
                gridClientSpanMargin.ItemsSource = _ListCustodian;
                dgvClientSpanMargin.CommitEditing();
                dgvClientSpanMargin.MoveLastRow();

                // In brDematStock2752 the client comes from the search window, so the client code
                // column is locked and focus goes to DP ID. The other option edits the client code
                // directly and focuses that column.
                if (OptionTyp == "brDematStock2752")
                {
                    gridClientSpanMargin.Columns["cClientcode"].AllowEditing = OptionTyp == "brDematStock2752" ? DevExpress.Utils.DefaultBoolean.False : DevExpress.Utils.DefaultBoolean.True;
                    gridClientSpanMargin.CurrentColumn = gridClientSpanMargin.Columns["cDpid"];
                }
                else
                {
                    gridClientSpanMargin.Columns["cClientcode"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gridClientSpanMargin.CurrentColumn = gridClientSpanMargin.Columns["cClientcode"];
                }
            }
            else
            {
                MyMessageHelper.ShowMessage("Buy back rate not defined in the master. Can't continue...");
                EnableGridRows(addEditSettings: false, allowEditing: false, isStatusVisible: false);
            }
        }

        /// <summary>
        /// Asks for confirmation, then deletes the focused row. Rows that came from the server are
        /// remembered in _DeletedListCustodian so SaveClick can send them as deletions; rows added
        /// on screen are simply dropped.
        /// </summary>
        private void DeleteRow()
        {

            AppControls.ErrorWindow.Result res = MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", MsgBoxBtnType.YesNo);
            if (res == AppControls.ErrorWindow.Result.Yes)
            {
                if (_DeletedListCustodian == null)
                    _DeletedListCustodian = new List<modCstdlTrdPOAReq>();

                // The row object is read before the delete, while the focused handle still points
                // at it.
                modCstdlTrdPOAReq objFocusedRow = gridClientSpanMargin.GetRow(dgvClientSpanMargin.FocusedRowHandle) as modCstdlTrdPOAReq;
                if (objFocusedRow != null && objFocusedRow.IsExitingRecord)
                    _DeletedListCustodian.Add(objFocusedRow);

                dgvClientSpanMargin.DeleteRow(dgvClientSpanMargin.FocusedRowHandle);
                gridClientSpanMargin.Focus();
                gridClientSpanMargin.RefreshData();
            }
        }
        #endregion ...DayToDay Special...

        #region ...SpecMethods...
        ///<summary>Method for Add Default Details</summary>
        private void AddDefaultDetails()
        {
            // Creates the criteria with today's dates and the fixed file name and report type, and
            // binds them as the layout's DataContext. leAccCode stays disabled until a company or
            // client list arrives.
            LayoutRoot.DataContext = objClientSpanMarginCriteria = new ClientSpanMarginCriteria()
            {
                TransactionDate = System.DateTime.Now,
                FinDate = System.DateTime.Now,
                FormType = FormType,
                FileName = "CLSPSEL",
                ReportType = "File",
                PageSkipPerClient = 0
            };

            leAccCode.IsEnabled = false;

            if (FormType == FormTypeName.Others)
            {
                // For brDematStock2710 and brDematStock2752, ClientAngleSelection gets
                // option-specific values that later go to getClientSpanClientListAsync. For those
                // two and brDematStock2726 the span date starts at today and the lookup uses the
                // blank template. brPowerofAtt2751 and the scrip-wise view get the expanded
                // template.
                if (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752")
                {
                    if (OptionTyp == "brDematStock2710")
                        objClientSpanMarginCriteria.ClientAngleSelection = 18;
                    if (OptionTyp == "brDematStock2752")
                        objClientSpanMarginCriteria.ClientAngleSelection = 80;
                    this.ldSpanDate = System.DateTime.Now;
                    leAccCode.ShowTemplate = MyLookUp.TemplateList.Blank;
                }
                else
                    leAccCode.ShowTemplate = MyLookUp.TemplateList.Expanded;
            }
        }

        ///<summary>Method for Control Add Default Details</summary>
        private void ControlAddDefaultDetails()
        {
            // Zoom counterpart of AddDefaultDetails. The transaction date, code and name come from
            // the constructor arguments, and FinDate is left unset.
            LayoutRoot.DataContext = objClientSpanMarginCriteria = new ClientSpanMarginCriteria()
            {
                TransactionDate = this.ldSpanDate,
                FormType = FormType,
                FileName = "CLSPSEL",
                ReportType = "File",
                PageSkipPerClient = 0,
                OOWNCODE = lcClientCode,
                FIBSACCT = lcClientName
            };

            leAccCode.IsEnabled = false;

            if (FormType == FormTypeName.Others)
                leAccCode.ShowTemplate = MyLookUp.TemplateList.Expanded;
        }

        ///<summary>Method for bind the functions to the user controls</summary>
        private void ButtonFunk()
        {
            // Toolbar delegates. Each one starts its action and returns true at once; the outcome
            // arrives later through the service callbacks.
            navCrud.RefreshFunc = delegate()
            {
                RefreshClick();
                return true;
            };

            navCrud.PrintFunc = delegate()
            {
                PrintClick();
                return true;
            };

            navCrud.SendMailFunc = delegate()
            {
                EmailClick();
                return true;
            };

            navCrudOK.OkFunc = delegate()
            {
                OkClick();
                return true;
            };

            navCrud.ExportToExcelFunc = delegate()
            {
                ExcelClick(gridClientSpanMargin, true);
                return true;
            };

            navCrud.BrowseFunc = delegate()
            {
                BrowseClick();
                return true;
            };

            navCrud.InfoFunc = delegate()
            {
                InfoClick();
                return true;
            };
            #region DayToDayClass

            // The request options also get Search and Save. brDematStock2726 and brPowerofAtt2751
            // get Export, while brDematStock2710 and brDematStock2752 get Import. Import and Save
            // start disabled, and EnableGridRows turns them on after rows load.
            if (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752" || OptionTyp == "brPowerofAtt2751")
            {
                if (OptionTyp == "brDematStock2726" || OptionTyp == "brPowerofAtt2751")
                {
                    navCrud.ExportFunc = delegate()
                    {
                        CommandExport();
                        return true;
                    };
                }
                else
                {
                    navCrud.ImportFunc = delegate()
                    {
                        CommandImport();
                        return true;
                    };

                    if (navCrud.ShowImport)
                        navCrud.EnableButton(ButtonType.Import, false);
                }

                navCrud.SearchFunc = delegate()
                {
                    CommandSearch();
                    return true;
                };

                navCrud.SaveFunc = delegate()
                {
                    SaveClick();
                    return true;
                };

                if (navCrud.ShowSave)
                    navCrud.EnableButton(ButtonType.Save, false);

            }

            #endregion DayToDayClass
        }

        ///<summary>Method for Shortcut key info</summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        ///<summary>Method for Bind ShortKeyInfo to the Control</summary>
        private void ShortCutBind()
        {
            // Builds the rows of the shortcut help grid. brDematStock2726, brDematStock2752 and
            // brDematStock2710 list their own keys, and the Save row's STr4 holds the same role
            // key that CheckRole sends. brPowerofAtt2751 and the span margin modes fall through to
            // the OK, print, mail, browse and navigation list.
            List<tbllds> _shortcutKeys = new List<tbllds>();

            if (OptionTyp == "brDematStock2752" || OptionTyp == "brDematStock2726")
            {
                _shortcutKeys.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                _shortcutKeys.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
                if (OptionTyp == "brDematStock2726")
                {
                    _shortcutKeys.Add(new tbllds { STr1 = "Export", STr2 = "Alt + U", STr3 = "Export to Database" });
                    _shortcutKeys.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
                }
                _shortcutKeys.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = OptionTyp == "brDematStock2752" ? "CUSTTRADENONPOAREQ" : "OFFERFORSALES" });
            }
            else if (OptionTyp == "brDematStock2710")
            {
                _shortcutKeys.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                _shortcutKeys.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
                _shortcutKeys.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
                _shortcutKeys.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
                _shortcutKeys.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "CUSTTRADEPOAREQ" });
            }
            else
            {
                _shortcutKeys.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
                _shortcutKeys.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
                _shortcutKeys.Add(new tbllds { STr1 = "Send Email", STr2 = "Alt + A", STr3 = "Send Email" });
                _shortcutKeys.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                _shortcutKeys.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });

                _shortcutKeys.Add(new tbllds { STr1 = "First Record", STr2 = "Alt + F", STr3 = "View First Record" });
                _shortcutKeys.Add(new tbllds { STr1 = "Previous Record", STr2 = "Alt + U", STr3 = "View Previous Record" });
                _shortcutKeys.Add(new tbllds { STr1 = "Next Record", STr2 = "Alt + N", STr3 = "View Next Record" });
                _shortcutKeys.Add(new tbllds { STr1 = "Last Record", STr2 = "Alt + L", STr3 = "View Last Record" });
            }

            // The filled list is handed to the help grid.
            ShortcutKeyInfo.FillGrid(_shortcutKeys, true);
        }

        ///<summary>Method for Enable||Disable Buttons</summary>
        private void EnableButtons(bool IsTrue)
        {
            // Turns the data buttons on or off together. The navigation buttons are changed only
            // when the pager is shown.
            navCrud.EnableButton(ButtonType.Print, IsTrue);
            navCrud.EnableButton(ButtonType.Browse, IsTrue);
            navCrud.EnableButton(ButtonType.Excel, IsTrue);
            navCrud.EnableButton(ButtonType.Search, IsTrue);
            if (navCrud.ShowNavigation)
            {
                navCrud.EnableButton(ButtonType.First, IsTrue);
                navCrud.EnableButton(ButtonType.Previous, IsTrue);
                navCrud.EnableButton(ButtonType.Next, IsTrue);
                navCrud.EnableButton(ButtonType.Last, IsTrue);
            }
        }

        ///<summary>Method for loading the client list</summary>
        private void GetClientList(int? vUserState = null)
        {
            // Loads the client list for the current ClientAngleSelection and ClientListFilter.
            // vUserState goes out as the request's user state; with the default null, the
            // request-option branches of the callback do nothing and the span margin modes treat
            // the reply as a plain list. The exchange code is empty unless the brDematStock2726
            // combo exists.
            IsLoading = true;
            string vExchangeOperation = string.Empty;
            objqwery = ServiceFactory.CreateQuanevoDataClient();
            objqwery.getClientSpanClientListCompleted += new EventHandler<getClientSpanClientListCompletedEventArgs>(objqwery_getClientSpanClientListCompleted);
            objqwery.getClientSpanClientListAsync(objClientSpanMarginCriteria.ClientAngleSelection, objClientSpanMarginCriteria.ClientListFilter, string.Empty, string.Empty, GetExchangeCode(false, null, out vExchangeOperation), false, vUserState);
        }

        ///<summary>Method for clearing the client selection</summary>
        private void ClearClient()
        {
            // Empties the lookup and the criteria's OOWNCODE and FIBSACCT. The selection handler
            // is detached while the items are replaced, so CheckEnteredCode does not run on the
            // reset. The DataContext is cleared and reassigned so the bound fields pick up the
            // nulls.
            leAccCode.IsEnabled = false;
            leAccCode.SelectedIndexChanged -= new RoutedEventHandler(leAccCode_SelectedIndexChanged);
            leAccCode.ItemsSource = listClients = new List<getClientlisttable>();
            leAccCode.SelectedIndex = -1;
            objClientSpanMarginCriteria.OOWNCODE = objClientSpanMarginCriteria.FIBSACCT = null;
            LayoutRoot.DataContext = null;
            LayoutRoot.DataContext = objClientSpanMarginCriteria;
            leAccCode.SelectedIndexChanged += new RoutedEventHandler(leAccCode_SelectedIndexChanged);
        }

        ///<summary>Method for loading the client details</summary>
        private void getClientDet(string ClientCode, bool vCheckLedgerBalance, string lcUserStatus = "", string FilterString = " ")
        {
            // Builds the client filter. A code with a blank FilterString gives an equality filter
            // on Ldfibs.Oowncode with single quotes doubled. A non-blank FilterString is used as
            // given and turns the ledger check off. With both blank there is no filter and no
            // ledger check. The default FilterString is a single space, which counts as blank.
            string lcFilter = string.Empty;
            string vExchangeOperation = string.Empty;

            if (!string.IsNullOrWhiteSpace(ClientCode) && string.IsNullOrWhiteSpace(FilterString))
                lcFilter = " and Ldfibs.Oowncode='" + ClientCode.Replace("'", "''") + "'";
            else if (!string.IsNullOrWhiteSpace(FilterString))
            {
                lcFilter = FilterString;
                vCheckLedgerBalance = false;
            }
            else if (string.IsNullOrWhiteSpace(FilterString) && string.IsNullOrWhiteSpace(ClientCode))
                vCheckLedgerBalance = false;

            // For brDematStock2752, a search with no code sends the option string itself as the
            // client code.
            if (OptionTyp == "brDematStock2752" && lcUserStatus == "ClientSearch" && string.IsNullOrWhiteSpace(ClientCode))
                ClientCode = "brDematStock2752";

            // lcUserStatus travels as the request's user state: "ClientSearch" sends the reply to
            // the search window, while a numeric string names the _ListCustodian row to update.
            IsLoading = true;
            objqwery = ServiceFactory.CreateQuanevoDataClient();
            objqwery.getClientSpanClientListCompleted += new EventHandler<getClientSpanClientListCompletedEventArgs>(objqwery_getClientSpanClientListCompleted);
            objqwery.getClientSpanClientListAsync(objClientSpanMarginCriteria.ClientAngleSelection, lcFilter, ClientCode, string.Empty, GetExchangeCode(false, null, out vExchangeOperation), vCheckLedgerBalance, lcUserStatus);
        }

        ///<summary>Method for loading the span margin details</summary>
        public void CallClientSpanMargin()
        {
            // Routes a refresh. Once RefreshClick has set IsRefreshed, brDematStock2710 and
            // brDematStock2726 load POA rows, brDematStock2752 loads rows for the client in the
            // leClientCode editor, and brPowerofAtt2751 loads rows for the selected entity. Every
            // case the three branches do not cover, including a request option while IsRefreshed
            // is false, runs the span margin query.
            if (!IsLoading)
                IsLoading = true;

            string vClientCode = string.Empty;
            string vScripCode = string.Empty;
            bool isSubReport = false;

            if ((OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726") && IsRefreshed)
            {
                // Returns from the export layout to the normal request columns before the rows are
                // reloaded.
                if (OptionTyp == "brDematStock2726" && IsExportClick)
                {
                    GridColumnGenerator();
                    IsExportClick = false;
                }
                GetCustodialTradesPOARequest();
            }
            else if (OptionTyp == "brDematStock2752" && IsRefreshed)
            {
                // Without a client chosen in the editor nothing is requested, and the busy state
                // is cleared.
                getClientlisttable objcode = GetSetAllClient(false, null);
                if (objcode != null)
                    GetCustodialTradesNonPOARequest(objcode.OOWNCODE);
                else
                    IsLoading = false;
            }
            else if (OptionTyp == "brPowerofAtt2751" && IsRefreshed)
            {
                string cEntityCode = leAccCode.SelectedItem != null ? (leAccCode.SelectedItem as getClientlisttable).OOWNCODE : null;
                if (!string.IsNullOrWhiteSpace(cEntityCode))
                    GetCustodialTradesNonPOARequest(cEntityCode);
                else
                    IsLoading = false;
            }
            else
            {
                // Span margin path. AccountWise and ZoomClientWise send OOWNCODE as the client
                // code, Others sends it as the scrip code, and the other code stays empty.
                // AngleSelection 2 asks for the sub report; while browsing, both codes stay empty
                // and the sub report is always requested.
                _SpanOwncode = objClientSpanMarginCriteria.OOWNCODE;
                if (!IsBrowseClick)
                {
                    vClientCode = FormType == FormTypeName.AccountWise | FormType == FormTypeName.ZoomClientWise ? objClientSpanMarginCriteria.OOWNCODE : string.Empty;
                    vScripCode = FormType == FormTypeName.Others ? objClientSpanMarginCriteria.OOWNCODE : string.Empty;
                    if (objClientSpanMarginCriteria.AngleSelection == 2)
                        isSubReport = true;
                }

                if (IsBrowseClick)
                    isSubReport = true;

                // Logs the action, with text that says whether it came from Browse or Refresh.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (FormType == FormTypeName.AccountWise)
                {
                    if (isSubReport)
                        mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise - Span Margin Breakup - Browse Click, Trasaction Date: " + dtTransaction.DisplayText, 228, null);
                    else
                        mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise - Span Margin Breakup - Refresh Click, Trasaction Date: " + dtTransaction.DisplayText, 228, null);
                }
                else if (FormType == FormTypeName.Others)
                {
                    if (isSubReport)
                        mOptionHistory.OptionHistoryAsync("Quanevo Data", "Scrip Wise - Span Margin Breakup - Browse Click, Trasaction Date: " + dtTransaction.DisplayText, 1778, null);
                    else
                        mOptionHistory.OptionHistoryAsync("Quanevo Data", "Scrip Wise - Span Margin Breakup - Refresh Click, Trasaction Date: " + dtTransaction.DisplayText, 1778, null);
                }

                // The client code and name range bounds come from the criteria, and the current
                // time is passed as the sixth argument.
                objqwery = ServiceFactory.CreateQuanevoDataClient();
                objqwery.getClientSpanMarginCompleted += new EventHandler<getClientSpanMarginCompletedEventArgs>(objqwery_getClientSpanMarginCompleted);
                objqwery.getClientSpanMarginAsync(objClientSpanMarginCriteria.TransactionDate, objClientSpanMarginCriteria.AngleSelection, vClientCode, vScripCode, string.Empty, System.DateTime.Now, objClientSpanMarginCriteria.tcStartclientcode, objClientSpanMarginCriteria.tcEndclientcode, objClientSpanMarginCriteria.tcStartclientname, objClientSpanMarginCriteria.tcEndclientname, isSubReport);
            }
        }

        ///<summary>Method for Assign ClientCode and ClientName Info</summary>
        private void SetClientcode(getClientlisttable _ClientCode, bool _UpdateDate = true)
        {
            // Copies the code and name into the criteria, reads cOnlyLedgerBalance (only "Y" gives
            // true), and fills the record date for brDematStock2710, brDematStock2726 and
            // brDematStock2752. It then rebinds the layout so the new values appear. A failure,
            // such as a null argument, is logged instead of thrown.
            try
            {
                objClientSpanMarginCriteria.OOWNCODE = _ClientCode.OOWNCODE;
                objClientSpanMarginCriteria.FIBSACCT = _ClientCode.FIBSACCT;
                OnlyLedgerBalance = _ClientCode.cOnlyLedgerBalance == "Y" ? true : false;

                if (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752")
                    GetRecordDate(true, _ClientCode.dRecordDate);
                LayoutRoot.DataContext = objClientSpanMarginCriteria;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        ///<summary>Method for Check the Client Code with the List</summary>
        private void CheckEnteredCode()
        {
            // Copies the chosen code into the criteria when it exactly matches an OOWNCODE in the
            // loaded list, then moves the pager to that client's RECORDNUMBER if it differs.
            // Nothing happens unless the list holds at least two clients.
            if (leAccCode.Text != null)
            {
                if (leAccCode.Text.Trim() != string.Empty)
                {
                    if (listClients != null)
                    {
                        if (listClients.Count > 1)
                        {
                            List<getClientlisttable> listClntCode = listClients.Where(p => p.OOWNCODE.Equals(leAccCode.Text)).ToList();
                            if (listClntCode.Count > 0)
                            {
                                SetClientcode(listClntCode[0]);
                                if (listClntCode[0].RECORDNUMBER != navCrud.ActiveIndex)
                                    navCrud.ActiveIndex = listClntCode[0].RECORDNUMBER;
                            }
                        }
                    }
                }
            }
        }

        ///<summary>Method for generate grid columns for general options</summary>
        private void GridColumnGenerator(bool vExportWindow = false)
        {
            // Builds the grid columns from six pipe-delimited strings read by position. The nth
            // entry of the header, field name, visibility, data type (C, N or N2), summary flag
            // and width strings describes the nth column, so all six must have the same count. For
            // example, the first client-wise column is "Exchange", bound to ExchangeName, visible,
            // type C, with no summary and width 80.
            string ColumnHeader = string.Empty;
            string ColumnName = string.Empty;
            string ColumnVisible = string.Empty;
            string ColumnDataType = string.Empty;
            string ColumnSummary = string.Empty;
            string ColumnWidth = string.Empty;

            // The export layout is generated without first clearing the columns and summaries; the
            // normal layout starts from an empty grid.
            if (!vExportWindow)
            {
                gridClientSpanMargin.Columns.Clear();
                gridClientSpanMargin.TotalSummary.Clear();
            }

            if (FormType == FormTypeName.AccountWise || FormType == FormTypeName.ZoomClientWise)
            {
                ColumnHeader = "Exchange|F&O Code|F&O Underlying|Prev. Span|Span Margin|Span Diff.|Prev. MVM|MVM Margin|MVM Diff.|Prev. Total|Total Margin|Net Diff.";
                ColumnName = "ExchangeName|ScripCode|ScripName|PrevSpan|SpanMargin|SpanDiff|PrevMVM|MVMMargin|MVMDiff|PrevTotal|TotalMargin|TotalDiff";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                ColumnDataType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                ColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                ColumnWidth = "80|100|200|100|100|100|100|100|100|100|100|100";
            }

            if (FormType == FormTypeName.Others)
            {
                if (OptionTyp == "brDematStock2710")
                {
                    ColumnHeader = "Scrip Code|Client Code|Client Name|Br. Code|DP ID|DP Code|ISIN Code|Stock Available|Request Qty.|Stock Pickup|Status|Max Qty Allowed";
                    ColumnName = "cScripcode|cClientcode|cScripname|cBranchcode|cDpid|cDpcode|cIsincode|nStkavailable|nRequestedQty|nStkpickup|cStatus|nMaxqtyallowed";
                    ColumnVisible = "N|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|N";
                    ColumnDataType = "C|C|C|C|C|C|C|N2|N2|N2|C|N2";
                    ColumnSummary = "N|N|N|N|N|N|N|Y|Y|Y|N|Y";
                    ColumnWidth = "90|90|250|60|90|90|100|120|120|120|70|90";
                }
                else if (OptionTyp == "brDematStock2752")
                {
                    ColumnHeader = "Scrip Code|Client Code|Client Name|Br. Code|DP ID|DP Code|ISIN Code|Ledger Balance|Stock Available|Request Qty.|Stock Pickup|Status|Total Amt";
                    ColumnName = "cScripcode|cClientcode|cScripname|cBranchcode|cDpid|cDpcode|cIsincode|nLedgerBalance|nStkavailable|nRequestedQty|nStkpickup|cStatus|nStockValue";
                    ColumnVisible = "N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y";
                    ColumnDataType = "C|C|C|C|C|C|C|N2|N2|N2|N2|C|N2";
                    ColumnSummary = "N|N|N|N|N|N|N|N|Y|Y|Y|N|Y";
                    ColumnWidth = "90|90|250|60|90|90|100|100|120|120|120|70|120";
                }
                else if (OptionTyp == "brPowerofAtt2751")
                {
                    ColumnHeader = "Client Code|Scrip Code|Dp Code|Dp ID|ISIN Code|Branch Code|Stock Value|Req. Qty.|Stock Pickup|Status|Ledger Bal.|Only Cr.|Purchase Rate|Buy Back Rate|Block %|Max Allow Qty";
                    ColumnName = "cClientcode|cScripcode|cDpcode|cDpid|cIsincode|cBranchcode|nStockValue|nRequestedQty|nStkpickup|cStatus|nLedgerBalance|nOnlyLedgerCredit|nPurchaseRate|nBuyBackRate|nBlockPercentage|nMaxqtyallowed";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnDataType = "C|C|C|C|C|C|N2|N|N2|C|N2|N|N2|N2|N2|N2";
                    ColumnSummary = "N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|Y";
                    ColumnWidth = "90|90|90|90|100|60|100|100|100|70|120|60|90|90|90|100";
                }
                else if (OptionTyp == "brDematStock2726")
                {
                    if (!vExportWindow)
                    {
                        ColumnHeader = "Scrip Code|Client Code|Client Name|Br. Code|ISIN Code|Category|Ledger Balance|Request Qty.|BID Rate|Stock Pickup|Max Qty Allowed|Total Amt|Status";
                        ColumnName = "cScripcode|cClientcode|cScripname|cBranchcode|cIsincode|cCategory|nLedgerBalance|nRequestedQty|nBidRate|nStkpickup|nMaxqtyallowed|nStockValue|cStatus";
                        ColumnVisible = "N|Y|Y|N|N|Y|Y|N|Y|Y|N|Y|Y";
                        ColumnDataType = "C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|C";
                        ColumnSummary = "N|N|N|N|N|Y|N|Y|N|Y|Y|Y|N";
                        ColumnWidth = "90|90|250|60|100|90|120|120|90|120|90|120|200";
                    }
                    else if (vExportWindow)
                    {
                        // The export layout shows request-row fields under different headers:
                        // cStatus appears as Terminal Code, nStkpickup as Stock Available, cDpcode
                        // as Symbol and cDpid as Series.
                        ColumnHeader = "Client Code|Client Name|Scrip Code|ISIN Code|Br. Code|Terminal Code|Stock Available|BID Rate|Category|Exchange|Symbol|Series";
                        ColumnName = "cClientcode|cScripname|cScripcode|cIsincode|cBranchcode|cStatus|nStkpickup|nBidRate|cCategory|Exchange|cDpcode|cDpid";
                        ColumnVisible = "Y|Y|Y|Y|Y|N|Y|Y|Y|Y|N|N";
                        ColumnDataType = "C|C|C|C|C|C|N2|N2|C|C|C|C";
                        ColumnSummary = "N|N|N|N|N|N|Y|N|N|N|N|N";
                        ColumnWidth = "90|250|80|90|70|70|110|100|80|80|90|90";
                    }
                }
                else
                {
                    // Scrip-wise span margin columns. The first twelve are visible, and the nine
                    // numeric margin columns among them carry totals; the hierarchy columns and
                    // the appended code columns are generated hidden. Each appended piece has a
                    // matching piece in the other five strings, in the same order.
                    ColumnHeader = "Exchange|Account Code|Account Name|Prev. Span|Span Margin|Span Diff.|Prev. MVM|MVM Margin|MVM Diff.|Prev. Total|Total Margin|Total Diff.|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                    ColumnHeader += "|Terminal Code|Family|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub Code";
                    ColumnName = "ExchangeName|ClientCode|ClientName|PrevSpan|SpanMargin|SpanDiff|PrevMVM|MVMMargin|MVMDiff|PrevTotal|TotalMargin|TotalDiff|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                    ColumnName += "|TermCode|Family|BrCode|SubFamily|DealerCode|TeamLeader|IntroCode|RelationCode|SubCode";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    ColumnVisible += "|N|N|N|N|N|N|N|N|N";
                    ColumnDataType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    ColumnDataType += "|C|C|C|C|C|C|C|C|C";
                    ColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    ColumnSummary += "|N|N|N|N|N|N|N|N|N";
                    ColumnWidth = "80|100|200|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    ColumnWidth += "|100|100|100|100|100|100|100|100|100";
                }
            }

            // SearchBox is used here only for its column generator and is disposed right after.
            using (SearchBox control = new SearchBox())
            {
                control.Generate(ColumnHeader, ColumnName, ColumnVisible, ColumnWidth, ColumnDataType, ColumnSummary, gridClientSpanMargin, "", false, "", "");
            }
        }

        ///<summary>Method for change UI properties for few options</summary>
        private void OptionCustomization()
        {
            // Adds the option-specific editors and switches the view into request mode. The
            // editors created here are named dtRecordDate, leClientCode and cboExchange, and
            // GetRecordDate, GetSetAllClient and GetExchangeCode find them by those names, so
            // renaming one breaks those lookups.
            if (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752" || OptionTyp == "brPowerofAtt2751")
            {
                // The extra field is labelled Exchange for brDematStock2726 and Record Date
                // otherwise, and it is hidden for brPowerofAtt2751.
                LayoutItem lItem1 = new LayoutItem() { Label = OptionTyp == "brDematStock2726" ? "Exchange" : "Record Date", Width = 180, Visibility = OptionTyp == "brPowerofAtt2751" ? Visibility.Collapsed : Visibility.Visible };

                if (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2752")
                {
                    // Read-only record date, filled from the company's dRecordDate when a company
                    // is chosen.
                    lItem1.Content = new DateEdit() { Name = "dtRecordDate", IsReadOnly = true, ShowEditorButtons = false };

                    if (OptionTyp == "brDematStock2752")
                    {
                        latItmAcName.Visibility = System.Windows.Visibility.Collapsed;
                        // brDematStock2752 replaces the account name with a client code editor
                        // that accepts capital letters, digits and commas. Validating it requests
                        // the ledger balance, and its search button opens the account search.
                        var mButtonEdit = new ButtonEdit() { Name = "leClientCode", AllowDefaultButton = false, Mask = "[A-Z0-9,]*", MaskType = MaskType.RegEx, HorizontalAlignment = System.Windows.HorizontalAlignment.Left, Width = 110 };
                        mButtonEdit.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(mButtonEdit_Validate);
                        var mButtonInfo = new ButtonInfo() { GlyphKind = DevExpress.Xpf.Editors.GlyphKind.Search, Name = "leClientButtonInfo" };
                        mButtonEdit.Buttons.Add(mButtonInfo);
                        mButtonInfo.Click += new RoutedEventHandler(mButtonInfo_Click);
                        LayoutItem lItem = new LayoutItem() { Label = "Client Code", Width = 195, Content = mButtonEdit };
                        lytSlctn.Children.Add(lItem);
                        navCrud.ShowImport = false;
                    }
                    else
                        navCrud.ShowSearch = true;
                }
                else if (OptionTyp == "brPowerofAtt2751")
                {
                    // brPowerofAtt2751 relabels the two date fields as a From and To range and
                    // offers Export instead of Save.
                    navCrud.ShowImport = false;
                    navCrud.ShowSave = false;
                    navCrud.ShowExport = true;
                    layoutItem1.Label = "From Date";
                    layoutItem2.Label = "To Date";
                    latItmAcName.Visibility = System.Windows.Visibility.Collapsed;
                }
                else if (OptionTyp == "brDematStock2726")
                {
                    // brDematStock2726 shows the financial date and an exchange combo, which
                    // GetExchangeList fills.
                    layFin.Visibility = System.Windows.Visibility.Visible;
                    ComboBoxEdit mExchange = new ComboBoxEdit() { Name = "cboExchange", DisplayMember = "CODE", ValueMember = "CODE" };
                    lItem1.Content = mExchange;
                    navCrud.ShowImport = false;
                    navCrud.ShowExport = true;
                    navCrud.ShowSearch = true;
                }
                else
                    navCrud.ShowImport = true;

                lytSlctn.Children.Add(lItem1);

                // Request options hide paging, browse, print and mail. Changing the transaction
                // date reloads the company list through dtTransaction_Validate.
                navCrud.ShowNavigation = false;
                navCrud.ShowBrowseData = false;
                navCrud.ShowPrint = false;
                navCrud.ShowSendMail = false;

                dgvClientSpanMargin.AllowEditing = false;
                layoutItem2.Visibility = System.Windows.Visibility.Visible;
                layoutGroup4.Visibility = System.Windows.Visibility.Collapsed;
                dtTransaction.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTransaction_Validate);
                ctxtAccCode.LostFocus -= new RoutedEventHandler(ctxtAccCode_LostFocus);

                // Options other than brDematStock2751 get cell-by-cell navigation plus handlers
                // that decide which cells open, add rows automatically and check entered values.
                if (OptionTyp != "brPowerofAtt2751")
                {
                    navCrud.ShowSave = true;
                    dgvClientSpanMargin.NavigationStyle = GridViewNavigationStyle.Cell;
                    dgvClientSpanMargin.ShowingEditor += new ShowingEditorEventHandler(dgvClientSpanMargin_ShowingEditor);
                    gridClientSpanMargin.CurrentColumnChanged += new CurrentColumnChangedEventHandler(gridClientSpanMargin_CurrentColumnChanged);
                    dgvClientSpanMargin.CellValueChanged += new CellValueChangedEventHandler(dgvClientSpanMargin_CellValueChanged);
                }
            }
        }

        /// <summary>
        /// Sets or reads the dtRecordDate editor. Reading converts its EditValue, so an empty
        /// editor gives DateTime.MinValue. The result is null when setting, and also when the
        /// editor does not exist, as in options other than brDematStock2710 and brDematStock2752.
        /// </summary>
        private DateTime? GetRecordDate(bool IsSet, DateTime? vDateValue)
        {
            DateTime? retValue = null;
            var vLoc = MyExtendedMethods.FindControlByType<DateEdit>(this, "dtRecordDate");
            if (vLoc != null)
            {
                if (IsSet)
                    vLoc.EditValue = vDateValue;
                else
                    retValue = Convert.ToDateTime(vLoc.EditValue);
            }
            return retValue;
        }

        /// <summary>
        /// Sets or reads the cboExchange combo. Setting loads the list and selects the first item
        /// when there is one. Reading returns the selected CODE and puts its WAPOPERATION in the
        /// out parameter. Both come back empty when the combo does not exist (any option except
        /// brDematStock2726) or nothing is selected.
        /// </summary>
        private string GetExchangeCode(bool IsSet, List<getExchangeMast> vExchangeList, out string vExchangeOperation)
        {
            string retValue = string.Empty;
            vExchangeOperation = string.Empty;
            var vLoc = MyExtendedMethods.FindControlByType<ComboBoxEdit>(this, "cboExchange");
            if (vLoc != null)
            {
                if (IsSet)
                {
                    vLoc.ItemsSource = vExchangeList;
                    if (vExchangeList != null && vExchangeList.Count > 0)
                        vLoc.SelectedIndex = 0;
                }
                else if (vLoc.SelectedItem != null)
                {
                    retValue = (vLoc.SelectedItem as getExchangeMast).CODE;
                    vExchangeOperation = (vLoc.SelectedItem as getExchangeMast).WAPOPERATION;
                }
            }

            return retValue;
        }

        /// <summary>
        /// Reloads the companies after the date changes, resetting the view first. IsRefreshed goes
        /// false so the request loaders wait for a new Refresh, the client is cleared, Save, Search
        /// and Excel are disabled, and the grid is emptied. brDematStock2726 limits the list with a
        /// book type filter and turns Export on.
        /// </summary>
        private void GetCompanyList()
        {
            IsLoading = true;
            IsRefreshed = false;
            string cCondn = string.Empty;

            if (OptionTyp == "brDematStock2726")
            {
                cCondn = " and tblCustscripmast.Cbooktypecode='FS' ";
                navCrud.EnableButton(ButtonType.Export, true);
            }
            else if (navCrud.ShowImport)
                navCrud.EnableButton(ButtonType.Import, false);
            
            ClearClient();
            leAccCode.IsEnabled = true;

            if (navCrud.ShowSave)
                navCrud.EnableButton(ButtonType.Save, false);
            navCrud.EnableButton(ButtonType.Search, false);
            navCrud.EnableButton(ButtonType.Excel, false);
            gridClientSpanMargin.ItemsSource = null;

            // The span date from the date editor becomes the criteria's transaction date, which
            // the submit calls later send.
            objClientSpanMarginCriteria.TransactionDate = ldSpanDate;
            if (_DayToDayProxy == null)
                _DayToDayProxy = ServiceFactory.CreateDayToDayClient();

            _DayToDayProxy.getCompanyListCompleted += new EventHandler<FenraTo.DayToDayProxy.getCompanyListCompletedEventArgs>(_DayToDayProxy_getCompanyListCompleted);
            _DayToDayProxy.getCompanyListAsync(1, cCondn, "", dtTransaction.DateTime);
        }
        #region ...DayToDayClass
        /// <summary>
        /// Submits an uploaded save file. The flag argument is true only for brDematStock2752, and
        /// the end date and cut-off time come from the selected company. A null dEndDate converts
        /// to DateTime.MinValue rather than staying null. A blank file name sends nothing.
        /// </summary>
        private void SetCustodialTradesPOARequest(string vFileName)
        {
            if (!string.IsNullOrWhiteSpace(vFileName))
            {
                IsLoading = true;
                if (_DayToDayProxy == null)
                    _DayToDayProxy = ServiceFactory.CreateDayToDayClient();

                DateTime? lcEndDate = null;
                string lcCutOffTime = string.Empty;
                if (leAccCode.SelectedItem != null)
                {
                    lcEndDate = Convert.ToDateTime((leAccCode.SelectedItem as getClientlisttable).dEndDate);
                    lcCutOffTime = (leAccCode.SelectedItem as getClientlisttable).cCutOffTime;
                }
                
                _DayToDayProxy.setCustodialTradesPOARequestCompleted += new EventHandler<setCustodialTradesPOARequestCompletedEventArgs>(_DayToDayProxy_setCustodialTradesPOARequestCompleted);
                _DayToDayProxy.setCustodialTradesPOARequestAsync(vFileName, objClientSpanMarginCriteria.TransactionDate, OptionTyp == "brDematStock2752", lcEndDate, lcCutOffTime);
            }
        }

        /// <summary>
        /// Submits an uploaded save file. The upload handler calls this for brDematStock2726, which
        /// sends the transaction date, the selected exchange code and the option string.
        /// </summary>
        private void setOfferForSaleRequest(string vFileName)
        {
            if (!string.IsNullOrWhiteSpace(vFileName))
            {
                string vExchangeOperation = string.Empty;
                string Exchange = GetExchangeCode(false, null, out vExchangeOperation);
                IsLoading = true;
                if (_DayToDayProxy == null)
                    _DayToDayProxy = ServiceFactory.CreateDayToDayClient();

                if (OptionTyp == "brDematStock2710")
                {

                    DateTime? lcEndDate = null;
                    string lcCutOffTime = string.Empty;
                    if (leAccCode.SelectedItem != null)
                    {
                        lcEndDate = Convert.ToDateTime((leAccCode.SelectedItem as getClientlisttable).dEndDate);
                        lcCutOffTime = (leAccCode.SelectedItem as getClientlisttable).cCutOffTime;
                    }

                    _DayToDayProxy.setCustodialTradesPOARequestCompleted += new EventHandler<setCustodialTradesPOARequestCompletedEventArgs>(_DayToDayProxy_setCustodialTradesPOARequestCompleted);
                    _DayToDayProxy.setCustodialTradesPOARequestAsync(vFileName, objClientSpanMarginCriteria.TransactionDate, OptionTyp != "brDematStock2752", lcEndDate, lcCutOffTime);
                }
                else if (OptionTyp == "brDematStock2726")
                {
                    _DayToDayProxy.setOfferForSaleRequestCompleted += new EventHandler<setOfferForSaleRequestCompletedEventArgs>(_DayToDayProxy_setOfferForSaleRequestCompleted);
                    _DayToDayProxy.setOfferForSaleRequestAsync(vFileName, objClientSpanMarginCriteria.TransactionDate, Exchange, OptionTyp);
                }
            }
        }

        /// <summary>
        /// Loads request rows for the selected company for the transaction and financial dates,
        /// together with its cut-off time and end date. The exchange code is sent only for
        /// brDematStock2726. Nothing happens without a selection.
        /// </summary>
        private void GetCustodialTradesPOARequest()
        {
            if (leAccCode.SelectedItem != null && leAccCode.ItemsSource != null)
            {
                string vExchangeOperation = string.Empty;
                string lcExchange = string.Empty;
                if (OptionTyp == "brDematStock2726")
                    lcExchange = GetExchangeCode(false, null, out vExchangeOperation);
                
                string cClientCode = (leAccCode.SelectedItem as getClientlisttable).OOWNCODE;
                string cCutOffTime = (leAccCode.SelectedItem as getClientlisttable).cCutOffTime;
                DateTime? dEndDate = (leAccCode.SelectedItem as getClientlisttable).dEndDate;

                gridClientSpanMargin.ItemsSource = null;
                IsLoading = true;
                if (_DayToDayProxy == null)
                    _DayToDayProxy = ServiceFactory.CreateDayToDayClient();

                _DayToDayProxy.getCustodialTradesPOARequestCompleted += new EventHandler<getCustodialTradesPOARequestCompletedEventArgs>(_DayToDayProxy_getCustodialTradesPOARequestCompleted);
                _DayToDayProxy.getCustodialTradesPOARequestAsync(dtTransaction.DateTime, objClientSpanMarginCriteria.OOWNCODE, dtFinDt.DateTime, cCutOffTime, OptionTyp, dEndDate, lcExchange);
            }
        }

        /// <summary>
        /// Loads non-POA rows for the selected entity. A blank client code is taken from the
        /// leClientCode editor. For brPowerofAtt2751 a non-blank client code is blanked, so the
        /// request is made by entity alone. The exchange argument stays empty here.
        /// </summary>
        private void GetCustodialTradesNonPOARequest(string cClientCode)
        {
            if (leAccCode.SelectedItem != null && leAccCode.ItemsSource != null)
            {
                string vExchangeOperation = string.Empty;
                string lcExchange = string.Empty;

                string cEntityCode = (leAccCode.SelectedItem as getClientlisttable).OOWNCODE;
                if(string.IsNullOrWhiteSpace(cClientCode))
                    cClientCode = GetSetAllClient(false, null).OOWNCODE;

                gridClientSpanMargin.ItemsSource = null;
                if (!string.IsNullOrWhiteSpace(cClientCode) && OptionTyp == "brPowerofAtt2751")
                    cClientCode = string.Empty ;
                    
                IsLoading = true;
                if (_DayToDayProxy == null)
                    _DayToDayProxy = ServiceFactory.CreateDayToDayClient();

                _DayToDayProxy.getCustodialTradesNonPOARequestCompleted += new EventHandler<getCustodialTradesNonPOARequestCompletedEventArgs>(_DayToDayProxy_getCustodialTradesNonPOARequestCompleted);
                _DayToDayProxy.getCustodialTradesNonPOARequestAsync(dtTransaction.DateTime, cClientCode, cEntityCode, dtFinDt.DateTime, OptionTyp, lcExchange);
            }
        }

        /// <summary>
        /// Checks the grid before saving and shows every problem in one message; it returns false
        /// if any check failed. Limits come from the selected company, falling back to zero rates
        /// and cOnlyLedgerBalance "Y" when nothing is selected. brDematStock2726 and
        /// brDematStock2752 first drop incomplete new rows.
        /// </summary>
        private bool ValidateRows()
        {
            double nRate = 0.0;
            double nCutoffRate = 0.0;
            double nBlockPct = 0.0;
            double lcStkValue = 0.0;
            string cClientCode = string.Empty;
            string cOnlyLedgerBalance = "Y";
            string lcCutOffTime = string.Empty;
            string cErrorMsg = string.Empty;
            bool cRetValue = true;

            if (OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752")
                RemoveInvalidRows();

            var _list = gridClientSpanMargin.ItemsSource as List<modCstdlTrdPOAReq>;
            if (leAccCode.SelectedItem != null)
            {
                nRate = (leAccCode.SelectedItem as getClientlisttable).nPurchaseRate;
                nCutoffRate = (leAccCode.SelectedItem as getClientlisttable).nCutOffRate;
                cClientCode = (leAccCode.SelectedItem as getClientlisttable).OOWNCODE;
                lcCutOffTime = (leAccCode.SelectedItem as getClientlisttable).cCutOffTime;
                cOnlyLedgerBalance = (leAccCode.SelectedItem as getClientlisttable).cOnlyLedgerBalance;
                nBlockPct = (leAccCode.SelectedItem as getClientlisttable).nBlockPercentage;
            }

            // brDematStock2752 checks the whole grid at once: total pickup × purchase rate × block
            // percentage / 100 must not exceed the absolute cached balance. For example, pickups
            // of 100 and 50 at rate 200 with a 25% block give 150 × 200 × 25 / 100 = 7500, which
            // fails against a balance of -5000 (absolute 5000). The message names the client of
            // the first row.
            if (OptionTyp == "brDematStock2752")
            {
                double nTotStkPickup = _list.Select(x => x.nStkpickup).Sum();
                double nTotStkValue = (nTotStkPickup * nRate * nBlockPct / 100);
                
                if (nTotStkValue > Math.Abs(_LedgerBalance))
                {
                    cErrorMsg += "Total Stock value is greater than Ledger Balance for Client " + _list[0].cClientcode + " !!!" + Environment.NewLine;
                    cRetValue = false;
                }
            }
            else
            {
                foreach (modCstdlTrdPOAReq vinfo in _list)
                {
                    if (vinfo != null)
                    {
                        if (OptionTyp == "brDematStock2710")
                        {
                            // brDematStock2710 rejects each row whose pickup exceeds its available
                            // stock.
                            if (vinfo.nStkpickup > vinfo.nStkavailable)
                            {
                                cErrorMsg += "Pickup is greater than Available Stock for Client " + vinfo.cClientcode + " !!!" + Environment.NewLine;
                                cRetValue = false;
                            }
                        }
                        else if (OptionTyp == "brDematStock2726")
                        {
                            // A blank scrip code is filled with the selected company's code.
                            // Because of the else chain, that row then skips the rate and category
                            // checks.
                            if (string.IsNullOrWhiteSpace(vinfo.cScripcode))
                                vinfo.cScripcode = cClientCode;

                            else if (vinfo.nBidRate <= 0)
                            {
                                cErrorMsg += "Enter Stock Rate must be greater than Zero for Client " + vinfo.cClientcode + " !!!" + Environment.NewLine;
                                cRetValue = false;
                            }
                            else if (string.IsNullOrWhiteSpace(vinfo.cCategory))
                            {
                                cErrorMsg += "Invalid Category Selection for Client " + vinfo.cClientcode + " !!!" + Environment.NewLine;
                                cRetValue = false;
                            }

                            // Only rows added on screen are checked against the ledger. With
                            // cOnlyLedgerBalance "Y", non-RI rows with a balance and pickup
                            // compare cut-off rate × pickup with the absolute balance. RI rows
                            // compare pickup × bid rate with the absolute balance capped at
                            // 200000.
                            if (!vinfo.IsExitingRecord)
                            {
                                if (cOnlyLedgerBalance == "Y")
                                {
                                    if (vinfo.cCategory != "RI" && vinfo.nLedgerBalance != 0 && vinfo.nStkpickup != 0)
                                    {
                                        if (nCutoffRate * vinfo.nStkpickup > Math.Abs(vinfo.nLedgerBalance))
                                        {
                                            cErrorMsg += "Enter Stock value is greater than Ledger Balance for Client " + vinfo.cClientcode + " !!!" + Environment.NewLine;
                                            cRetValue = false;
                                        }
                                    }
                                    else if (vinfo.cCategory == "RI" && vinfo.nStkpickup != 0)
                                    {
                                        lcStkValue = vinfo.nStkpickup * vinfo.nBidRate;
                                        // Example: a pickup of 1000 at bid 250 gives 250000. A
                                        // balance of -300000 is capped to 200000, so the row
                                        // fails.
                                        double lcLBalance = Math.Abs(vinfo.nLedgerBalance) > 200000 ? 200000 : Math.Abs(vinfo.nLedgerBalance);

                                        if (lcStkValue > lcLBalance)
                                        {
                                            cErrorMsg += "Enter Stock value is greater than Specified Limit for Client " + vinfo.cClientcode + " !!!" + Environment.NewLine;
                                            cRetValue = false;
                                        }
                                    }
                                }
                                else
                                {
                                    // When the company is not ledger-only, a pickup × bid rate
                                    // above 200000 fails whatever the balance.
                                    lcStkValue = vinfo.nStkpickup * vinfo.nBidRate;
                                    
                                    if (lcStkValue > 200000)
                                    {
                                        cErrorMsg += "Enter Stock value is greater than 200000 for Client " + vinfo.cClientcode + " !!!" + Environment.NewLine;
                                        cRetValue = false;
                                    }
                                }
                            }
                        }
                    }
                }
            }
            if (!string.IsNullOrWhiteSpace(cErrorMsg))
                MyMessageHelper.ShowMessage(cErrorMsg);

            return cRetValue;
        }

        /// <summary>
        /// Reads a pipe-delimited file into the loaded grid. A line is used only if it has exactly
        /// five fields: client code, scrip code, DP ID, DP code and quantity. Rows match on trimmed
        /// values, except DP ID, which must match exactly. The quantity is applied only when it is
        /// positive, not above the row's available stock, and the row status is not PENDING.
        /// </summary>
        private bool CommandImport()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (OptionTyp == "brDematStock2710")
                mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Custodial Trades POA Request(OTB) - Import", 2710, null);
            if (OptionTyp == "brDematStock2726")
                mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Offer for Sales Details - Import", 2726, null);

            Microsoft.Win32.OpenFileDialog dlg = new Microsoft.Win32.OpenFileDialog();
            dlg.Filter = "All files (*.*)|*.*";
            dlg.Multiselect = false;
            if (dlg.ShowDialog() == true)
            {
                List<modCstdlTrdPOAReq> _list = (List<modCstdlTrdPOAReq>)gridClientSpanMargin.ItemsSource;
                if (_list != null && _list.Count > 0)
                {
                    Stream fileStream = dlg.OpenFile();
                    using (StreamReader reader = new StreamReader(fileStream))
                    {
                        // Reading stops at the end of the file or at the first blank line after
                        // the first one. A file that is empty from the start returns false, and an
                        // empty grid skips reading altogether.
                        string Codes = reader.ReadLine();
                        do
                        {
                            if (Codes == null)
                                return false;

                            string[] lcStr = Codes.Split(new string[] { "|" }, StringSplitOptions.None);
                            if (lcStr.Length == 5)
                            {
                                // Several rows can match one line; each of them receives the
                                // quantity.
                                foreach (modCstdlTrdPOAReq info in _list.Where(y => y.cClientcode.Trim() == lcStr[0].Trim() && y.cScripcode.Trim() == lcStr[1].Trim() && y.cDpid == lcStr[2] && y.cDpcode.Trim() == lcStr[3].Trim()))
                                {
                                    double? qty = Convert.ToDouble(lcStr[4]);
                                    if (qty != null && qty > 0 && info.nStkavailable >= qty && info.cStatus != "PENDING")
                                        info.nStkpickup = Convert.ToDouble(qty);
                                }
                            }

                            Codes = reader.ReadLine();
                        } while (Codes != null && !string.IsNullOrWhiteSpace(Codes));

                        gridClientSpanMargin.RefreshData();
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// brPowerofAtt2751 copies each grid row into a POAPayinGridEntity and opens a
        /// block-finance journal tab dated with the transaction date. In that entity the client
        /// name comes from cScripname and the finance balance from nLedgerBalance. An empty grid
        /// opens nothing. brDematStock2726 instead switches the grid to the export layout and asks
        /// the service for the offer-for-sale export.
        /// </summary>
        private bool CommandExport()
        {
            if (OptionTyp == "brPowerofAtt2751")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Power of Attorney - Non-POA Block Funds - Export", 2751, null);
                List<POAPayinGridEntity> lstPOAPayinGridEntity = new List<POAPayinGridEntity>();
                List<modCstdlTrdPOAReq> _list = gridClientSpanMargin.ItemsSource as List<modCstdlTrdPOAReq>;
                if (_list != null && _list.Count > 0)
                {
                    foreach (modCstdlTrdPOAReq info in _list)
                    {
                        POAPayinGridEntity POAPayinGridRecord = new POAPayinGridEntity();
                        POAPayinGridRecord.CCLIENTCODE = info.cClientcode;
                        POAPayinGridRecord.CCLIENTNAME = info.cScripname;
                        POAPayinGridRecord.CSCRIPCODE = info.cScripcode;
                        POAPayinGridRecord.CPOADPCODE = info.cDpcode;
                        POAPayinGridRecord.CPOADPID = info.cDpid;
                        POAPayinGridRecord.CBRANCHCODE = info.cBranchcode;
                        POAPayinGridRecord.CEXCHCODE = info.Exchange;
                        POAPayinGridRecord.CISINCODE = info.cIsincode;
                        POAPayinGridRecord.NBUYBACKRATE = info.nBuyBackRate;
                        POAPayinGridRecord.NBLOCKPERCENTAGE = info.nBlockPercentage;
                        POAPayinGridRecord.NSTKAVAILABLE = info.nStkavailable;
                        POAPayinGridRecord.NSTKPICKUP = info.nStkpickup;
                        POAPayinGridRecord.NFINBALANCE = info.nLedgerBalance;
                        lstPOAPayinGridEntity.Add(POAPayinGridRecord);
                    }

                    PrintingCharges objExportContractNotes = new PrintingCharges("jvforblockfinance", lstPOAPayinGridEntity);
                    objExportContractNotes.dtJVdate.DateTime = dtTransaction.DateTime;
                    objExportContractNotes.lygDate.Visibility = System.Windows.Visibility.Collapsed;
                    objExportContractNotes.TabHeader = "JV for Block Finance";
                    AddTabItem(objExportContractNotes, "JV for Block Finance");
                }
            }
            else
            {
                IsLoading = true;
                string lcExchange = string.Empty;
                IsExportClick = true;
                GridColumnGenerator(vExportWindow: true);
                gridClientSpanMargin.ItemsSource = null;
                _DayToDayProxy.OfferForSellExportCompleted += new EventHandler<OfferForSellExportCompletedEventArgs>(_DayToDayProxy_OfferForSellExportCompleted);
                // GetExchangeCode returns the exchange CODE for the third argument, while its out
                // parameter puts the WAPOPERATION value into lcExchange for the fourth. The proxy
                // was created earlier by GetExchangeList or GetCompanyList.
                _DayToDayProxy.OfferForSellExportAsync(dtTransaction.DateTime, objClientSpanMarginCriteria.OOWNCODE, GetExchangeCode(false, null, out lcExchange),lcExchange);
            }
            return true;
        }

        /// <summary>
        /// Returns true when two or more rows carry the code. The row just edited counts itself, so
        /// one other row with the same code is enough. An error is shown and treated as no
        /// duplicate.
        /// </summary>
        private bool CheckDuplicateClientCode(string vClientCode)
        {
            bool retValue = false;
            try
            {
                if (_ListCustodian != null && _ListCustodian.Where(x => x.cClientcode == vClientCode).ToList().Count > 1)
                    retValue = true;
            }
            catch (Exception ex)
            {
                MyMessageHelper.ShowError(ex);
            }
            return retValue;
        }

        /// <summary>
        /// Only brDematStock2726 has an exchange combo to fill.
        /// </summary>
        private void GetExchangeList()
        {
            if (OptionTyp == "brDematStock2726")
            {
                IsLoading = true;
                if (_DayToDayProxy == null)
                    _DayToDayProxy = ServiceFactory.CreateDayToDayClient();

                _DayToDayProxy.GetExchangeListCompleted += new EventHandler<FenraTo.MasterProxy.GetExchangeListCompletedEventArgs>(_DayToDayProxy_GetExchangeListCompleted);
                _DayToDayProxy.GetExchangeListAsync("", OptionTyp);
            }
        }

        /// <summary>
        /// Category choices for the brDematStock2726 category column. Other options get null, which
        /// leaves that combo empty.
        /// </summary>
        private List<ComboBoxData> GetOffer4SaleCategory()
        {
            List<ComboBoxData> _List = null;

            if (OptionTyp == "brDematStock2726")
            {
                _List = new List<ComboBoxData>();

                _List.Add(new ComboBoxData() { DisplayMember = "NII" });
                _List.Add(new ComboBoxData() { DisplayMember = "RI" });
                _List.Add(new ComboBoxData() { DisplayMember = "RIC" });
            }
            return _List;
        }

        /// <summary>
        /// Applies grid editability and toolbar state in one place. addEditSettings installs combo
        /// editors: the category list, plus DP code and DP ID from vComboSource for options other
        /// than brDematStock2710. allowEditing unlocks category, pickup and bid rate, and
        /// isStatusVisible shows the status column. Columns are looked up by field name and skipped
        /// when the current layout lacks them.
        /// </summary>
        private void EnableGridRows(bool addEditSettings, bool allowEditing, bool isStatusVisible, object vComboSource = null)
        {
            if (addEditSettings)
            {
                if (gridClientSpanMargin.Columns["cCategory"] != null)
                {
                    ComboBoxEditSettings rsEditor = new ComboBoxEditSettings();
                    // Value and display both use DisplayMember, so the stored category is the text
                    // shown.
                    rsEditor.ValueMember = rsEditor.DisplayMember = "DisplayMember";
                    rsEditor.ItemsSource = GetOffer4SaleCategory();
                    gridClientSpanMargin.Columns["cCategory"].EditSettings = rsEditor;
                }
            }

            if (gridClientSpanMargin.Columns["cStatus"] != null)
                gridClientSpanMargin.Columns["cStatus"].Visible = isStatusVisible;
           
            if (gridClientSpanMargin.Columns["cCategory"] != null)
                gridClientSpanMargin.Columns["cCategory"].AllowEditing = allowEditing ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False;

            if (gridClientSpanMargin.Columns["nStkpickup"] != null)
                gridClientSpanMargin.Columns["nStkpickup"].AllowEditing = allowEditing ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False;

            if (gridClientSpanMargin.Columns["nBidRate"] != null)
                gridClientSpanMargin.Columns["nBidRate"].AllowEditing = allowEditing ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False;

            if (addEditSettings && gridClientSpanMargin.Columns["cDpcode"] != null && OptionTyp != "brDematStock2710")
            {
                ComboBoxEditSettings cbxDpCode = new ComboBoxEditSettings();
                cbxDpCode.ValueMember = cbxDpCode.DisplayMember = "DisplayMember";
                cbxDpCode.ItemsSource = vComboSource;
                gridClientSpanMargin.Columns["cDpcode"].EditSettings = cbxDpCode;
                gridClientSpanMargin.Columns["cDpcode"].AllowEditing = allowEditing ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False;
            }

            if (addEditSettings && gridClientSpanMargin.Columns["cDpid"] != null && OptionTyp != "brDematStock2710")
            {
                ComboBoxEditSettings cbxDPId = new ComboBoxEditSettings();
                // DP ID stores and shows CValueMember, while the DP code combo above uses
                // DisplayMember from the same source.
                cbxDPId.ValueMember = cbxDPId.DisplayMember = "CValueMember";
                cbxDPId.ItemsSource = vComboSource;
                gridClientSpanMargin.Columns["cDpid"].EditSettings = cbxDPId;
                gridClientSpanMargin.Columns["cDpid"].AllowEditing = allowEditing ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False;
            }

            // When editing is allowed, Save for brDematStock2710, brDematStock2752 and
            // brDematStock2726 also needs the role right in lOptionEnable. When editing is not
            // allowed, Save is simply disabled.
            if (navCrud.ShowSave)
            {
                if (allowEditing)
                    navCrud.EnableButton(ButtonType.Save, (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2752" || OptionTyp == "brDematStock2726") ? lOptionEnable : allowEditing);
                else
                    navCrud.EnableButton(ButtonType.Save, allowEditing);
            }

            // brDematStock2726 ties Export to editability. brDematStock2710 needs the role right
            // for Import as well. Excel follows editability.
            if (OptionTyp == "brDematStock2726")
                navCrud.EnableButton(ButtonType.Export, allowEditing);
            else if (navCrud.ShowImport)
            {
                if (allowEditing)
                    navCrud.EnableButton(ButtonType.Import, OptionTyp == "brDematStock2710" ? lOptionEnable : allowEditing);
                else
                    navCrud.EnableButton(ButtonType.Import, allowEditing);
            }

            navCrud.EnableButton(ButtonType.Excel, allowEditing);
        }

        /// <summary>
        /// Creates the account search window once, with its handlers and column layout, and shows
        /// it modally each time. Its grid starts empty; choosing a radio button sends the filtered
        /// client request that fills it.
        /// </summary>
        private void InitializeClientSearch()
        {
            if (_ClientSearch == null)
            {
                _ClientSearch = new LDSearchWindow();
                _ClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(_ClientSearch_SearchDone);
                _ClientSearch.RadioButtonChecked += new EventHandler(_ClientSearch_RadioButtonChecked);
                _ClientSearch.Columns.Clear();
                _ClientSearch.Title = "Account Search";
                
                string ColumnHeader = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                string ColumnName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                string ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                string ColumnWidth = "100|250|100|120|100|100|100|100";
                string ColumnDataType = "C|C|C|C|C|C|C|C";
                string ColumnSummary = "N|N|N|N|N|N|N|N|N";
                SearchBox control = new SearchBox();
                control.Generate(ColumnHeader, ColumnName, ColumnVisible, ColumnWidth, ColumnDataType, ColumnSummary, _ClientSearch.GridControl, "", false, "", "");
                control = null;                    
            }
            _ClientSearch.ShowDialog();
        }

        /// <summary>
        /// Drops incomplete rows added on screen: for brDematStock2726, those without a client
        /// code; for brDematStock2752, those without a client code or with zero or negative pickup.
        /// It loops over a copy so the live list can be changed during the loop, and it refreshes
        /// the grid only when something was removed.
        /// </summary>
        private void RemoveInvalidRows()
        {
            var _list = gridClientSpanMargin.ItemsSource as List<modCstdlTrdPOAReq>;
            List<modCstdlTrdPOAReq> _oldlist = new List<modCstdlTrdPOAReq>(_list);
            if (_oldlist != null && _oldlist.Count > 0)
            {
                foreach (modCstdlTrdPOAReq info in _oldlist)
                {
                    if (OptionTyp == "brDematStock2726")
                    {
                        if (!info.IsExitingRecord)
                        {
                            if (string.IsNullOrWhiteSpace(info.cClientcode))
                                _list.Remove(info);
                        }
                    }
                    else if (OptionTyp == "brDematStock2752")
                    {
                        if (!info.IsExitingRecord)
                        {
                            if (string.IsNullOrWhiteSpace(info.cClientcode) || info.nStkpickup <= 0)
                                _list.Remove(info);
                        }
                    }
                }
            }

            if (_list.Count != _oldlist.Count)
                gridClientSpanMargin.RefreshData();
        }

        /// <summary>
        /// Manages the brDematStock2752 leClientCode editor in three modes. IsDispose detaches its
        /// handlers and removes its button. A non-blank vSelectedItem is written to Text and stored
        /// in Tag. Otherwise the stored item is returned. The result is null in the first two modes
        /// and whenever the editor does not exist.
        /// </summary>
        private getClientlisttable GetSetAllClient(bool IsDispose, getClientlisttable vSelectedItem)
        {
            getClientlisttable retValue = null;
            var vLoc = MyExtendedMethods.FindControlByType<ButtonEdit>(this, "leClientCode");

            if (vLoc != null)
            {
                if (IsDispose)
                {
                    vLoc.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(mButtonEdit_Validate);
                    vLoc.Text = null;
                    var mButtonInfo = vLoc.Buttons[0] as DevExpress.Xpf.Editors.ButtonInfo;
                    if (mButtonInfo != null)
                    {
                        mButtonInfo.Click -= new RoutedEventHandler(mButtonInfo_Click);
                        mButtonInfo = null;
                        vLoc.Buttons.Clear();
                    }
                    vLoc = null;
                }
                else
                {
                    if (vSelectedItem != null && !string.IsNullOrWhiteSpace(vSelectedItem.OOWNCODE))
                    {
                        vLoc.Text = (vSelectedItem as getClientlisttable).OOWNCODE;
                        vLoc.Tag = vSelectedItem;
                    }
                    else
                        retValue = vLoc.Tag as getClientlisttable;
                }
            }
            return retValue;
        }

        /// <summary>
        /// Requests the client's ledger balance and DP details, but only after a Refresh and only
        /// when the code differs from the last one checked. The cached balance is zeroed until the
        /// reply arrives.
        /// </summary>
        private void CheckLedgerBalance(string cClientCode)
        {
            if (!string.IsNullOrWhiteSpace(cClientCode) && IsRefreshed)
            {
                if (lcClientCode != cClientCode)
                {
                    lcClientCode = cClientCode;
                    _LedgerBalance = 0.0;
                    IsLoading = true;
                    if (_DayToDayProxy == null)
                        _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                    _DayToDayProxy.CheckLedgerBalanceCompleted += new EventHandler<CheckLedgerBalanceCompletedEventArgs>(_DayToDayProxy_CheckLedgerBalanceCompleted);
                    _DayToDayProxy.CheckLedgerBalanceAsync(cClientCode, OnlyLedgerBalance, OptionTyp, cClientCode);
                }
            }
        }

        /// <summary>
        /// Asks for the user's right on the option's role key; the callback stores the answer in
        /// lOptionEnable.
        /// </summary>
        private void CheckRole()
        {
            if (objqwery == null)
                objqwery = ServiceFactory.CreateQuanevoDataClient();

            objqwery.GetRolesDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.GetRolesDetailsCompletedEventArgs>(objqwery_GetRolesDetailsCompleted);
            objqwery.GetRolesDetailsAsync(OptionTyp == "brDematStock2710" ? "CUSTTRADEPOAREQ" : OptionTyp == "brDematStock2752" ? "CUSTTRADENONPOAREQ" : OptionTyp == "brDematStock2726" ? "OFFERFORSALES" : "","","");
        }
        #endregion DayToDayClass
        #endregion ...SpecMethods...

        #region ...Events...

        /// <summary>
        /// Turns a radio button into a client filter. "All" sends no filter. "0-9" selects names
        /// whose first character code lies outside 65 to 90, that is outside capital A to Z. A
        /// letter selects names starting with it, with quotes doubled. Refresh and Confirm do
        /// nothing here. The reply comes back with the ClientSearch user state and fills the search
        /// grid.
        /// </summary>
        void _ClientSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string FilterString = string.Empty;
                string radiobtnText = ((ContentControl)sender).Content.ToString();
                if (!(radiobtnText == "Refresh" || radiobtnText == "Confirm"))
                {
                    if (radiobtnText == "All")
                        FilterString = string.Empty;
                    else if (radiobtnText == "0-9")
                        FilterString = "And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)";
                    else
                        FilterString = "And Ldfibs.Fibsacct like '" + radiobtnText.Replace("'", "''") + "%' ";

                    getClientDet("", OnlyLedgerBalance, "ClientSearch", FilterString);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Applies the chosen account. brDematStock2752 treats it as the client for the whole grid:
        /// if rows exist it asks whether to discard them, and answering No leaves the window open;
        /// it then stores the client in the editor and requests its balance. Other options put the
        /// code on the current row and, unless it is a duplicate, request the client details with
        /// the focused row handle as the row index for the callback.
        /// </summary>
        void _ClientSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (_ClientSearch.GridControl.IsValidRowHandle(_ClientSearch.TableView.FocusedRowHandle))
                    {
                        getClientlisttable SelectedValue = _ClientSearch.GridControl.SelectedItem as getClientlisttable;
                        if (OptionTyp == "brDematStock2752" && SelectedValue != null)
                        {
                            if (_ListCustodian != null)
                            {
                                AppControls.ErrorWindow.Result clear = MessageHelper.Show("Would you like clear Existing Data ?", "Message", MsgBoxBtnType.YesNo);
                                if (clear == AppControls.ErrorWindow.Result.Yes)
                                    _ListCustodian = null;
                                else
                                    return;
                            }

                            GetSetAllClient(false, SelectedValue);
                            CheckLedgerBalance(SelectedValue.OOWNCODE);
                            
                        }
                        else if (_ListCustodian != null && SelectedValue != null)
                        {
                            modCstdlTrdPOAReq objcls = gridClientSpanMargin.CurrentItem as modCstdlTrdPOAReq;
                            objcls.cClientcode = SelectedValue.OOWNCODE;
                            if (!CheckDuplicateClientCode(SelectedValue.OOWNCODE))
                            {
                                gridClientSpanMargin.CurrentColumn = gridClientSpanMargin.Columns["cClientcode"];
                                string intFocusRow = System.Convert.ToString(dgvClientSpanMargin.FocusedRowHandle);
                                getClientDet(SelectedValue.OOWNCODE, OnlyLedgerBalance, intFocusRow, "");
                            }
                            else
                            {
                                // A duplicate is reported, and the code on the row is cleared.
                                MessageHelper.Show(objcls.cClientcode + " Client code is Already present in Current List.");
                                objcls.cClientcode = "";
                            }
                        }
                        _ClientSearch.Hide();
                    }
                    else
                        _ClientSearch.Hide();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            // Context-menu add and delete act only in brDematStock2726 and brDematStock2752.
            if (OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752")
                CreateRow();
        }

        void DeleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            try
            {
                if (OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752")
                {
                    // Focus first moves to the right-clicked row, so DeleteRow removes that row
                    // rather than the previously focused one.
                    GridCellMenuInfo gridMenuInfo = (dgvClientSpanMargin.GridMenu.MenuInfo as GridCellMenuInfo);
                    if (gridMenuInfo != null && (gridMenuInfo.Row != null))
                        dgvClientSpanMargin.FocusedRowHandle = gridMenuInfo.Row.RowHandle.Value;
                    DeleteRow();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Steers editing by row state. In brDematStock2710, only PENDING rows with stock keep
        /// pickup in the tab order; on other rows, focus moves to the next row (or the previous one
        /// on the last row) and the event is marked handled. In brDematStock2726 and
        /// brDematStock2752, rows from the server are stepped over the same way. Exceptions are
        /// discarded.
        /// </summary>
        void dgvClientSpanMargin_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            modCstdlTrdPOAReq info = gridClientSpanMargin.CurrentItem as modCstdlTrdPOAReq;
            try
            {
                if (info != null)
                {
                    if (OptionTyp == "brDematStock2710")
                    {
                        if (info.cStatus == "PENDING" && info.nStkavailable > 0)
                            gridClientSpanMargin.Columns["nStkpickup"].TabStop = true;
                        else
                        {
                            gridClientSpanMargin.Columns["nStkpickup"].TabStop = false;
                            if (gridClientSpanMargin.View.FocusedRowHandle == gridClientSpanMargin.VisibleRowCount - 1)
                                gridClientSpanMargin.View.MovePrevRow();
                            else
                                gridClientSpanMargin.View.MoveNextRow();

                            e.Handled = true;
                        }
                    }
                    else if (OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752")
                    {
                        if (info.IsExitingRecord)
                        {
                            gridClientSpanMargin.Columns["cClientcode"].TabStop = false;
                            if (gridClientSpanMargin.View.FocusedRowHandle == gridClientSpanMargin.VisibleRowCount - 1)
                                gridClientSpanMargin.View.MovePrevRow();
                            else
                                gridClientSpanMargin.View.MoveNextRow();
                        }
                        else
                            gridClientSpanMargin.Columns["nStkpickup"].TabStop = true;

                        e.Handled = true;                        
                    }
                }
            }
            catch (Exception)
            { }
        }

        /// <summary>
        /// Reacts to edited cells. The handler detaches itself while it changes row values and
        /// reattaches at the end, so its own writes do not start another pass.
        /// </summary>
        void dgvClientSpanMargin_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            modCstdlTrdPOAReq info = gridClientSpanMargin.CurrentItem as modCstdlTrdPOAReq;
            if (info != null)
            {
                dgvClientSpanMargin.CellValueChanged -= new CellValueChangedEventHandler(dgvClientSpanMargin_CellValueChanged);
                
                // brDematStock2710: a pickup above nMaxqtyallowed is reset to 0 with a message,
                // and a pickup on a row that is not PENDING is reset to 0. A new client code
                // requests that client's details, keyed by the row's RowId.
                if (OptionTyp == "brDematStock2710")
                {
                    if (e.Column.FieldName == "nStkpickup")
                    {
                        if (info.nStkpickup > info.nMaxqtyallowed)
                        {
                            info.nStkpickup = 0;
                            MessageHelper.Show("Entered Stock is greater than Max Qry Available Stock", "Message", true, gridClientSpanMargin, gridClientSpanMargin.Columns["nStkpickup"]);
                        }
                        else if (info.cStatus != "PENDING")
                            info.nStkpickup = 0;

                    }
                    else if (e.Column.FieldName == "cClientcode" && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
                    {
                        getClientDet(e.Value.ToString(), OnlyLedgerBalance, info.RowId.ToString()," ");
                    }
                }
                else if (OptionTyp == "brDematStock2726")
                {
                    getClientlisttable objStkInfo = null;
                    if (leAccCode.SelectedItem != null)
                        objStkInfo = leAccCode.SelectedItem as getClientlisttable;

                    // brDematStock2726: a new client code that is not a duplicate also fills a
                    // missing scrip code from the selected company, then requests the client
                    // details for that row handle.
                    if (e.Column.FieldName == "cClientcode" && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
                    {
                        if (!CheckDuplicateClientCode(info.cClientcode))
                        {
                            if (string.IsNullOrWhiteSpace(info.cScripcode) && objStkInfo != null)
                                info.cScripcode = objStkInfo.OOWNCODE;

                            getClientDet(info.cClientcode, OnlyLedgerBalance, Convert.ToString(e.RowHandle), " ");
                        }
                        else
                            MessageHelper.Show(info.cClientcode + " Client code is Already present in Current List.");
                    }
                    else if (e.Column.FieldName == "cCategory")
                    {
                        if (string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
                            MessageHelper.Show("Invalid Category Selection !!!", "Message", true, gridClientSpanMargin, gridClientSpanMargin.Columns["cCategory"]);
                        else if (objStkInfo != null)
                        {
                            // Changing the category resets the bid rate: the purchase rate for RI,
                            // the cut-off rate otherwise.
                            if (info.cCategory == "RI")
                                info.nBidRate = objStkInfo.nPurchaseRate;
                            else
                                info.nBidRate = objStkInfo.nCutOffRate;
                        }
                    }
                    else if (e.Column.FieldName == "nStkpickup" && Convert.ToDouble(e.Value) > 0)
                    {
                        double lcStkVal = 0.0;
                        // When both a balance and a bid rate are known, non-RI rows compare
                        // cut-off rate × pickup with the absolute balance. RI rows compare pickup
                        // × bid rate with the balance capped at 200000 and store the value when it
                        // passes. Example: 500 at 300 gives 150000; against a balance of -180000
                        // the limit is 180000, so the pickup stays and nStockValue becomes 150000.
                        if (info.nLedgerBalance != 0 && info.nBidRate > 0)
                        {   
                            if (info.cCategory != "RI")
                            {
                                double lcCrRate = 0.0;
                                if (objStkInfo != null)
                                    lcCrRate = objStkInfo.nCutOffRate;

                                lcStkVal = info.nStkpickup * lcCrRate;

                                if (lcStkVal > Math.Abs(info.nLedgerBalance))
                                {
                                    MessageHelper.Show("Enter Stock value is greater than Ledger Balance", "Message", true, gridClientSpanMargin, gridClientSpanMargin.Columns["nStkpickup"]);
                                    info.nStkpickup = 0;
                                }
                            }
                            else if (info.cCategory == "RI")
                            {
                                lcStkVal = info.nStkpickup * info.nBidRate;
                                double _lcLBalance = Math.Abs(info.nLedgerBalance) > 200000 ? 200000 : Math.Abs(info.nLedgerBalance);

                                if (lcStkVal > _lcLBalance)
                                {
                                    MessageHelper.Show("Enter Stock value is greater than Specified Limit.", "Message", true, gridClientSpanMargin, gridClientSpanMargin.Columns["nStkpickup"]);
                                    info.nStkpickup = 0;
                                    info.nStockValue = 0;
                                }
                                else
                                    info.nStockValue = lcStkVal;
                            }
                        }
                        else if (objStkInfo.cOnlyLedgerBalance == "N")
                        {
                            // Without a balance or bid rate, a company that is not ledger-only
                            // still accepts RI pickups worth up to 200000.
                            if (info.cCategory == "RI")
                            {
                                lcStkVal = info.nStkpickup * info.nBidRate;
                                if (lcStkVal > 200000)
                                {
                                    MessageHelper.Show("Enter Stock value is greater than 200000", "Message", true, gridClientSpanMargin, gridClientSpanMargin.Columns["nStkpickup"]);
                                    info.nStkpickup = 0;
                                    info.nStockValue = 0;
                                }
                                else
                                    info.nStockValue = lcStkVal;
                            }
                        }
                        else
                        {
                            // Otherwise the pickup and its value are cleared.
                            info.nStkpickup = 0;
                            info.nStockValue = 0;
                        }
                    }
                    else if (e.Column.FieldName == "nBidRate")
                    {
                        // A bid rate must not go below the category floor: the purchase rate for
                        // RI, the cut-off rate otherwise. A zero or lower rate is replaced by the
                        // floor, with a message.
                        double lcRate = 0.0;

                        if (info.cCategory == "RI")
                            lcRate = objStkInfo.nPurchaseRate;
                        else
                            lcRate = objStkInfo.nCutOffRate;

                        if (Convert.ToDouble(e.Value) != 0)
                        {
                            if (Convert.ToDouble(e.Value) < lcRate)
                            {
                                MessageHelper.Show("Enter BID Rate Should be greater than or Equal To Buy Back Rate.", "Message", true, gridClientSpanMargin, gridClientSpanMargin.Columns["nBidRate"]);
                                info.nBidRate = lcRate;
                            }
                            else if (System.Math.Abs(info.nLedgerBalance) > 0)
                            {
                                // A valid rate recalculates pickup as the absolute balance divided
                                // by the rate, rounded to a whole number with Math.Round's default
                                // to-even rounding. Example: a balance of 100000 at rate 300 gives
                                // 333.33, so pickup becomes 333.
                                var lcStkPickup = Math.Round(System.Math.Abs(info.nLedgerBalance) / Convert.ToDouble(e.Value), 0);
                                info.nStkpickup = lcStkPickup;
                            }
                        }
                        else
                        {
                            MessageHelper.Show("Enter BID Rate Should be greater than or Equal To Buy Back Rate.", "Message", true, gridClientSpanMargin, gridClientSpanMargin.Columns["nBidRate"]);
                            info.nBidRate = lcRate;
                        }
                    }
                }
                else if (OptionTyp == "brDematStock2752")
                {
                    // brDematStock2752: choosing a DP copies the cached ledger balance onto the
                    // row.
                    if (e.Column.FieldName == "cDpid" || e.Column.FieldName == "cDpcode")
                        info.nLedgerBalance = _LedgerBalance;
                    else if (e.Column.FieldName == "nStkpickup")
                    {
                        if (Convert.ToDouble(e.Value) > 0)
                        {
                            getClientlisttable objStkInfo = null;
                            if (leAccCode.SelectedItem != null)
                                objStkInfo = leAccCode.SelectedItem as getClientlisttable;

                            double lcLedgerBalance = 0;
                            double lcPurchaseRate = 0;
                            double lcStkVal = 0;
                            double lcHairCut = 0;

                            if (objStkInfo != null)
                            {
                                lcPurchaseRate = objStkInfo.nPurchaseRate;
                                lcHairCut = objStkInfo.nBlockPercentage;
                            }
                            // Blocked amount = pickup × purchase rate × block percentage / 100. If
                            // it exceeds the absolute row balance, pickup is cut back, unrounded,
                            // to |balance| × 100 / (block × rate), and the stock value is zeroed.
                            // Example: 100 at 500 with a 20% block gives 10000; a balance of 8000
                            // cuts pickup to 800000 / 10000 = 80. A zero rate or block makes the
                            // blocked amount 0, so the cut-back never runs with a zero divisor.
                            lcStkVal = info.nStkpickup * lcPurchaseRate;
                            lcLedgerBalance = (lcStkVal * lcHairCut) / 100;
                            if (lcLedgerBalance > Math.Abs(info.nLedgerBalance))
                            {
                                MessageHelper.Show("Enter Stock value is greater than Ledger Balance", "Message", true, gridClientSpanMargin, gridClientSpanMargin.Columns["nStkpickup"]);
                                lcStkVal = (Math.Abs(info.nLedgerBalance) * 100) / (lcHairCut * lcPurchaseRate);
                                info.nStkpickup = lcStkVal;
                                info.nStockValue = 0;
                            }
                            else
                            {
                                info.nStockValue = lcLedgerBalance;
                            }
                        }
                        else
                        {
                            info.nStockValue = 0;
                        }
                    }
                }

                
                dgvClientSpanMargin.CellValueChanged += new CellValueChangedEventHandler(dgvClientSpanMargin_CellValueChanged);
            }
        }

        /// <summary>
        /// Keeps the tab order and row growth in step with the current cell. In brDematStock2710,
        /// pickup is a tab stop only on PENDING rows with stock, and status stays locked.
        /// </summary>
        void gridClientSpanMargin_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            modCstdlTrdPOAReq info = gridClientSpanMargin.CurrentItem as modCstdlTrdPOAReq;
            if (info != null)
            {
                if (OptionTyp == "brDematStock2710")
                {
                    if (info.cStatus == "PENDING" && info.nStkavailable > 0)
                        gridClientSpanMargin.Columns["nStkpickup"].TabStop = true;
                    else
                        gridClientSpanMargin.Columns["nStkpickup"].TabStop = false;
                    gridClientSpanMargin.Columns["cStatus"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (OptionTyp == "brDematStock2726")
                {
                    // Moving into nStockValue adds the next blank row once the current row has a
                    // client code. brDematStock2726 also requires a new row with a scrip code;
                    // brDematStock2752 requires a positive pickup.
                    if (e.NewColumn != null && e.NewColumn.FieldName == "nStockValue")
                    {
                        if (!string.IsNullOrWhiteSpace(info.cClientcode) && !info.IsExitingRecord && !string.IsNullOrWhiteSpace(info.cScripcode))
                            CreateRow();
                    }
                }
                else if (OptionTyp == "brDematStock2752")
                {
                    if (e.NewColumn != null && e.NewColumn.FieldName == "nStockValue")
                    {
                        if (!string.IsNullOrWhiteSpace(info.cClientcode)  && info.nStkpickup > 0)
                            CreateRow();
                    }
                }
            }

        }

        void dtTransaction_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // A changed, non-empty transaction date becomes the span date and reloads the company
            // list for it.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging)
            {
                if (!string.IsNullOrWhiteSpace(dtTransaction.DisplayText))
                {
                    if (dtTransaction.DateTime != null)
                    {
                        ldSpanDate = dtTransaction.DateTime;
                        GetCompanyList();
                    }
                }
            }
        }

        /// <summary>
        /// AccountWise resolves the typed code through getClientDet. Others looks it up by
        /// Company.Oowncode with quotes doubled and no user state, so the reply is handled as a
        /// client list.
        /// </summary>
        void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (FormType == FormTypeName.AccountWise)
            {
                if (!string.IsNullOrEmpty(ctxtAccCode.Text))
                {
                    getClientDet(ctxtAccCode.Text, OnlyLedgerBalance, "", " ");
                }
            }
            else if (FormType == FormTypeName.Others)
            {
                IsLoading = true;
                string vExchangeOperation = string.Empty;
                string lcAccCode = ctxtAccCode.Text == null ? null : ctxtAccCode.Text.Replace("'", "''");
                objqwery = ServiceFactory.CreateQuanevoDataClient();
                objqwery.getClientSpanClientListCompleted += new EventHandler<getClientSpanClientListCompletedEventArgs>(objqwery_getClientSpanClientListCompleted);
                objqwery.getClientSpanClientListAsync(objClientSpanMarginCriteria.ClientAngleSelection, " and Company.Oowncode='" + lcAccCode + "'", string.Empty, string.Empty, GetExchangeCode(false, null, out vExchangeOperation), false, null);
            }                
        }

        void objSendMailForm_ClickedOK(object sender, BasicButtonArgs e)
        {
            MessageHelper.Show("E-Mail Sent Successfully.", "E-Mail Sent", leAccCode);
        }

        private void leAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            CheckEnteredCode();
            
        }

        /// <summary>
        /// The pager value is matched against RECORDNUMBER to pick and load a client.
        /// </summary>
        private void navCrud_PagerIndexChanged(object sender, int e)
        {
            SetControlAccCounter(e);
        }

        /// <summary>
        /// A code typed into the brDematStock2752 editor is recorded and its balance and DP details
        /// are requested directly, without the refresh and repeat checks that CheckLedgerBalance
        /// applies.
        /// </summary>
        void mButtonEdit_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
            {
                lcClientCode = Convert.ToString(e.Value);
                IsLoading = true;
                if (_DayToDayProxy == null)
                    _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                _DayToDayProxy.CheckLedgerBalanceCompleted += new EventHandler<CheckLedgerBalanceCompletedEventArgs>(_DayToDayProxy_CheckLedgerBalanceCompleted);
                _DayToDayProxy.CheckLedgerBalanceAsync(lcClientCode, OnlyLedgerBalance, OptionTyp, lcClientCode);
            }
        }

        void mButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            InitializeClientSearch();
        }

        /// <summary>
        /// Shared callback for the client list requests. The option, the type the reply
        /// deserializes into and the user state together decide what the reply means.
        /// </summary>
        void objqwery_getClientSpanClientListCompleted(object sender, getClientSpanClientListCompletedEventArgs e)
        {
            // Detaches first, so a later subscription on the same client does not call this
            // handler twice.
            objqwery.getClientSpanClientListCompleted -= new EventHandler<getClientSpanClientListCompletedEventArgs>(objqwery_getClientSpanClientListCompleted);
            listClients = new List<getClientlisttable>();
            IsLoading = false;
            List<PersonalBalGrid> _ListLedgerBalance = new List<PersonalBalGrid>();
            double nRate = 0.0;
            int iRow = 0;
            // Request options, reply read as client rows: with the ClientSearch state it fills the
            // search window; with a non-negative row index it writes the client name and the
            // selected company's purchase rate into that _ListCustodian row.
            if ((OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752") && DeCompressor.ErrorHandle(e.Error, "", gridClientSpanMargin, "") && DeCompressor.Execute(e.Result, out listClients))
            {
                if (Convert.ToString(e.UserState) == "ClientSearch")
                {
                    if (_ClientSearch != null)
                        _ClientSearch.ItemsSource = listClients;
                }
                else if (e.UserState != null && Convert.ToInt32(e.UserState) >= 0 && listClients != null && listClients.Count > 0)
                {
                    nRate = leAccCode.SelectedItem != null ? (leAccCode.SelectedItem as getClientlisttable).nPurchaseRate : 0.00;
                    iRow = System.Convert.ToInt32(e.UserState);
                    _ListCustodian[iRow].cScripname = listClients[0].FIBSACCT;
                    _ListCustodian[iRow].nLedgerBalance = Convert.ToDouble(cboLedBal.Text == "Ledger Balance" ? 0 : 0);
                    _ListCustodian[iRow].nBidRate = nRate;
                    dgvClientSpanMargin.CommitEditing();
                }
            }
            else if ((OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752") && DeCompressor.ErrorHandle(e.Error, "", gridClientSpanMargin, "") && DeCompressor.Execute(e.Result, out _ListLedgerBalance))
            {
                // If the reply deserializes as balance rows instead, the indexed row gets its name
                // from Str2 and its balance from Dbl1 when cboLedBal reads "Ledger Balance" (Dbl2
                // otherwise), plus the purchase rate.
                if (e.UserState != null)
                {
                    nRate = leAccCode.SelectedItem != null ? (leAccCode.SelectedItem as getClientlisttable).nPurchaseRate : 0.00;
                    iRow = System.Convert.ToInt32(e.UserState);
                    _ListCustodian[iRow].cScripname = _ListLedgerBalance[0].Str2;
                    _ListCustodian[iRow].nLedgerBalance = Convert.ToDouble(cboLedBal.Text == "Ledger Balance" ? _ListLedgerBalance[0].Dbl1 : _ListLedgerBalance[0].Dbl2);
                    _ListCustodian[iRow].nBidRate = nRate;
                    dgvClientSpanMargin.CommitEditing();
                }
            }
            else if (OptionTyp != "brDematStock2726" && DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out listClients))
            {
                // Span margin modes: after OK, the list feeds the lookup and the pager count, and
                // zoom mode refreshes at once. Otherwise, a pending print opens the print window;
                // if none is pending, record 1 is loaded.
                if (IsOkClick)
                {
                    leAccCode.ItemsSource = listClients;
                    navCrud.TotalCount = listClients.Count;
                    leAccCode.IsEnabled = true;

                    if (FormType == FormTypeName.ZoomClientWise)
                    {
                        navCrudOK.EnableButton(ButtonType.Ok, false);
                        dtTransaction.IsEnabled = false;

                        objClientSpanMarginCriteria.OOWNCODE = lcClientCode;
                        objClientSpanMarginCriteria.FIBSACCT = lcClientName;
                        leAccCode.IsEnabled = false;
                        leAccCode.Visibility = System.Windows.Visibility.Collapsed;
                        ctxtAccCode.Visibility = System.Windows.Visibility.Visible;
                        ctxtAccCode.Text = lcClientCode;
                        txtAccName.Text = lcClientName;
                        RefreshClick();
                    }
                }
                else
                {
                    if (IsPrintClick == false)
                    {
                        SetControlAccCounter(1);
                    }
                    else
                    {
                        ShowPrintWindow();
                    }
                }
            }
            else
            {
                // No usable reply: span modes clear the client and return focus to the date, while
                // brDematStock2726 clears the client code of the row named by the user state.
                Control con = null;
                if (OptionTyp != "brDematStock2726")
                {
                    ClearClient();
                    con = dtTransaction;
                }
                else
                {
                    con = gridClientSpanMargin;
                    if (int.TryParse(Convert.ToString(e.UserState), out iRow))
                        _ListCustodian[iRow].cClientcode = string.Empty;
                }
                MessageHelper.Show("No record found for selected criteria.", "No Record", con);
            }
        }

        /// <summary>
        /// Shows the span margin rows. The "SpanMarginZoom" option leaves only Excel and mail
        /// enabled and keeps OK off; other options enable the data buttons.
        /// </summary>
        void objqwery_getClientSpanMarginCompleted(object sender, getClientSpanMarginCompletedEventArgs e)
        {
            objqwery.getClientSpanMarginCompleted -= new EventHandler<getClientSpanMarginCompletedEventArgs>(objqwery_getClientSpanMarginCompleted);
            listClientSpanMargin = new List<ClientSpanMarginEntity>();
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out listClientSpanMargin))
            {
                if (OptionTyp != null && OptionTyp.Equals("SpanMarginZoom"))
                {
                    EnableButtons(false);
                    navCrud.EnableButton(ButtonType.Excel, true);
                    navCrud.EnableButton(ButtonType.SendMail, true);
                    navCrudOK.EnableButton(ButtonType.Ok, false);
                }
                else
                {
                    EnableButtons(true);
                }
            }

            // A browse opens the rows in a new tab and clears IsBrowseClick; otherwise the rows go
            // to the main grid.
            if (IsBrowseClick)
            {
                AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = listClientSpanMargin;
                IsBrowseClick = false;
                mSearchBox.GridControl.Focus();
            }            
            else
                gridClientSpanMargin.ItemsSource = listClientSpanMargin;

            if (FormType == FormTypeName.ZoomClientWise)
                navCrud.EnableButton(ButtonType.Search, false);
        }

        /// <summary>
        /// Builds the email for the exported report. The result is the attachment path, and the
        /// category and subject follow the form type. The mail dialog opens modally.
        /// </summary>
        void objReport_ExportSpanMarginRptCompleted(object sender, ExportSpanMarginRptCompletedEventArgs e)
        {
            objReport.ExportSpanMarginRptCompleted -= new EventHandler<ExportSpanMarginRptCompletedEventArgs>(objReport_ExportSpanMarginRptCompleted);
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    EmailParameter objEmailParamInfo = new EmailParameter();
                    objEmailParamInfo.AttachmentPath = e.Result;

                    if (FormType == FormTypeName.AccountWise | FormType == FormTypeName.ZoomClientWise)
                    {
                        objEmailParamInfo.Category = "CLSPAN";
                        objEmailParamInfo.Subject = string.Format("SPAN MARGIN BREAKUP FOR CLIENT : {0} ", objClientSpanMarginCriteria.OOWNCODE);
                    }
                    else if (FormType == FormTypeName.Others)
                    {
                        objEmailParamInfo.Category = "SCSPAN";
                        objEmailParamInfo.Subject = string.Format("SPAN MARGIN BREAKUP FOR SCRIP : {0} ", objClientSpanMarginCriteria.OOWNCODE);
                    }

                    // Recipients come from the client in listClients whose code matches; empty
                    // addresses are passed as null.
                    var objclient = listClients != null ? listClients.Where(p => p.OOWNCODE.Equals(objClientSpanMarginCriteria.OOWNCODE)).FirstOrDefault() : null;
                    if (objclient != null)
                    {
                        objEmailParamInfo.ToAddress = objclient.TOMailAddress != string.Empty ? objclient.TOMailAddress : null;
                        objEmailParamInfo.CcAddress = objclient.CCMailAddress != string.Empty ? objclient.CCMailAddress : null;
                        objEmailParamInfo.BccAddress = objclient.BCCMailAddress != string.Empty ? objclient.BCCMailAddress : null;
                    }

                    BaseDXWindow Form = new BaseDXWindow() { KeepPosition = false, VerticalAlignment = System.Windows.VerticalAlignment.Center, HorizontalAlignment = System.Windows.HorizontalAlignment.Center, Title = "Send Email" };

                    objEmailParamInfo.ClientCode = objClientSpanMarginCriteria.OOWNCODE;
                    objEmailParamInfo.ReportCode = "RPT-000030";
                    objEmailParamInfo.TransactionDate = dtTransaction.DateTime;
                    Common.SendEmailOptions objSendMailForm = new Common.SendEmailOptions(objEmailParamInfo, Form);
                    Form.Content = objSendMailForm;
                    Form.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the loaded POA rows. If loading fails, the grid gets one blank row instead, unless
        /// the error message mentions the scrip's cut-off time. Editing is then opened in both
        /// cases.
        /// </summary>
        void _DayToDayProxy_getCustodialTradesPOARequestCompleted(object sender, getCustodialTradesPOARequestCompletedEventArgs e)
        {
            IsLoading = false;
            _ListCustodian = new List<modCstdlTrdPOAReq>();
            _DayToDayProxy.getCustodialTradesPOARequestCompleted -= new EventHandler<getCustodialTradesPOARequestCompletedEventArgs>(_DayToDayProxy_getCustodialTradesPOARequestCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _ListCustodian))
            {
                gridClientSpanMargin.ItemsSource = _ListCustodian;
            }
            else
            {
                if (e.Error == null || !e.Error.Message.Contains("Cut Off time for this Scrip"))
                    CreateRow();
            }
            EnableGridRows(true, true,false, null);

        }
        
        /// <summary>
        /// Binds non-POA rows. brPowerofAtt2751 enables Export only when rows came back, and its
        /// grid stays read-only. The other options get a blank row on failure and editable cells
        /// with the cached DP choices.
        /// </summary>
        void _DayToDayProxy_getCustodialTradesNonPOARequestCompleted(object sender, getCustodialTradesNonPOARequestCompletedEventArgs e)
        {
            IsLoading = false;
            _ListCustodian = new List<modCstdlTrdPOAReq>();
            _DayToDayProxy.getCustodialTradesNonPOARequestCompleted -= new EventHandler<getCustodialTradesNonPOARequestCompletedEventArgs>(_DayToDayProxy_getCustodialTradesNonPOARequestCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _ListCustodian))
            {                
                gridClientSpanMargin.ItemsSource = _ListCustodian;
                if (OptionTyp == "brPowerofAtt2751")
                    if (_ListCustodian != null && _ListCustodian.Count > 0)
                        navCrud.EnableButton(ButtonType.Export, true);
                    else
                        navCrud.EnableButton(ButtonType.Export, false);
            }
            else
                if(OptionTyp != "brPowerofAtt2751")
                    CreateRow();

            if (OptionTyp != "brPowerofAtt2751")
            {
                EnableGridRows(true, true, false, _DpDetails);
            }
        }

        /// <summary>
        /// Fills the company lookup. For the request options the first company is preselected: its
        /// code and name go to the criteria and lcClientCode, its flag to OnlyLedgerBalance and its
        /// record date to the editor. An empty list disables Search, Refresh and Save. Span modes
        /// instead lock the date and refresh for the stored client.
        /// </summary>
        void _DayToDayProxy_getCompanyListCompleted(object sender, FenraTo.DayToDayProxy.getCompanyListCompletedEventArgs e)
        {
            IsLoading = false;
            _DayToDayProxy.getCompanyListCompleted -= new EventHandler<FenraTo.DayToDayProxy.getCompanyListCompletedEventArgs>(_DayToDayProxy_getCompanyListCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out listClients))
            {
                leAccCode.ItemsSource = listClients;
                if (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752" || OptionTyp == "brPowerofAtt2751")
                {
                    navCrud.TotalCount = listClients.Count;
                    leAccCode.IsEnabled = true;

                    if (listClients != null && listClients.Count > 0)
                    {
                        navCrud.EnableButton(ButtonType.Search, true);
                        objClientSpanMarginCriteria.OOWNCODE = lcClientCode = listClients[0].OOWNCODE;
                        objClientSpanMarginCriteria.FIBSACCT = lcClientName = listClients[0].FIBSACCT;
                        OnlyLedgerBalance = listClients[0].cOnlyLedgerBalance == "Y" ? true : false;
                        GetRecordDate(true, listClients[0].dRecordDate);
                        // Focus is queued on the dispatcher so it runs after the current update
                        // finishes.
                        MyExtendedMethods.BeginInvoke(Dispatcher, () =>
                        {
                            leAccCode.Focus();
                        });
                    }
                    else
                    {
                        navCrud.EnableButton(ButtonType.Search, false);
                        navCrud.EnableButton(ButtonType.Refresh, false);
                        if (navCrud.ShowSave)
                            navCrud.EnableButton(ButtonType.Save, false);
                    }
                }
                else
                {
                    navCrudOK.EnableButton(ButtonType.Ok, false);
                    dtTransaction.IsEnabled = false;

                    objClientSpanMarginCriteria.OOWNCODE = lcClientCode;
                    objClientSpanMarginCriteria.FIBSACCT = lcClientName;
                    leAccCode.IsEnabled = false;
                    leAccCode.Visibility = System.Windows.Visibility.Collapsed;
                    ctxtAccCode.Visibility = System.Windows.Visibility.Visible;
                    ctxtAccCode.Text = lcClientCode;
                    txtAccName.Text = lcClientName;
                    RefreshClick();
                }
            }
        }

        void _DayToDayProxy_setCustodialTradesPOARequestCompleted(object sender, setCustodialTradesPOARequestCompletedEventArgs e)
        {
            IsLoading = false;
            _DayToDayProxy.setCustodialTradesPOARequestCompleted -= new EventHandler<setCustodialTradesPOARequestCompletedEventArgs>(_DayToDayProxy_setCustodialTradesPOARequestCompleted);
            // A successful reply is shown with its "99~" text removed; an error is shown as an
            // error.
            if (e.Error == null)
                MyMessageHelper.ShowMessage(Convert.ToString(e.Result).Replace("99~", ""));
            else
                MyMessageHelper.ShowError(e.Error);
        }

        void _DayToDayProxy_GetExchangeListCompleted(object sender, FenraTo.MasterProxy.GetExchangeListCompletedEventArgs e)
        {
            IsLoading = false;
            string vExchangeOperation = string.Empty;
            _DayToDayProxy.GetExchangeListCompleted -= new EventHandler<FenraTo.MasterProxy.GetExchangeListCompletedEventArgs>(_DayToDayProxy_GetExchangeListCompleted);
            List<getExchangeMast> _ListExch = new List<getExchangeMast>();
            // Loads the exchange combo and selects its first entry.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _ListExch))
                GetExchangeCode(true, _ListExch, out vExchangeOperation);
        }

        void _DayToDayProxy_setOfferForSaleRequestCompleted(object sender, setOfferForSaleRequestCompletedEventArgs e)
        {
            IsLoading = false;
            _DayToDayProxy.setOfferForSaleRequestCompleted -= new EventHandler<setOfferForSaleRequestCompletedEventArgs>(_DayToDayProxy_setOfferForSaleRequestCompleted);
            _ListCustodian = new List<modCstdlTrdPOAReq>();
            // After a successful submit, the returned rows are shown read-only with their status
            // column. IsRefreshed is cleared, so focus defaults to the date and editing needs a
            // new Refresh.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _ListCustodian))
            {
                gridClientSpanMargin.ItemsSource = _ListCustodian;
                if (_ListCustodian != null && _ListCustodian.Count > 0)
                {
                    IsRefreshed = false;
                    EnableGridRows(false, false, true); 
                }
            }
        }

        void _DayToDayProxy_OfferForSellExportCompleted(object sender, OfferForSellExportCompletedEventArgs e)
        {
            IsLoading = false;
            _DayToDayProxy.OfferForSellExportCompleted -= new EventHandler<OfferForSellExportCompletedEventArgs>(_DayToDayProxy_OfferForSellExportCompleted);
            // Shows the export rows in the export layout. When a zip name comes back, the payload
            // is unpacked with the name's last three characters passed as the extension argument,
            // and the user is offered a save.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null)
            {
                if (e.ExportDataView != null)
                {
                    List<modCstdlTrdPOAReq> _ListOfferSales = new List<modCstdlTrdPOAReq>();
                    var result = e.ExportDataView;
                    DeCompressor.Execute(result, out _ListOfferSales);
                    gridClientSpanMargin.ItemsSource = _ListOfferSales;
                }

                if (e.Result != null && !string.IsNullOrWhiteSpace(e.Result.ZipName))
                {
                    // Backslashes are removed from the suggested file name, and the file is opened
                    // after the save is confirmed.
                    MemoryStream ms = new MemoryStream(DeCompressor.UnZip(e.Result, true, e.Result.ZipName.Substring(e.Result.ZipName.Length - 3, 3)));
                    AppControls.ErrorWindow.Result export = MessageHelper.Show("Do you want to download Offer for Sale file?", "Message", MsgBoxBtnType.YesNo);

                    if (export == AppControls.ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog sf = new SaveFileDialog();
                        sf.DefaultExt = "*.zip";
                        sf.Filter = "All files (*.zip)|*.zip";
                        sf.FileName = e.Result.ZipName.Replace(@"\", "");
                        if (File.Exists(sf.FileName))
                            System.IO.File.Delete(sf.FileName);

                        if (sf.ShowDialog() == true)
                        {
                            Stream _fil = sf.OpenFile();
                            ms.WriteTo(_fil);
                            _fil.Close();

                            AppControls.ErrorWindow.Result export1 = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.Ok);
                            if (export1 == AppControls.ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(sf.FileName);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Unpacks the balance reply. List 0 supplies the cached balance from Dbl1. List 1, when
        /// present, supplies the DP choices and reopens editing with them. List 2, when present,
        /// puts its first client into the leClientCode editor.
        /// </summary>
        void _DayToDayProxy_CheckLedgerBalanceCompleted(object sender, CheckLedgerBalanceCompletedEventArgs e)
        {
            IsLoading = false;
            _DayToDayProxy.CheckLedgerBalanceCompleted -= new EventHandler<CheckLedgerBalanceCompletedEventArgs>(_DayToDayProxy_CheckLedgerBalanceCompleted);
            List<ListContainer> _ListItem = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _ListItem, true))
            {
                if (_ListItem != null && _ListItem.Count > 0)
                {
                    List<PersonalBalGrid> _ListLedgerBalance = DeCompressor.Execute<List<PersonalBalGrid>>(_ListItem[0].ListItem);
                    getClientlisttable objcode = GetSetAllClient(false, null);
                    if (_ListLedgerBalance != null && _ListLedgerBalance.Count > 0)
                        _LedgerBalance = Convert.ToDouble(_ListLedgerBalance[0].Dbl1);

                    _ListLedgerBalance.Clear();
                    _ListLedgerBalance = null;
                    if(_ListItem.Count>1)
                    {
                        _DpDetails = DeCompressor.Execute<List<ComboBoxData>>(_ListItem[1].ListItem);
                        EnableGridRows(true, true, false, _DpDetails);
                    }
                    if (_ListItem.Count > 2)
                    {
                        var _list = DeCompressor.Execute<List<getClientlisttable>>(_ListItem[2].ListItem);
                        if (_list != null && _list.Count > 0)
                            GetSetAllClient(false, _list[0]);
                    }
                }
            }
        }

        /// <summary>
        /// The first result value is the user's right for the option. A false value is reported in
        /// a message and, through lOptionEnable, keeps Save and Import disabled.
        /// </summary>
        void objqwery_GetRolesDetailsCompleted(object sender, FenraTo.QueryDataProxy.GetRolesDetailsCompletedEventArgs e)
        {
            objqwery.GetRolesDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetRolesDetailsCompletedEventArgs>(objqwery_GetRolesDetailsCompleted);

            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            }
            else
            {
                if (e.Result != null && e.Result.Count > 0)
                {
                    lOptionEnable = Convert.ToBoolean(e.Result[0]);
                    if (!Convert.ToBoolean(e.Result[0]))
                    {
                        MessageHelper.Show("You do not have rights to access this option");
                    }
                }
            }
        }
        #endregion ...Events...

        #region ...InterFace Implementation...
        /// <summary>
        /// Returns the window title and sets the first tab's header. Span margin modes add "- Main
        /// Window" to the header only; request options use the same text for both. ZoomClientWise
        /// shares the client-wise title.
        /// </summary>
        public string GetTitle()
        {
            string retTitle = string.Empty;
            if (FormType == FormTypeName.AccountWise | FormType == FormTypeName.ZoomClientWise)
            {
                retTitle = "Span Margin (Client Wise)";
                ((DXTabItem)TabControl.Items[0]).Header = "Span Margin (Client Wise) - Main Window";
            }
            if (FormType == FormTypeName.Others)
            {
                if (OptionTyp == "brDematStock2710")
                    ((DXTabItem)TabControl.Items[0]).Header = retTitle = "Custodial Trades POA Request (OTB)";
                else if (OptionTyp == "brPowerofAtt2751")
                    ((DXTabItem)TabControl.Items[0]).Header = retTitle = "Non-POA Block Funds";
                else if (OptionTyp == "brDematStock2752")
                    ((DXTabItem)TabControl.Items[0]).Header = retTitle = "Custodial Trades Non POA Request (OTB)";
                else if (OptionTyp == "brDematStock2726")
                    ((DXTabItem)TabControl.Items[0]).Header = retTitle = "Offer for Sales";
                else
                {
                    retTitle = "Span Margin (Scrip Wise)";
                    ((DXTabItem)TabControl.Items[0]).Header = "Span Margin (Scrip Wise) - Main Window";
                }
            }
            return retTitle;
        }

        /// <summary>
        /// After a refresh, brDematStock2726 and brDematStock2752 focus the grid; otherwise the
        /// date editor gets focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                if (OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752")
                {
                    if (IsRefreshed)
                        return gridClientSpanMargin;
                    else
                        return dtTransaction;
                }
                else
                    return dtTransaction;
            }
        }

        /// <summary>
        /// Releases proxies, handlers and data. Pending calls are aborted before their handlers are
        /// removed. The option-specific cleanup runs before OptionTyp is cleared because it tests
        /// OptionTyp to find the named editors; moving the reset earlier would skip that cleanup.
        /// </summary>
        public void Dispose()
        {
            listClients = null;
            listClientSpanMargin = null;
            objClientSpanMarginCriteria = null;
            objNotPrfLossFilterCriteria = null;

            if (objqwery != null)
            {
                objqwery.Abort();
                objqwery.getClientSpanClientListCompleted -= new EventHandler<getClientSpanClientListCompletedEventArgs>(objqwery_getClientSpanClientListCompleted);
                objqwery.getClientSpanMarginCompleted -= new EventHandler<getClientSpanMarginCompletedEventArgs>(objqwery_getClientSpanMarginCompleted);
                objqwery.GetRolesDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetRolesDetailsCompletedEventArgs>(objqwery_GetRolesDetailsCompleted);
            }

            if (_DayToDayProxy != null)
            {
                _DayToDayProxy.Abort();
                _DayToDayProxy.getCompanyListCompleted -= new EventHandler<FenraTo.DayToDayProxy.getCompanyListCompletedEventArgs>(_DayToDayProxy_getCompanyListCompleted);
                _DayToDayProxy.GetExchangeListCompleted -= new EventHandler<FenraTo.MasterProxy.GetExchangeListCompletedEventArgs>(_DayToDayProxy_GetExchangeListCompleted);
                _DayToDayProxy.setOfferForSaleRequestCompleted -= new EventHandler<setOfferForSaleRequestCompletedEventArgs>(_DayToDayProxy_setOfferForSaleRequestCompleted);
                _DayToDayProxy.getCustodialTradesPOARequestCompleted -= new EventHandler<getCustodialTradesPOARequestCompletedEventArgs>(_DayToDayProxy_getCustodialTradesPOARequestCompleted);
                _DayToDayProxy.setCustodialTradesPOARequestCompleted -= new EventHandler<setCustodialTradesPOARequestCompletedEventArgs>(_DayToDayProxy_setCustodialTradesPOARequestCompleted);
            }

            if (objReport != null)
            {

                objReport.Abort();
                objReport.ExportSpanMarginRptCompleted -= new EventHandler<ExportSpanMarginRptCompletedEventArgs>(objReport_ExportSpanMarginRptCompleted);
            }

            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
            }
            objUploader = null;

            if (_DpDetails != null)
                _DpDetails.Clear();
            _DpDetails = null;

            // Request options detach the grid and date handlers, empty the exchange combo by
            // setting a null list, and strip the leClientCode editor.
            if (gridClientSpanMargin != null && (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752"))
            {
                dtTransaction.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTransaction_Validate);
                dgvClientSpanMargin.ShowingEditor -= new ShowingEditorEventHandler(dgvClientSpanMargin_ShowingEditor);
                dgvClientSpanMargin.CellValueChanged -= new CellValueChangedEventHandler(dgvClientSpanMargin_CellValueChanged);
                gridClientSpanMargin.CurrentColumnChanged -= new CurrentColumnChangedEventHandler(gridClientSpanMargin_CurrentColumnChanged);

                if (OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752")
                {

                    string lExchangeOperation = string.Empty;
                    GetExchangeCode(true, null, out lExchangeOperation);

                    if(OptionTyp == "brDematStock2752")
                        GetSetAllClient(true, null);
                }
            }

            if (_ClientSearch != null)
            {
                _ClientSearch.RadioButtonChecked -= new EventHandler(_ClientSearch_RadioButtonChecked);
                _ClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(_ClientSearch_SearchDone);
                _ClientSearch.Columns.Clear();
                _ClientSearch.GridControl.Columns.Clear();
                _ClientSearch.GridControl.ItemsSource = null;
                _ClientSearch.DataContext = null;
            }
            _ClientSearch = null;
            
            objqwery = null;
            objReport = null;
            lcClientCode = string.Empty;
            lcClientName = string.Empty;
            IsBrowseClick = false;
            IsOkClick = false;
            IsPrintClick = false;
            objNotionalProfitLossClientFile = null;
            if (dxClientSpanPrint != null)
            {
                dxClientSpanPrint = null;
            }
            dtTransaction.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTransaction_Validate);
            dtTransaction = null;
            navCrudOK = null;
            if (dxClientSpanPrint != null)
                dxClientSpanPrint.Opened -= new EventHandler(dxClientSpanPrint_Opened);
            dxClientSpanPrint = null;
            ctxtAccCode.LostFocus -= new RoutedEventHandler(ctxtAccCode_LostFocus);
            ctxtAccCode = null;
            leAccCode.SelectedIndexChanged -= new RoutedEventHandler(leAccCode_SelectedIndexChanged);
            leAccCode.ItemsSource = null;
            leAccCode = null;
            navCrud.PagerIndexChanged -= new AppControls.ActionControl.PageIndexhandler(navCrud_PagerIndexChanged);
            navCrud = null;
            OptionTyp = string.Empty;
            if (_ListCustodian != null)
                _ListCustodian.Clear();
            _ListCustodian = null;

            if (_DeletedListCustodian != null)
                _DeletedListCustodian.Clear();
            _DeletedListCustodian = null;

            ImportFileName = null;

            _SpanOwncode = string.Empty;

            gridClientSpanMargin.ItemsSource = null;
            gridClientSpanMargin.Columns.Clear();
            gridClientSpanMargin = null;
            LayoutRoot = null;

            DataContext = null;
            Content = null;
            _LedgerBalance = 0;
        }		
        #endregion ...InterFace Implementation...

        #region ...Clicks...

        /// <summary>
        /// For brDematStock2710 and brDematStock2752, the transaction date must lie between the
        /// company's Startdate and Enddate. Passing the check sets IsRefreshed, which unlocks the
        /// request loaders in CallClientSpanMargin.
        /// </summary>
        private void RefreshClick()
        {
            if (FormType == FormTypeName.Others && (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2752"))
            {
                // The date is formatted with the current culture and its first ten characters are
                // parsed as dd/MM/yyyy, so this expects a short date that starts that way;
                // otherwise ParseExact throws.
                DateTime dtFin = DateTime.ParseExact(Convert.ToString(dtTransaction.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                if (dtFin < Convert.ToDateTime(CurrentCompany.Startdate) || dtFin > Convert.ToDateTime(CurrentCompany.Enddate))
                {
                    MessageHelper.Show("Transaction Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtTransaction);
                    return;
                }
            }

            IsRefreshed = true;
            CallClientSpanMargin();
        }

        /// <summary>
        /// Logs the print, then opens the print window straight away if the client list is loaded,
        /// or fetches the list first. IsPrintClick tells the list callback to open the window.
        /// </summary>
        private void PrintClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (FormType == FormTypeName.AccountWise)
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise - Span Margin Breakup - Print Click, Client Code: " + objClientSpanMarginCriteria._OOWNCODE + " Trasaction Date: " + dtTransaction.DisplayText, 228, null);
            else if (FormType == FormTypeName.Others)
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Scrip Wise - Span Margin Breakup - Print Click, Client Code: " + objClientSpanMarginCriteria._OOWNCODE + " Trasaction Date: " + dtTransaction.DisplayText, 1778, null);
            
            IsPrintClick = true;
            if (listClients != null)
            {
                ShowPrintWindow();
            }
            else
            {
                GetClientList();
            }
        }

        /// <summary>
        /// Opens the print options as a modal window for this control. Its Opened handler focuses
        /// the output choice.
        /// </summary>
        private void ShowPrintWindow()
        {
            objNotionalProfitLossClientFile = new NotionalProfitLoss.NotionalProfitLossClientFile(this);
            dxClientSpanPrint = new BaseDXWindow() { _CurrActionControl = objNotionalProfitLossClientFile.navCrud, Title = "Span Margin Details", Content = objNotionalProfitLossClientFile };
            dxClientSpanPrint.Opened += new EventHandler(dxClientSpanPrint_Opened);
            dxClientSpanPrint.ShowDialog();
            dxClientSpanPrint.Closed += delegate(object Sender, EventArgs Res)
            {
                dxClientSpanPrint = null;
            };
        }

        /// <summary>
        /// The focus is delayed so it runs once the window's content is available.
        /// </summary>
        void dxClientSpanPrint_Opened(object sender, EventArgs e)
        {
            DelayedExecutionExtension.DelayedExecute(this, delegate()
            {
                objNotionalProfitLossClientFile.cboSendOutputto.Focus();
            });
        }

        /// <summary>
        /// Logs, then asks the report service to export the span margin report for the criteria, as
        /// a sub report while browsing; the callback opens the mail dialog.
        /// </summary>
        private void EmailClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (FormType == FormTypeName.AccountWise)
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise - Span Margin Breakup - Email Click, Client Code: " + objClientSpanMarginCriteria._OOWNCODE + " Trasaction Date: " + dtTransaction.DisplayText, 228, null);
            else if (FormType == FormTypeName.Others)
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Scrip Wise - Span Margin Breakup - Email Click, Client Code: " + objClientSpanMarginCriteria._OOWNCODE + " Trasaction Date: " + dtTransaction.DisplayText, 1778, null);
            
            IsLoading = true;
            objReport = ServiceFactory.CreateMyReportsClient();
            bool isSubReport = false;
            if (IsBrowseClick)
                isSubReport = true;
            objReport.ExportSpanMarginRptCompleted += new EventHandler<ExportSpanMarginRptCompletedEventArgs>(objReport_ExportSpanMarginRptCompleted);
            objReport.ExportSpanMarginRptAsync(objClientSpanMarginCriteria, isSubReport);
        }

        /// <summary>
        /// Switches from the typed code box to the lookup and loads the client list; IsOkClick
        /// makes the callback fill the lookup.
        /// </summary>
        private void OkClick()
        {
            IsPrintClick = false;
            IsOkClick = true;
            ctxtAccCode.Visibility = System.Windows.Visibility.Collapsed;
            ctxtAccCode.IsEnabled = false;
            ctxtAccCode.IsReadOnly = true;
            leAccCode.Visibility = System.Windows.Visibility.Visible;
            GetClientList();
        }

        /// <summary>
        /// Validates, asks for confirmation, then uploads the grid rows. The local variables shadow
        /// the _ListCustodian and ImportFileName fields.
        /// </summary>
        private void SaveClick()
        {
            if (ValidateRows())
            {
                AppControls.ErrorWindow.Result result = MessageHelper.Show("Do you want to Save the Details? ", TitleHint, MsgBoxBtnType.YesNo);
                if (result == AppControls.ErrorWindow.Result.Yes)
                {
                    List<modCstdlTrdPOAReq> _ListCustodian = gridClientSpanMargin.ItemsSource as List<modCstdlTrdPOAReq>;
                    if (_ListCustodian != null && _ListCustodian.Count > 0)
                    {
                        // Deleted server rows are appended with IsDeletedRecord so the upload
                        // carries the deletions alongside the edited rows.
                        if ((OptionTyp == "brDematStock2726" || OptionTyp == "brDematStock2752") && _DeletedListCustodian != null && _DeletedListCustodian.Count > 0)
                        {
                            foreach (modCstdlTrdPOAReq info in _DeletedListCustodian)
                            {
                                info.IsDeletedRecord = true;
                                _ListCustodian.Add(info);
                            }
                        }
                        // The list is serialized, compressed and uploaded under this fixed name
                        // for every option; FileUploadCompleted then submits it using the name the
                        // upload reports.
                        string ImportFileName = "DematStock2710.zip";
                        
                        //With Compression
                        var packedFile = ServerSerialization.Client.Serialize(_ListCustodian);
                        var tempArray = DeCompressor.GetCompressedByteArray(packedFile);
                        objUploader = new Uploader(ImportFileName, tempArray);

                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
            }
        }

        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                // Submission waits for the Uploaded state. brDematStock2710 and brDematStock2752
                // go through SetCustodialTradesPOARequest, and brDematStock2726 through
                // setOfferForSaleRequest. A failure is logged and the busy state cleared.
                if ((e.ItemInfo.State).ToString().Equals("Uploaded"))
                {
                    if (OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2752")
                        SetCustodialTradesPOARequest(e.ItemInfo.Name);
                    else if (OptionTyp == "brDematStock2726")
                        setOfferForSaleRequest(e.ItemInfo.Name);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Logs the action and exports the grid to Excel with a header block of pipe-separated
        /// lines. Any message the export returns is shown.
        /// </summary>
        private void ExcelClick(GridControl grid, bool ShowAccountInfo = true)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (FormType == FormTypeName.AccountWise)
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise - Span Margin Breakup - Excel Click, Client Code: " + objClientSpanMarginCriteria._OOWNCODE + " Trasaction Date: " + dtTransaction.DisplayText, 228, null);
            else if (FormType == FormTypeName.Others)
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Scrip Wise - Span Margin Breakup - Excel Click, Client Code: " + objClientSpanMarginCriteria._OOWNCODE + " Trasaction Date: " + dtTransaction.DisplayText, 1778, null);
            if (OptionTyp == "brDematStock2710")
                mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Custodial Trades POA Request(OTB) - Excel", 2710, null);
            if (OptionTyp == "brDematStock2726")
                mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Offer for Sales Details - Excel", 2726, null);
            if (OptionTyp == "brPowerofAtt2751")
                mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Power of Attorney - Non-POA Block Funds - Excel", 2751, null);

            // The title line carries the financial year and the transaction date as dd/MM/yyyy.
            // With ShowAccountInfo set, name and code lines follow, labelled Scrip for Others and
            // Account otherwise.
            string vFinDateInfo = string.Format(((OptionTyp == "brDematStock2710" || OptionTyp == "brDematStock2726") ? "Custodial Trades POA Request" : "Client Span Margin Breakup") + " For F.Y.: {0}|Date : {1}", CurrentCompany.FinancialYear, objClientSpanMarginCriteria.TransactionDate.ToString("dd/MM/yyyy"));
            if (FormType == FormTypeName.Others)
                vFinDateInfo += ShowAccountInfo ? string.Format("Scrip Name : {0}|Scrip Code : {1}|", objClientSpanMarginCriteria.FIBSACCT, OptionTyp == "SpanMarginZoom" ? _SpanOwncode : objClientSpanMarginCriteria.OOWNCODE) : string.Empty;
            else
                vFinDateInfo += ShowAccountInfo ? string.Format("Account Name : {0}|Account Code : {1}|", objClientSpanMarginCriteria.FIBSACCT, OptionTyp == "SpanMarginZoom" ? _SpanOwncode : objClientSpanMarginCriteria.OOWNCODE) : string.Empty;

            // ScripName and TotalMargin are passed with the colours Cyan and Yellow, in the same
            // order.
            string msg = TalteTra.ExportToExcel.ExportDataGrid(grid, "SpanMargin", "SpanMargin", vFinDateInfo, CurrentCompany.Telnofen, "ScripName|TotalMargin", "Cyan|Yellow", AppResources.XLVersion);
            if (!string.IsNullOrWhiteSpace(msg))
                MessageHelper.Show(msg, "Export Done", string.Empty);
        }

        /// <summary>
        /// Creates the browse box, sets IsBrowseClick and defines its columns before opening it. It
        /// then runs the span margin query, whose callback fills the box's grid in a new tab.
        /// </summary>
        private void BrowseClick()
        {
            mSearchBox = new SearchBox();
            IsBrowseClick = true;
            CreateBrowseWindow();
            mSearchBox.Open(true);
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            mSearchBox.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            mSearchBox.VerticalAlignment = System.Windows.VerticalAlignment.Center;
            CallClientSpanMargin();
        }

        private void CommandSearch()
        {
            InitializeClientSearch();
        }
        #endregion ...Clicks...
        #region UploadData
        /// <summary>
        /// Defines the browse columns with positional lists, where the nth entry of each setter
        /// describes the nth field. AccountWise gets the full client-wise set, including region,
        /// zone and branch names; ZoomClientWise gets the fourteen margin fields; scrip-wise adds
        /// the hierarchy and code fields. In these lists the first fourteen entries are visible.
        /// </summary>
        private void CreateBrowseWindow()
        {
            mSearchBox.SearchTitle = "Browse Span Margin Details";
            if (FormType == FormTypeName.AccountWise || FormType == FormTypeName.ZoomClientWise)
            {
                if (FormType == FormTypeName.AccountWise)
                {
                    mSearchBox.SetFieldHeader("Exchange", "Account Code", "Account Name"
                        , "F&O Code", "F&O Underlying", "Prev. Span"
                        , "Span Margin", "Span Diff.", "Prev. MVM"
                        , "MVM Margin", "MVM Diff.", "Prev. Total"
                        , "Total Margin", "Net Diff.", "Family Name"
                        , "Subfamily Name", "Dealer Name", "Teamleader Name"
                        , "Introducer Name", "Relationship Name", "Nationalhead Code"
                        , "Nationalhead Name", "Regionalhead Code", "Regionalhead Name"
                        , "Regionalmanager Code", "Regionalmanager Name", "Areamanager Code"
                        , "Areamanager Name", "Branchmanager Code", "Branchmanager Name"
                        , "Clusterhead Code", "Clusterhead Name", "Teammanager Code"
                        , "Teammanager Name", "Region Code", "Region Name"
                        , "Zonal Code", "Zonal Name", "Branch Name");

                    mSearchBox.SetFieldName("ExchangeName", "ClientCode", "ClientName"
                        , "ScripCode", "ScripName", "PrevSpan"
                        , "SpanMargin", "SpanDiff", "PrevMVM"
                        , "MVMMargin", "MVMDiff", "PrevTotal"
                        , "TotalMargin", "TotalDiff", "Cfamilyname"
                        , "Csubfamilyname", "Cdealername", "Cteamleadername"
                        , "Cintroducername", "Crelationshipname", "Cnationalheadcode"
                        , "Cnationalheadname", "Cregionalheadcode", "Cregionalheadname"
                        , "Cregionalmanagercode", "Cregionalmanagername", "Careamanagercode"
                        , "Careamanagername", "Cbranchmanagercode", "Cbranchmanagername"
                        , "Cclusterheadcode", "Cclusterheadname", "Cteammanagercode"
                        , "Cteammanagername", "Crocode", "Croname"
                        , "Czocode", "Czoname", "Cbranchname");
                }
                else
                {
                    mSearchBox.SetFieldHeader("Exchange", "Account Code", "Account Name"
                        , "F&O Code", "F&O Underlying", "Prev. Span"
                        , "Span Margin", "Span Diff.", "Prev. MVM"
                        , "MVM Margin", "MVM Diff.", "Prev. Total"
                        , "Total Margin", "Net Diff.");

                    mSearchBox.SetFieldName("ExchangeName", "ClientCode", "ClientName"
                        , "ScripCode", "ScripName", "PrevSpan"
                        , "SpanMargin", "SpanDiff", "PrevMVM"
                        , "MVMMargin", "MVMDiff", "PrevTotal"
                        , "TotalMargin", "TotalDiff");
                }
            }
            else
            {
                mSearchBox.SetFieldHeader("Exchange", "Account Code", "Account Name"
                    , "F&O Code", "F&O Underlying", "Prev. Span"
                    , "Span Margin", "Span Diff.", "Prev. MVM"
                    , "MVM Margin", "MVM Diff.", "Prev. Total"
                    , "Total Margin", "Total Diff.", "Family Name"
                    , "Subfamily Name", "Dealer Name", "Teamleader Name"
                    , "Introducer Name", "Relationship Name", "Nationalhead Code"
                    , "Nationalhead Name", "Regionalhead Code", "Regionalhead Name"
                    , "Regionalmanager Code", "Regionalmanager Name", "Areamanager Code"
                    , "Areamanager Name", "Branchmanager Code", "Branchmanager Name"
                    , "Clusterhead Code", "Clusterhead Name", "Teammanager Code"
                    , "Teammanager Name", "Terminal Code", "Family"
                    , "Branch Code", "Sub Family", "Dealer Code"
                    , "Team Leader", "Introducer Code", "Relationship Code"
                    , "Sub Code");

                mSearchBox.SetFieldName("ExchangeName", "ClientCode", "ClientName"
                    , "ScripCode", "ScripName", "PrevSpan"
                    , "SpanMargin", "SpanDiff", "PrevMVM"
                    , "MVMMargin", "MVMDiff", "PrevTotal"
                    , "TotalMargin", "TotalDiff", "Cfamilyname"
                    , "Csubfamilyname", "Cdealername", "Cteamleadername"
                    , "Cintroducername", "Crelationshipname", "Cnationalheadcode"
                    , "Cnationalheadname", "Cregionalheadcode", "Cregionalheadname"
                    , "Cregionalmanagercode", "Cregionalmanagername", "Careamanagercode"
                    , "Careamanagername", "Cbranchmanagercode", "Cbranchmanagername"
                    , "Cclusterheadcode", "Cclusterheadname", "Cteammanagercode"
                    , "Cteammanagername", "TermCode", "Family"
                    , "BrCode", "SubFamily", "DealerCode"
                    , "TeamLeader", "IntroCode", "RelationCode"
                    , "SubCode");
            }

            if (FormType == FormTypeName.AccountWise)
            {
                #region ...Datatype...
                mSearchBox.SetDataType("C", "C", "C"
                    , "C", "C", "N2"
                    , "N2", "N2", "N2"
                    , "N2", "N2", "N2"
                    , "N2", "N2", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C");
                #endregion ...Datatype...
                #region ...Visible...
                mSearchBox.SetColumnVisible("Y", "Y", "Y"
                    , "Y", "Y", "Y"
                    , "Y", "Y", "Y"
                    , "Y", "Y", "Y"
                    , "Y", "Y", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N");
                #endregion ...Visible...
                #region ...Summary...
                mSearchBox.SetColumnSummary("N", "N", "N"
                    , "N", "N", "Y"
                    , "Y", "Y", "Y"
                    , "Y", "Y", "Y"
                    , "Y", "Y", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N");
                #endregion ...Summary...
                #region ...Width...
                mSearchBox.SetColumnWidth("80", "100", "200"
                    , "100", "200", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100");
                #endregion ...Width...
                // AccountWise and the other modes use different report codes for the browse grid.
                mSearchBox.GridView.ReportCode = "764";
            }
            else
            {
                mSearchBox.SetDataType("C", "C", "C"
                    , "C", "C", "N2"
                    , "N2", "N2", "N2"
                    , "N2", "N2", "N2"
                    , "N2", "N2", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C", "C", "C"
                    , "C");

                mSearchBox.SetColumnVisible("Y", "Y", "Y"
                    , "Y", "Y", "Y"
                    , "Y", "Y", "Y"
                    , "Y", "Y", "Y"
                    , "Y", "Y", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N");

                mSearchBox.SetColumnSummary("N", "N", "N"
                    , "N", "N", "Y"
                    , "Y", "Y", "Y"
                    , "Y", "Y", "Y"
                    , "Y", "Y", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N", "N", "N"
                    , "N");

                mSearchBox.SetColumnWidth("80", "100", "200"
                    , "100", "200", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100", "100", "100"
                    , "100");

                mSearchBox.GridView.ReportCode = "765";
            }
        }

        /// <summary>
        /// Loads the client whose RECORDNUMBER equals the pager value; for example, page 3 selects
        /// the client numbered 3 and queries its span margin. In zoom mode, or for an unknown
        /// number, nothing happens. Errors are logged.
        /// </summary>
        private void SetControlAccCounter(int _currRecord)
        {
            try
            {
                if (listClients != null)
                {
                    if (listClients.Count > 0)
                    {
                        List<getClientlisttable> _listClient = listClients.Where(p => p.RECORDNUMBER.Equals(_currRecord)).ToList();
                        if (FormType != FormTypeName.ZoomClientWise)
                        {
                            if (_listClient.Count > 0)
                            {
                                SetClientcode(_listClient[0], false);
                                CallClientSpanMargin();
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {

        }
        #endregion UploadData

        #region variable Declaration

        /// <summary>
        /// Set by RefreshClick and cleared by GetCompanyList and by a successful offer-for-sale
        /// submit. It gates the request loaders, the ledger balance check and the default focus.
        /// </summary>
        bool IsRefreshed = false;

        /// <summary>
        /// Balance cached from the last ledger reply (Dbl1) and zeroed when a new check starts.
        /// brDematStock2752 uses it for new rows, the cell checks and ValidateRows.
        /// </summary>
        double _LedgerBalance = 0;
        
        #endregion variable Declaration
    }
}
