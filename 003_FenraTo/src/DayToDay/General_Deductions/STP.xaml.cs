/*
 * Runs an export screen: the user picks a date, settlements, clients and an output provider, the
 * code loads institutional trade rows from services, the user marks rows with the space key, and
 * the service then builds provider files that are written to configured folders or through save
 * dialogs. Every service call is asynchronous, so a method starts a request and its Completed
 * handler carries the flow on, mostly through the shared mInstSummary proxy field. Tab on the date
 * loads settlements into _Settle, Refresh sends one summary request per chosen settlement and
 * merges the replies into _MainSTPClient, and Ok turns the marked rows into filter strings for the
 * file request.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using System.ServiceModel;
using System.IO;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Charts;
using DevExpress.XtraReports;
using DevExpress.XtraReports.UI;
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Accordion;
using Xceed.Wpf.Toolkit;
using System.Windows.Interactivity;
using DevExpress.Mvvm.UI;
using DevExpress.Xpf.PdfViewer;

namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for STP.xaml
    /// </summary>
    public partial class STP : BaseControl, IBaseControl
    {
        /* Variable Declaration */

        #region Variable Declaration

        string tcClientfilter = string.Empty;
        string tcFamilyfilter = string.Empty;
        /// <summary>
        /// Remembers whether the pending getfamily request was for FAMILY or CLIENT. The completion
        /// handler gets no such argument, so it reads this field to decide which lookup to fill.
        /// </summary>
        string gcOption = string.Empty;
        /// <summary>
        /// Checkbox states kept as integer flags; btnRefresh_click sets each one to 1 when its box
        /// is checked and to 0 otherwise.
        /// </summary>
        int tnNSEITnewformat, tnEnablestpfilefoeBSEWebex, tndisplaycontractnot, tnEntireClient, tnEntireFamily;
        /// <summary>
        /// LnReccount counts summary requests still in flight: Createfilter adds one per parsed
        /// settlement, and the completion handler or a failed send takes one away, so the grid is
        /// finished only when it returns to zero. tnBatchnumber first holds the next batch number
        /// from the service and is later re-read from the batch text box in Refreshdata.
        /// </summary>
        int tnSettlement, tnReccount, tnBatchnumber, LnReccount;
        /// <summary>
        /// Exchange, book type and book type name of the settlement being requested; Createfilter
        /// sets them just before each GetRefreshclickdate call, which reads them at once.
        /// </summary>
        string tcExchangecode = string.Empty, tcBooktype = string.Empty, tcBooktypename = string.Empty;
        BaseDXWindow dxZoom = null;
        string tcUseraction = string.Empty, tcOption = string.Empty;
        /// <summary>
        /// Output folders from the file path lookup. A blank one makes the file reply handler ask
        /// the user and open a save dialog instead of writing straight into a folder.
        /// </summary>
        string tcFTFilename = string.Empty, tcNSDLfilename = string.Empty, tcNSEITfilename = string.Empty;
        /// <summary>
        /// Filter fragments assembled by btnOk_Click: one parenthesised group per row, joined with
        /// or, then wrapped and prefixed with and.
        /// </summary>
        string tcCashsettlementfilter = string.Empty, tcExCashsettlementfilter = string.Empty;
        DateTime tdTrandate;
        /// <summary>
        /// Settlement rows bound to cboExchBooktype; NSelect marks the ones the user has ticked,
        /// and the refresh, validation and popup checks read only those.
        /// </summary>
        List<Model.getSettlementMaster> _Settle = new List<Model.getSettlementMaster>();
        string _Error = string.Empty;
        List<Model.Institutionalsumm> _listSTPClient = new List<Model.Institutionalsumm>();
        /// <summary>
        /// Rows shown in the selection grid. RowState U marks a row picked with the space key; the
        /// Ok step exports only those rows when any of them also has a provider set.
        /// </summary>
        ObservableCollection<Model.Institutionalsumm> _MainSTPClient = new ObservableCollection<Model.Institutionalsumm>();
        string OrCond = string.Empty;
        SearchBox grdColumnGenerate = null;
        string lcFieldname = string.Empty, lcColorStyle = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        string lcFieldHeader = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty, lcFieldName = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;
        List<Model.getClientlisttable> _listClient = null;
        string tcClientStatus = string.Empty, tcFamilyStatus = string.Empty;
        List<Model.GetFamilyMaster> _listFamily = null;
        private List<AppControls.tbllds> listshortcutinfo = null;
        string tcMenuOption = string.Empty;
        /// <summary>
        /// _Stpclient holds the rows returned by the file request. _SaudaClient and _ExSaudaClient
        /// are appended to on every successful reply and are only cleared in Dispose, so repeated
        /// exports on one screen keep adding rows to them.
        /// </summary>
        ObservableCollection<Model.Institutionalsumm> _Stpclient = new ObservableCollection<Model.Institutionalsumm>();
        List<Model.Institutionalsumm> _SaudaClient = new List<Model.Institutionalsumm>(), _ExSaudaClient = new List<Model.Institutionalsumm>();
        List<Model.Institutionalsumm> _listFilename = new List<Model.Institutionalsumm>();
        List<Model.getSettlementMaster> mselectedsettle = new List<Model.getSettlementMaster>();
        /// <summary>
        /// Set when the Tab key requested settlements, so ValidateControls can tell an empty result
        /// apart from settlements never having been requested; cleared once a summary load finishes
        /// with rows.
        /// </summary>
        bool lbtabkey = false;
        List<Model.getSettlementMaster> mExchOper = new List<Model.getSettlementMaster>();
        Model.Institutionalsumm loRow = new Model.Institutionalsumm();
        string _SelectedString = string.Empty, exch = string.Empty;
        List<Model.getSettlementMaster> _listselected = new List<Model.getSettlementMaster>();
        string strfilter = string.Empty, _FileNameFTIL = string.Empty, _FileNameNSEIT = string.Empty, _FileNameNSDL = string.Empty;
        private Model.clsZipFile _GetfileFTIL = null;
        private Model.clsZipFile _GetfileNSDL = null;
        private Model.clsZipFile _GetfileNseit = null;
        /// <summary>
        /// True when the screen runs inside a combined contract and STP flow; Formclose then leaves
        /// the screen and its host window as they are.
        /// </summary>
        bool tbContractplusstp = false;
        private SaveFileDialog objSFD = null;
        string fileFolderPath = string.Empty, FileExt = string.Empty, FileDet = string.Empty;
        List<Model.Institutionalsumm> _listFTIL = new List<Model.Institutionalsumm>();
        List<Model.Institutionalsumm> Fillgrid = null;
        List<Model.Institutionalsumm> loTemp = null;
        List<Model.Filepathname> _Filepathname = null;
        List<Model.OrderTradeDet> loBatch = null;
        List<Model.ListContainer> mContainer = null;
        List<Model.Institutionalsumm> Fillgrid1 = null;
        List<Model.Institutionalsumm> Fillgrid2 = null;
        List<Model.getSettlementMaster> _listTemp = null;
        List<Model.GetFamilyMaster> lcSelect = null;
        List<Model.getClientlisttable> mobj = null;
        /// <summary>
        /// Each request method creates a fresh client and stores it here, replacing the previous
        /// one; Dispose detaches and aborts only the client held at that time.
        /// </summary>
        DayToDayProxy.DayToDayServiceClient mInstSummary = null;
        QueryDataProxy.QuanevoDataServiceClient objService = null;
        AddonProxy.AddonServiceClient _AddonProxy = null;

        #endregion

        #region InitializeComponent

        /// <summary>
        /// Opens the screen on its own: settlements are loaded later from the date field, while the
        /// batch number and output folders are requested at once. The role check runs only for the
        /// brexpindfl2348 menu and answers asynchronously, so lOptionEnable reads false until its
        /// reply arrives.
        /// </summary>
        public STP(string lcMenuoption)
        {
            InitializeComponent();
            _CurrActionControl = btnBasic;
            AllowMultipleInstance = false;
            _CurrActionControl = btnBasic;
            ChangeThemeColor();
            chkNewFormat.IsChecked = true;
            ThemeManager.ApplicationThemeChanged += ThemeManager_ApplicationThemeChanged;
            tcMenuOption = lcMenuoption;
            ShortCutBind();
            // An empty option and null lists take the standalone branch of FormInitialize, which
            // opens date, batch and settlement entry and enables only Refresh.
            FormInitialize("", null, null, null);
            // Setrecord runs after FormInitialize and applies the default ticks and first-item
            // combo selections on top of the enabling done there.
            Setrecord();
            // GetSTPBatch and GetFilepath both start asynchronous calls through mInstSummary;
            // their replies fill the batch box and the three output folder paths.
            GetSTPBatch();
            GetFilepath(CurrentCompany.FinancialYear);
            Gridcolumngenerator();
            if (tcMenuOption == "brexpindfl2348")
                CheckRole();
        }

        /// <summary>
        /// Opens the screen from an institutional summary with the settlements, a dd/MM/yyyy date
        /// text and the rows already chosen there. dxZoom, when given, is the host window that
        /// Formclose shuts after every file has been handled; lbcontractplusstp set to true keeps
        /// it open.
        /// </summary>
        public STP(string tdTransactiondate, List<Model.getSettlementMaster> _listsettle, List<Model.Institutionalsumm> _listSTPCl, string lcMenuoption, string lcOption = "", BaseDXWindow dxZoom = null, bool lbcontractplusstp = false)
        {
            InitializeComponent();
            AllowMultipleInstance = false;
            if (dxZoom != null)
                this.dxZoom = dxZoom;
            ChangeThemeColor();
            chkNewFormat.IsChecked = true;
            ThemeManager.ApplicationThemeChanged += ThemeManager_ApplicationThemeChanged;
            tcOption = lcOption;
            tcMenuOption = lcMenuoption;
            tbContractplusstp = lbcontractplusstp;
            // The Institutional Summary branch of FormInitialize locks the date, settlement and
            // client fields and copies the passed rows into _MainSTPClient, which is bound to the
            // selection grid just below.
            FormInitialize(lcOption, _listsettle, tdTransactiondate, _listSTPCl);
            Setrecord();
            GetSTPBatch();
            GetFilepath(CurrentCompany.FinancialYear);
            Gridcolumngenerator();
            grConSelectioncriteria.ItemsSource = _MainSTPClient;
            if (tcMenuOption == "brexpindfl2348")
                CheckRole();
        }
        #endregion

        #region CheckRole
        /// <summary>
        /// Asks the add-on service for the STPDATAFILEEXPORT role details. The answer arrives in
        /// the handler below and sets lOptionEnable, which gates the Ok button whenever it is
        /// enabled later for the brexpindfl2348 menu.
        /// </summary>
        private void CheckRole()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += _AddonProxy_GetRolesDetailsCompleted;
            _AddonProxy.GetRolesDetailsAsync("STPDATAFILEEXPORT", "", "", null);
        }
        /// <summary>
        /// Role flag from CheckRole; false until a reply says otherwise, and read by every Ok
        /// enabling step on the brexpindfl2348 menu.
        /// </summary>
        bool lOptionEnable = false;
        /// <summary>
        /// Detaches itself first, so the handler runs once per request. Only the first result item
        /// is read, through Convert.ToBoolean; an error or an empty result leaves lOptionEnable
        /// false. A denial only shows a message here, and the Ok button is held off through
        /// lOptionEnable in Enabledisablebuttons and Formclose.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            if (e.Error == null && e.Result != null)
            {
                if (e.Result.Count > 0)
                {
                    lOptionEnable = Convert.ToBoolean(e.Result[0]);

                    if (lOptionEnable == false)
                    {
                        MessageHelper.Show("User has not rights to access this option", "Message");
                    }
                }
            }
        }
        #endregion

        #region btnRefresh_click
        /// <summary>
        /// Loads the institutional rows for the ticked settlements. It clears the grid, reads the
        /// checkbox flags, locks the inputs and hands over to Createfilter, which sends one
        /// asynchronous request per settlement; the summary completion handler unlocks the screen
        /// when the last reply is in.
        /// </summary>
        void btnRefresh_click()
        {
            #region try  
            try
            {
                if (string.IsNullOrWhiteSpace(tcOption) && tcMenuOption.Equals("brexpindfl2348") || tcMenuOption.Equals("brexpStpFile"))
                {
                    tcClientStatus = cboClientStatus.Text;
                    tcFamilyStatus = cboFamilyStatus.Text;
                    // IsChecked is a nullable bool, so both null and false give 0 here and only a
                    // ticked box gives 1.
                    tnNSEITnewformat = chkNSEITnewformat.IsChecked == true && chkNSEITnewformat.IsChecked != null ? 1 : 0;
                    tnEnablestpfilefoeBSEWebex = chkEnablestpfilefoeBSEWebex.IsChecked == true && chkEnablestpfilefoeBSEWebex.IsChecked != null ? 1 : 0;
                    tndisplaycontractnot = chkdisplaycontractnot.IsChecked == true && chkdisplaycontractnot.IsChecked != null ? 1 : 0;
                    tnEntireClient = chkEntireClient.IsChecked == true && chkEntireClient.IsChecked != null ? 1 : 0;
                    tnEntireFamily = chkEntireFamily.IsChecked == true && chkEntireFamily.IsChecked != null ? 1 : 0;
                    // A new empty collection is started so the summary replies are merged into a
                    // fresh list instead of onto the rows of an earlier load.
                    _MainSTPClient = new ObservableCollection<Model.Institutionalsumm>();
                    grConSelectioncriteria.ItemsSource = null;
                    IsLoading = true;
                    DisableControls(false);
                    tcUseraction = "R";
                    // With no settlement selected, no request is sent, and the loading state set
                    // above is cleared again.
                    mselectedsettle = _Settle.Where(p => p.NSelect.Equals(true)).ToList();
                    if (mselectedsettle.Count > 0)
                    {
                        Createfilter();
                    }
                    else
                    {
                        IsLoading = false;
                        DisableControls(true);
                    }
                }
            }
            #endregion

            #region Catch
            catch (Exception ex)
            {
                // Errors are only logged here; no message is shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
            #endregion
        }
        #endregion

        #region btnInfo_Click
        void btnInfo_Click()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion

        #region btnOk_Click

        /// <summary>
        /// Doubles every single quote so a value can sit inside a quoted SQL literal, e.g. A'B
        /// becomes A''B. Null passes through as null, which string concatenation then treats as
        /// empty.
        /// </summary>
        private static string SqlText(string lcValue)
        {
            return lcValue == null ? null : lcValue.Replace("'", "''");
        }

        /// <summary>
        /// Builds the file request from the grid rows. A batch number is required. With no
        /// settlement text it only starts the settlement load; otherwise it validates, picks the
        /// rows, turns each into filter groups and hands the three filters to Refreshdata.
        /// </summary>
        void btnOk_Click()
        {
            #region try
            try
            {
                if (string.IsNullOrEmpty(ntxtBatchno.Text))
                {
                    MessageHelper.Show("Batch Number can Not be blank", "", ntxtBatchno);
                    return;
                }
                _listSTPClient = new List<Model.Institutionalsumm>();
                if (string.IsNullOrWhiteSpace(cboExchBooktype.Text))
                {
                    // Filldetails answers asynchronously, so the settlement text is still empty at
                    // the next check and nothing more happens on this click.
                    Filldetails("Settlement");
                }
                if (!string.IsNullOrWhiteSpace(cboExchBooktype.Text))
                {
                    // The filters are cleared first because the loop below appends to them.
                    tcCashsettlementfilter = string.Empty; tcExCashsettlementfilter = string.Empty; tcClientfilter = string.Empty;
                    grConSelectioncriteria.ItemsSource = null;
                    IsLoading = true;
                    DisableControls(false);
                    // ValidateControls returns an empty string when at least one settlement is
                    // ticked or settlements were never requested; any other text is shown as the
                    // error below.
                    _Error = ValidateControls();
                    if (string.IsNullOrWhiteSpace(_Error))
                    {
                        tcUseraction = "R";
                        // Picking only marked rows applies on the standalone screen; from an
                        // institutional summary every passed row is used.
                        if (string.IsNullOrWhiteSpace(tcOption))
                        {
                            // Rows marked U that also have a provider; when none qualify, the
                            // fallback below takes every grid row.
                            _listSTPClient = _MainSTPClient.Where(p => p.RowState.Equals("U") && !string.IsNullOrWhiteSpace(p.icProvider)).ToList();
                        }

                        if (_listSTPClient.Count.Equals(0))
                        {
                            _listSTPClient = new List<Model.Institutionalsumm>(_MainSTPClient);
                        }

                        // Each row adds one group to all three filters. OrCond is or for every row
                        // but the last, so two rows give ( ...row one... ) or ( ...row two... )
                        // with no trailing or. Text values are quoted after SqlText, while vallan
                        // and the institutional marker go in unquoted as numbers.
                        for (var l = 0; l <= _listSTPClient.Count - 1; l++)
                        {
                            // These two menus and the cash summary option filter the sauda and
                            // Exsauda tables; every other case filters Fosauda and FoExsauda on
                            // the same columns.
                            if (tcMenuOption.Equals("brexpindfl2348") || tcMenuOption.Equals("brexpStpFile") ||
                                tcOption.Equals("Institutional Summary-Cash"))
                            {
                                OrCond = (l != _listSTPClient.Count - 1) ? "or" : string.Empty;
                                tcCashsettlementfilter = tcCashsettlementfilter + " ( sauda.exchcode='" + SqlText(_listSTPClient[l].icExchCode) + "' ";
                                tcCashsettlementfilter = tcCashsettlementfilter + " and sauda.Vallan=" + _listSTPClient[l].inVallan + " ";
                                tcCashsettlementfilter = tcCashsettlementfilter + " and sauda.oOwncode ='" + SqlText(_listSTPClient[l].icClientcode) + "' ";
                                tcCashsettlementfilter = tcCashsettlementfilter + " and sauda.Compcode='" + SqlText(_listSTPClient[l].icScripcode) + "' ";

                                tcCashsettlementfilter = tcCashsettlementfilter + " and sauda.ninstitutionalmarker=" + _listSTPClient[l].inInstMark + " ";
                                tcCashsettlementfilter = tcCashsettlementfilter + " and sauda.egroup='" + SqlText(_listSTPClient[l].icBooktypecode) + "') " + OrCond;

                                // The Ex filter keeps only exchange, settlement and book type, so
                                // it matches every client and scrip of that settlement.
                                tcExCashsettlementfilter = tcExCashsettlementfilter + " ( Exsauda.Exchcode='" + SqlText(_listSTPClient[l].icExchCode) + "' ";
                                tcExCashsettlementfilter = tcExCashsettlementfilter + " and Exsauda.Vallan=" + _listSTPClient[l].inVallan + " ";
                                tcExCashsettlementfilter = tcExCashsettlementfilter + " and Exsauda.egroup='" + SqlText(_listSTPClient[l].icBooktypecode) + "') " + OrCond;

                                // The client filter repeats client, scrip and institutional marker
                                // without exchange or settlement.
                                tcClientfilter = tcClientfilter + " (sauda.oowncode ='" + SqlText(_listSTPClient[l].icClientcode) + "' ";
                                tcClientfilter = tcClientfilter + " and sauda.compcode='" + SqlText(_listSTPClient[l].icScripcode) + "' ";
                                tcClientfilter = tcClientfilter + " and sauda.ninstitutionalmarker=" + _listSTPClient[l].inInstMark + " ) " + OrCond;
                            }
                            else
                            {
                                OrCond = (l != _listSTPClient.Count - 1) ? "or" : string.Empty;
                                tcCashsettlementfilter = tcCashsettlementfilter + " ( Fosauda.exchcode='" + SqlText(_listSTPClient[l].icExchCode) + "' ";
                                tcCashsettlementfilter = tcCashsettlementfilter + " and Fosauda.vallan=" + _listSTPClient[l].inVallan + " ";
                                tcCashsettlementfilter = tcCashsettlementfilter + " and Fosauda.oowncode ='" + SqlText(_listSTPClient[l].icClientcode) + "' ";
                                tcCashsettlementfilter = tcCashsettlementfilter + " and Fosauda.compcode='" + SqlText(_listSTPClient[l].icScripcode) + "'  ";
                                
                                tcCashsettlementfilter = tcCashsettlementfilter + " and Fosauda.ninstitutionalmarker=" + _listSTPClient[l].inInstMark + " ";
                                tcCashsettlementfilter = tcCashsettlementfilter + " and Fosauda.egroup='" + SqlText(_listSTPClient[l].icBooktypecode) + "') " + OrCond;

                                tcExCashsettlementfilter = tcExCashsettlementfilter + " ( FoExsauda.exchcode='" + SqlText(_listSTPClient[l].icExchCode) + "' ";
                                tcExCashsettlementfilter = tcExCashsettlementfilter + " and FoExsauda.vallan=" + _listSTPClient[l].inVallan + " ";
                                tcExCashsettlementfilter = tcExCashsettlementfilter + " and FoExsauda.egroup='" + SqlText(_listSTPClient[l].icBooktypecode) + "') " + OrCond;

                                tcClientfilter = tcClientfilter + " (Fosauda.oowncode ='" + SqlText(_listSTPClient[l].icClientcode) + "' ";
                                tcClientfilter = tcClientfilter + " and Fosauda.compcode='" + SqlText(_listSTPClient[l].icScripcode) + "' ";
                                
                                tcClientfilter = tcClientfilter + " and Fosauda.ninstitutionalmarker=" + _listSTPClient[l].inInstMark + " ) " + OrCond;
                            }

                        }

                        // Each filter is wrapped as and ( ... ) so it can follow other conditions.
                        // With no rows at all, Refreshdata sends nothing because _MainSTPClient is
                        // empty.
                        tcClientfilter = " and (" + tcClientfilter + ")";
                        tcCashsettlementfilter = " and (" + tcCashsettlementfilter + ")";
                        tcExCashsettlementfilter = " and (" + tcExCashsettlementfilter + ")";

                        Refreshdata(tcCashsettlementfilter, tcExCashsettlementfilter, tcClientfilter);
                    }
                    else
                    {
                        // On a validation message Export is turned off and Refresh on, so the user
                        // can load settlements again.
                        MessageHelper.Show(_Error);
                        IsLoading = false;
                        btnBasic.EnableButton(ButtonType.Export, false);
                        btnBasic.EnableButton(ButtonType.Refresh, true);
                    }
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
            #endregion
        }
        #endregion

        #region btnExcel_click
        /// <summary>
        /// Exports the selection grid through ExportToExcel, passing icClientname and Cyan as the
        /// field and colour arguments; a non-empty returned string is shown to the user. Nothing is
        /// exported while the grid has no items source.
        /// </summary>
        void btnExcel_click()
        {
            #region try
            try
            {
                Cursor = Cursors.Wait;
                lcFieldname = "icClientname"; lcColorStyle = "Cyan";
                if (grConSelectioncriteria.ItemsSource != null)
                {
                    sRepHdr = "STP Export Deatils ";
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grConSelectioncriteria, "STP Export Client", "STPExport", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Excel");
                    }
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                    Cursor = Cursors.Arrow;
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                Cursor = Cursors.Arrow;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }
        #endregion

        #region ActionFunction

        /// <summary>
        /// Connects the shared button bar to this screen: each lambda runs one handler and returns
        /// true to the bar.
        /// </summary>
        private void ActionFunction()
        {
            btnBasic.OkFunc = (() =>
            {
                btnOk_Click();
                return true;
            });

            btnBasic.ExportToExcelFunc = (() =>
            {
                btnExcel_click();
                return true;
            });

            btnBasic.RefreshFunc = (() =>
            {
                btnRefresh_click();
                return true;
            });

            btnBasic.InfoFunc = (() =>
            {
                btnInfo_Click();
                return true;
            });
        }

        #endregion

        #region ------------:>Set Record   <--------------
        /// <summary>
        /// Applies the starting state: entire client and entire family ticked with their lookups
        /// disabled, the first item of each combo selected, and the new-format box ticked.
        /// </summary>
        void Setrecord()
        {
            chkEntireClient.IsChecked = true;
            chkEntireFamily.IsChecked = true;
            chkBrokreductionby01paisa.IsChecked = true;
            leFamily.IsEnabled = false;
            leClient.IsEnabled = false;
            cboSTPcriteria.SelectedIndex = 0;
            cboClientStatus.SelectedIndex = 0;
            cboFamilyStatus.SelectedIndex = 0;
            cboSTPProvider.SelectedIndex = 0;
            cboFileCreation.SelectedIndex = 0;
            chkNSEITnewformat.IsChecked = true;
        }
        #endregion

        #region ------------:>Controls & Events   <--------------

        #region   . FormInitialize

        /// <summary>
        /// Prepares the screen for its two entry paths. An option containing Institutional Summary
        /// means the caller supplied rows, settlements and a date, which are loaded while the
        /// selection fields are locked. Any other option opens date, batch and settlement entry,
        /// sets today's date and enables only Refresh.
        /// </summary>
        private void FormInitialize(string lcoption, List<Model.getSettlementMaster> mlisttemp, string tdtrdate, List<Model.Institutionalsumm> mlistSTPCl)

        {
            #region try
            try
            {
                // The button callbacks are wired first so they exist on either path.
                ActionFunction();
                _Settle = new List<Model.getSettlementMaster>();
                if (lcoption.Contains("Institutional Summary"))
                {
                    _MainSTPClient = new ObservableCollection<Model.Institutionalsumm>(mlistSTPCl);
                    _Settle = mlisttemp;
                    dtpTransactiondate.IsEnabled = false;
                    // ParseExact with the en-GB culture reads the text day first; any other layout
                    // throws, and the catch below logs it with the rest of this branch left
                    // undone.
                    dtpTransactiondate.EditValue = DateTime.ParseExact(tdtrdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    cboExchBooktype.ItemsSource = _Settle;
                    string b, lcSettno;
                    int lcSetttype;
                    Helper.ExchBookSettle(cboExchBooktype, out b, out lcSettno, out lcSetttype);
                    cboExchBooktype.IsEnabled = false;
                    leClient.IsEnabled = false;
                    leFamily.IsEnabled = false;
                    // On the summary path Ok starts enabled, except that for brexpindfl2348 it
                    // follows lOptionEnable.
                    Enabledisablebuttons((tcMenuOption == "brexpindfl2348") ? lOptionEnable : true, false, false);
                }
                else
                {
                    dtpTransactiondate.IsEnabled = true;
                    ntxtBatchno.IsEnabled = true;
                    cboExchBooktype.IsEnabled = true;
                    dtpTransactiondate.DateTime = DateTime.Now;
                    Enabledisablebuttons(false, true, false);
                    borclSel.Width = 116;
                    // The file type combo can be changed only on the two export menus.
                    cboFileCreation.IsEnabled = (tcMenuOption.Equals("brexpindfl2348") || tcMenuOption.Equals("brexpStpFile")) ? true : false;
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }
        #endregion

        #region ------------:>shortcut key bind  <--------------
        /// <summary>
        /// Fills the shortcut list that the Info button shows; for brexpindfl2348 the Ok entry also
        /// carries the STPDATAFILEEXPORT role name in STr4.
        /// </summary>
        private void ShortCutBind()
        {
            listshortcutinfo = new List<AppControls.tbllds>();
            listshortcutinfo.Add(new AppControls.tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Excute Method", STr4 = (tcMenuOption == "brexpindfl2348") ? "STPDATAFILEEXPORT" : "" });
            listshortcutinfo.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            listshortcutinfo.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            listshortcutinfo.Add(new AppControls.tbllds() { STr1 = "Info", STr2 = "Alt + I", STr3 = "Info" });
            ShortcutKeyInfo.FillGrid(listshortcutinfo, true);
        }
        #endregion

        /// <summary>
        /// Finishes the export once all three provider flags are true and the screen is not in the
        /// combined contract flow: it detaches the file reply handler, clears loading, re-enables
        /// Ok (under lOptionEnable for brexpindfl2348) and closes the host window if there is one.
        /// The file reply handler calls it after each provider block, and any call with a flag
        /// still false does nothing, so only the last call can close. The flags are locals of one
        /// reply, so all three must be set within that reply.
        /// </summary>
        private void Formclose(bool lbftil, bool lbnsdl, bool lbnseit)
        {
            if (lbftil && lbnsdl && lbnseit && !tbContractplusstp)
            {
                mInstSummary.GetSTPClientDetCompleted -= mInstSummary_GetSTPClientDetCompleted;
                IsLoading = false;
                btnBasic.EnableButton(ButtonType.Ok, ((tcMenuOption == "brexpindfl2348") ? lOptionEnable : true));
                if (dxZoom != null)
                {
                    dxZoom.Close();
                }
            }
        }

        #region Enabledisablebuttons

        /// <summary>
        /// Sets the Ok, Refresh and Export buttons in that argument order.
        /// </summary>
        private void Enabledisablebuttons(bool lbOk, bool lbRefresh, bool lbExporttoexcel)
        {
            btnBasic.EnableButton(ButtonType.Ok, lbOk);
            btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
            btnBasic.EnableButton(ButtonType.Export, lbExporttoexcel);
        }
        #endregion

        #region ChangeThemeColor
        /// <summary>
        /// Chooses border brushes for the two framed areas from this control's resources by theme
        /// name; an unlisted theme changes only borclSel. It runs at start and again on every
        /// application theme change.
        /// </summary>
        private void ChangeThemeColor()
        {

            if (ThemeManager.ApplicationThemeName == "Office2010Black")
            {
                borclSel.BorderBrush = (SolidColorBrush)this.Resources["Thm2010Black"];
                lytclsel.BorderBrush = (SolidColorBrush)this.Resources["Thm2010Bor"];
            }
            else if (ThemeManager.ApplicationThemeName == "DeepBlue")
            {
                borclSel.BorderBrush = (SolidColorBrush)this.Resources["ThmDeepBlue"];
                lytclsel.BorderBrush = (SolidColorBrush)this.Resources["ThmFrGrndNrml"];
            }
            else if (ThemeManager.ApplicationThemeName == "Seven")
            {
                borclSel.BorderBrush = (SolidColorBrush)this.Resources["ThmSeven"];
                lytclsel.BorderBrush = (SolidColorBrush)this.Resources["ThmSeven"];
            }
            else if (ThemeManager.ApplicationThemeName == "MetropolisDark")
            {
                borclSel.BorderBrush = (SolidColorBrush)this.Resources["ThmMetroPolis"];
                lytclsel.BorderBrush = (SolidColorBrush)this.Resources["ThmMetroOrange"];
            }
            else if (ThemeManager.ApplicationThemeName == "DXStyle")
            {
                borclSel.BorderBrush = (SolidColorBrush)this.Resources["ThmDevExStyle"];
                lytclsel.BorderBrush = (SolidColorBrush)this.Resources["ThmFrGrndNrml"];
            }
            else if ((ThemeManager.ApplicationThemeName == "Office2007Black") || (ThemeManager.ApplicationThemeName == "Office2007Blue") || (ThemeManager.ApplicationThemeName == "Office2007Silver"))
            {
                borclSel.BorderBrush = (SolidColorBrush)this.Resources["ThmBkGrndNrml"];
                lytclsel.BorderBrush = (SolidColorBrush)this.Resources["ThmOffice2007Black"];
            }
            else
            {
                borclSel.BorderBrush = (SolidColorBrush)this.Resources["ThmBkGrndNrml"];
            }
        }
        #endregion

        #region GetTheme
        private Theme GetTheme(string name)
        {
            Theme t = Theme.FindTheme(name);
            if (t == null)
            {
                t = new DevExpress.Xpf.Core.Theme(name) { IsStandard = true };
                Theme.RegisterTheme(t);
            }
            return t;
        }
        #endregion

        #region Ok data retrieve filter

        /// <summary>
        /// Splits the settlement combo text at ; and each part at - into exchange, book type and
        /// settlement number, sending one summary request per part. For AA-XY-12;BB-XY-15 it sets
        /// the fields and calls GetRefreshclickdate twice, raising LnReccount by 2. Parts without a
        /// - are skipped.
        /// </summary>
        private void Createfilter()
        {
            #region try
            try
            {
                tcExchangecode = string.Empty;
                tcBooktype = string.Empty;
                tnSettlement = 0;
                var lcSettlement = cboExchBooktype.Text;
                var lcSettle = lcSettlement.Split(';');
                if (lcSettle.Length > 0)
                {
                    foreach (string a in lcSettle)
                    {
                        string[] b = a.Split('-');
                        if (b.Length > 1)
                        {
                            tcExchangecode = b[0].Trim();
                            tcBooktype = b[1].Trim();
                            // Convert.ToInt32 throws on a non-numeric third part, which ends the
                            // loop in the catch below while the requests already sent stay
                            // outstanding.
                            tnSettlement = Convert.ToInt32(b[2].Trim());
                            // LnReccount is not reset here; it relies on the previous load having
                            // brought it back to zero.
                            LnReccount++;
                            GetRefreshclickdate();
                        }
                    }
                    // Zero means no request went out, or every send failed and was undone, so no
                    // completion handler will unlock the screen and it is unlocked here.
                    if (LnReccount == 0)
                    {
                        IsLoading = false;
                        Enabledisablebuttons(false, true, false);
                        DisableControls(true);
                    }
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }

        #endregion

        #region getting date retrieve filter

        /// <summary>
        /// Sends the summary request for the settlement held in tcExchangecode, tcBooktype and
        /// tnSettlement. It finds the matching _Settle row for the book type name and the operation
        /// code, and parses the date field as dd/MM/yyyy after Helper.year4Dig. The remaining
        /// arguments are the same fixed values on every call.
        /// </summary>
        private void GetRefreshclickdate()
        {
            #region try
            try
            {
                mExchOper = _Settle.Where(p => p.EXCHCODE.Equals(tcExchangecode.Trim())
                                                                        && p.GROUPCODE.Equals(tcBooktype)
                                                                          && p.VALLAN.Equals(tnSettlement)).ToList();

                // With no matching settlement, index 0 throws and the catch below takes back the
                // count that Createfilter added, so the finish check still reaches zero.
                tcBooktypename = mExchOper[0].GROUPNAME;
                string lctradinglevel = string.Empty;

                var Tdate = DateTime.ParseExact(Helper.year4Dig(dtpTransactiondate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                mInstSummary = ServiceFactory.CreateDayToDayClient();
                // The handler is attached to each new client, so every outstanding request reports
                // to this same method, which detaches it once the count reaches zero.
                mInstSummary.GetInstitutionalsummaryCompleted += mInstSummary_GetInstitutionalsummaryCompleted;
                mInstSummary.GetInstitutionalsummaryAsync(tcExchangecode, tcBooktype, tnSettlement, tcClientfilter, Tdate, 0, 0, false, mExchOper[0].OPERATION,
                                                                   lctradinglevel, 1, 1, 0, 0, 0, 0, 0, "", "CASH", 0, 0, tcBooktypename, 0, null);
            }
            #endregion

            #region catch 
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                LnReccount--;
            }
            #endregion
        }
        #endregion

        #region GetFilepath

        /// <summary>
        /// Requests the output folders for the given financial year; the reply fills tcFTFilename,
        /// tcNSDLfilename and tcNSEITfilename.
        /// </summary>
        private void GetFilepath(string tcfinancialyear)
        {
            mInstSummary = ServiceFactory.CreateDayToDayClient();
            mInstSummary.GetfilepathnameCompleted += mInstSummary_GetfilepathnameCompleted;
            mInstSummary.GetfilepathnameAsync(tcfinancialyear, null);

        }
        #endregion

        #region Gridcolumngenerator
        /// <summary>
        /// Builds grid columns from parallel pipe-separated strings: position n in the header,
        /// width, data type, field name, visible and summary strings all describe column n, so a
        /// column added to one string must be added to all six. The type and summary codes are
        /// passed through to SearchBox.Generate as they stand.
        /// </summary>
        private void Gridcolumngenerator()
        {
            #region try
            try
            {
                grdColumnGenerate = new SearchBox();
                // Selection grid, 24 columns. The visible string hides the eight turnover and
                // other tax columns at positions 16 to 23 and shows Other Charges; the single
                // summary Y sits on Client Code.
                lcFieldHeader = "Exch.|Book Type|Settle|Client Code|Client Name|Scrip Code|Scrip name|Order Number|Batch No.|Status |Contract|CGST %|SGST %|IGST %|UGST %|Turnover Tax CGST|Turnover Tax SGST|Turnover Tax IGST|Turnover Tax UGST|Other Tax CGST|Other Tax SGST|Other Tax IGST|Other Tax UGST|Other Charges";
                lnColumnWidth = "60|100|80|90|120|100|120|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                lcDataType = "C|C|C|C|C|C|C|C|NI|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icScripcode|icScripname|Ordernumber|ininstlot||icContract|nCGSTpercent|nSGSTpercent|nIGSTpercent|nUGSTpercent|NCGSTTURNOVERTAX|NSGSTTURNOVERTAX|NIGSTTURNOVERTAX|NUGSTTURNOVERTAX|NCGSTOTHERTAX|NSGSTOTHERTAX|NIGSTOTHERTAX|NUGSTOTHERTAX|nOthercharges";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y";
                lcColumnSummary = "N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConSelectioncriteria);

                // Export grids of 16 columns each, all visible, with a summary on Client Code;
                // this one and the next differ in column order and in a custodial column where
                // this one has Sebi Regn. No.
                lcFieldHeader = "Exch.|Book Type|Settle|Client Code|Client Name|Client Ex-Code |Contract |Sauda Type |Sebi Regn. No. | Participant CD|Scrip Code|Scrip name|ISIN Code |Quantity |Market |Brokerage ";
                lnColumnWidth = "60|80|80|80|100|80|80|50|80|80|80|100|80|80|80|80";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|NI|N4|N4";
                lcFieldName = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icExcode|icContract|icTrantype|icSebno|icPartcode|icScripcode|icScripname|icIsincode|inQuantity|inMarketrat|nBrokpshar";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConFTExport);

                lcFieldHeader = "Exch.|Book Type|Settle|Client Code|Client Name|Contract |Sauda Type |Client Ex-Code |FM Custodial | Participant CD|Scrip Code|Scrip name|ISIN Code |Quantity |Market |Brokerage ";
                lnColumnWidth = "60|80|80|80|100|80|80|50|80|80|80|100|80|80|80|80";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|NI|N4|N4";
                lcFieldName = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icContract|icTrantype|icExcode|icStpcustodian|icPartcode|icScripcode|icScripname|icIsincode|inQuantity|inMarketrat|nBrokpshar";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConNSDLExport);

                // Trade grid for the sauda rows returned by the file request, 16 columns with a
                // summary on Client Code.
                lcFieldHeader = "Exch.|Book Type|Settle|Client Code|Scrip Code|Buy/Sell|Quantity |Market |Brok. per Contract|Trad. Number |Trade Time |Tran. Type|Order Number|Inst Mark.|Inst. Lot. |Block Deal ";
                lnColumnWidth = "60|80|80|80|80|50|80|80|80|80|100|60|80|80|80|80";
                lcDataType = "C|C|C|C|C|C|NI|N4|NI|C|C|C|C|NI|NI|NI";
                lcFieldName = "icExchCode|icBooktype|inVallan|icClientcode|icScripcode|icBuysell|inQuantity|inMarketrat|inBrokpercontract|icTradenumber|Tradedatetime|icTrantype|Ordernumber|inInstMark|ininstlot|inBlockdeal";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConsauda);

                // Seven columns for the Exsauda rows, which carry no client; the summary here is
                // on Scrip Code.
                lcFieldHeader = "Exch.|Book Type|Settle|Scrip Code|Market |Trad. Number|Order Number";
                lnColumnWidth = "60|80|80|80|80|100|100";
                lcDataType = "C|C|C|C|N4|C|C";
                lcFieldName = "icExchCode|icBooktype|inVallan|icScripcode|inMarketrat|icTradenumber|Ordernumber";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|Y|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConExsauda);
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                // Unlike the other catches, this one shows the error in a message box instead of
                // only logging it.
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name + "");
            }
            #endregion
        }
        #endregion

        #region GetSTPBatch
        /// <summary>
        /// Requests the last batch number; the reply adds one and puts it in the batch box.
        /// </summary>
        private void GetSTPBatch()
        {

            mInstSummary = ServiceFactory.CreateDayToDayClient();
            mInstSummary.GetBatchnoCompleted += mInstSummary_GetBatchnoCompleted;
            mInstSummary.GetBatchnoAsync(null);
        }
        #endregion

        #region Validate Controls
        /// <summary>
        /// Returns an empty string when the input is acceptable. With settlements loaded, at least
        /// one must be ticked; with none loaded, the no-settlement message appears only if the Tab
        /// key requested them, so a screen that never requested settlements passes.
        /// </summary>
        string ValidateControls()
        {
            var mmessagestr = string.Empty;

            if (_Settle.Count > 0)
            {
                var lslsettlement = _Settle.Where(p => p.NSelect.Equals(true)).ToList();
                if (lslsettlement.Count == 0)
                {
                    mmessagestr = "Select at least 1 Settlement.";
                }
            }
            else
            {
                if (lbtabkey)
                    mmessagestr = "Settlement Details does not exist for the Criteria Selected by You.";
            }

            return mmessagestr;
        }
        #endregion

        #region DisableControls

        /// <summary>
        /// Locks (false) or unlocks (true) the selection inputs around a running request.
        /// </summary>
        private void DisableControls(bool lbEnable)
        {
            cboExchBooktype.IsEnabled = lbEnable;
            cboFileCreation.IsEnabled = ((tcOption.Equals("Institutional Summary-Cash") || tcMenuOption.Equals("brexpindfl2348") || tcMenuOption.Equals("brexpStpFile")) ? lbEnable : false);
            cboFileCreation.IsEnabled = lbEnable;
            cboSTPcriteria.IsEnabled = lbEnable;
            cboSTPProvider.IsEnabled = lbEnable;
            chkBrokreductionby01paisa.IsEnabled = chkSingleStp.IsEnabled = lbEnable;
            chkdisplaycontractnot.IsEnabled = lbEnable;
            chkEnablestpfilefoeBSEWebex.IsEnabled = lbEnable;
            chkEntireClient.IsEnabled = IsEnabled;
            chkEntireFamily.IsEnabled = IsEnabled;
            ntxtBatchno.IsEnabled = IsEnabled;
            ntxtTotalCustSTPRecs.IsEnabled = lbEnable;
            ntxtTotalhanddelSTP.IsEnabled = lbEnable;
        }
        #endregion

        #region refreshdata

        /// <summary>
        /// Sends the file request with the three filters, the parsed date, the batch number from
        /// the box, the file type and provider texts, the three folder paths and the option flags.
        /// lsError carries the rows marked U. Nothing is sent while the grid is empty, and a
        /// non-numeric batch text makes Convert.ToInt32 throw into the catch below.
        /// </summary>
        private void Refreshdata(string tccashfilter, string tcExcashfilter, string lcClientfilter)
        {
            #region try
            try
            {
                tdTrandate = DateTime.ParseExact(Helper.year4Dig(dtpTransactiondate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                mInstSummary = ServiceFactory.CreateDayToDayClient();

                tnBatchnumber = Convert.ToInt32(ntxtBatchno.Text);
                var lsError = new List<Model.Institutionalsumm>();
                if (_MainSTPClient.Count > 0)
                {
                    lsError = _MainSTPClient.Where(p => p.RowState.Equals("U")).ToList();
                    mInstSummary.GetSTPClientDetCompleted += mInstSummary_GetSTPClientDetCompleted;
                    // The boolean is true for brexpindfl2348 and the cash summary option; the
                    // single and new-format checkboxes go as 1 or 0.
                    mInstSummary.GetSTPClientDetAsync(tccashfilter, tcExcashfilter, lcClientfilter, tdTrandate, cboFileCreation.DisplayText, tnBatchnumber,
                                                                                                cboSTPProvider.DisplayText, tcFTFilename, tcNSDLfilename, tcNSEITfilename, ((tcMenuOption.Equals("brexpindfl2348") || tcOption.Equals("Institutional Summary-Cash")) ? true : false), lsError,
                                                                                                chkSingleStp.IsChecked == true ? 1 : 0, chkNewFormat.IsChecked == true ? 1 : 0);
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
            #endregion
        }
        #endregion

        #region Filldetails
        /// <summary>
        /// Starts one of two lookups. SETTLEMENT, in any letter case, requests settlement details
        /// for the picked date. Any other option needs settlement text, requests the family or
        /// client list and stores the option in gcOption for the reply handler.
        /// </summary>
        void Filldetails(string lcOption)
        {
            #region try

            try
            {
                // The date is parsed before the branch, so an unreadable date text stops either
                // lookup in the outer catch.
                tdTrandate = DateTime.ParseExact(Helper.year4Dig(dtpTransactiondate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                if (lcOption.ToUpperInvariant() == "SETTLEMENT")
                {
                    #region try
                    try
                    {
                        objService = ServiceFactory.CreateQuanevoDataClient();
                        objService.getSettlementDetailsCompleted += objService_getSettlementDetailsCompleted;
                        // The settlement request uses dtpTransactiondate.DateTime directly, not
                        // the parsed tdTrandate.
                        objService.getSettlementDetailsAsync(0, 9, "", "", 0, dtpTransactiondate.DateTime, "");
                    }
                    #endregion

                    #region catch                   
                    catch (Exception ex)
                    {
                        LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                    }
                    #endregion
                }
                else
                {
                    var tcBoookType = cboExchBooktype.Text;
                    if (string.IsNullOrWhiteSpace(tcBoookType))
                    {
                        MessageHelper.Show("Exchange and Booktype is empty", "", dtpTransactiondate);
                        return;
                    }
                    else
                    {
                        gcOption = lcOption;
                        mInstSummary = ServiceFactory.CreateDayToDayClient();
                        mInstSummary.getfamilyCompleted += mInstSummary_getfamilyCompleted;
                        // The reply goes to mInstSummary_getfamilyCompleted, which fills the
                        // family or client lookup named by gcOption.
                        mInstSummary.getfamilyAsync(tcBoookType, tdTrandate, tcFamilyfilter, lcOption, "");
                    }
                }
            }
            #endregion

            #region catch            
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }
        #endregion

        #region ThemeManager_ApplicationThemeChanged
        void ThemeManager_ApplicationThemeChanged(DependencyObject sender, ThemeChangedRoutedEventArgs e)
        {
            ChangeThemeColor();
        }
        #endregion

        #region Enter keydown event

        /// <summary>
        /// Space opens the client lookup popup while the lookup is enabled.
        /// </summary>
        private void leClient_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key.Equals(Key.Space) && ((MyLookUp)sender).IsEnabled) ((MyLookUp)sender).ShowPopup();
        }
        private void cboSTPcriteria_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key.Equals(Key.Space) && !((ComboBoxEdit)sender).IsEnabled)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }

        }
        #endregion

        #region dtpTransactiondate_keydown

        /// <summary>
        /// Tab on the date starts the settlement load, but only on the standalone screen; lbtabkey
        /// records it for ValidateControls.
        /// </summary>
        private void dtpTransactiondate_keydown(object sender, KeyEventArgs e)
        {

            #region try
            try
            {
                //event for keydown to load details
                if (e.Key.Equals(Key.Tab) && string.IsNullOrWhiteSpace(tcOption))
                {
                    lbtabkey = true;
                    Filldetails("SETTLEMENT");
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }

        #endregion

        #region grVwSelectioncriteria_keydown

        /// <summary>
        /// Space on a grid row flips its RowState between U and A; any other value becomes U. U
        /// rows are the ones btnOk_Click exports and Refreshdata passes as lsError. When no row can
        /// be read, the access throws and the catch logs it.
        /// </summary>
        private void grVwSelectioncriteria_keydown(object sender, KeyEventArgs e)
        {
            #region try
            try
            {
                //keydown event to Inclide or Not
                if (grConSelectioncriteria.ItemsSource != null)
                {
                    if (e.Key.Equals(Key.Space))
                    {
                        loRow = new Model.Institutionalsumm();
                        loRow = grVwSelectioncriteria.FocusedRowData.Row as Model.Institutionalsumm;
                        if (loRow.RowState == "U")
                        {
                            loRow.RowState = "A";
                        }
                        else
                        {
                            loRow.RowState = "U";
                        }
                    }
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }

        #endregion

        #region cboExchBooktype_PopupClosed

        /// <summary>
        /// Checks the ticked settlements when the popup closes. Outside brexpStpFile, ticking any
        /// of the FU, YF, YE or FB groups together with other groups is refused: with three ticked
        /// and one of them FU, 1 is less than 3 and the message appears. Otherwise it builds
        /// _SelectedString and passes the combo to Helper.ExchBookSettle, whose result is kept in
        /// strfilter.
        /// </summary>
        private void cboExchBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            #region try
            try
            {

                _listselected = _Settle.Where(p => p.NSelect.Equals(true)).ToList();
                if (_listselected != null && _listselected.Count > 0)
                {
                    var lcCount = _listselected.Where(p => p.GROUPCODE.Equals("FU") || p.GROUPCODE.Equals("YF") || p.GROUPCODE.Equals("YE") || p.GROUPCODE.Equals("FB")).Count();
                    if (tcMenuOption.Equals("brexpStpFile"))
                    {
                        if (lcCount > 0)
                            if (lcCount > _listselected.Count)
                            {
                                MessageHelper.Show("Different group Selected.");
                                return;
                            }
                    }
                    else
                    {
                        if (lcCount > 0)
                            if (lcCount < _listselected.Count)
                            {
                                MessageHelper.Show("Different group Selected.");
                                return;
                            }

                    }
                    _SelectedString = string.Empty;
                    for (int i = 0; i < _listselected.Count; i++)
                    {
                        // Each settlement adds exchange,name,vallan; so two settlements give
                        // A,N1,5; B,N2,7; and the last two characters are cut below.
                        _SelectedString += string.Format("{0},{1},{2}; ", _listselected[i].EXCHCODE, _listselected[i].GROUPNAME, _listselected[i].VALLAN);

                    }
                    // Removes the final semicolon and space.
                    if (_SelectedString.Length > 0) _SelectedString = _SelectedString.Substring(0, _SelectedString.Length - 2);

                    exch = string.Empty;
                    int lnsettement = 0;
                    strfilter = Helper.ExchBookSettle(cboExchBooktype, out exch, out exch, out lnsettement);
                }
                else
                {
                    // Nothing ticked clears the combo text, so the next Ok click reloads
                    // settlements instead of exporting.
                    cboExchBooktype.Text = string.Empty;
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }

        #endregion

        #region leClient_PopupClosed

        private void leClient_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Hands the closed client lookup and the client list to DataSelection.
            DataSelection.leClientPopupclosed(leClient, _listClient);
        }

        #endregion

        #region leFamily_PopupClosed

        private void leFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {

            // Hands the family lookup, the client lookup and both lists to DataSelection together.
            DataSelection.leFamilywithclientpopupclosed(leFamily, leClient, _listFamily, _listClient);

        }

        #endregion

        #region chkEntireFamily_Editvaluechanged
        /// <summary>
        /// Ticked disables the family lookup and sets tnEntireFamily to 0; unticked enables it,
        /// sets 1 and, on the standalone screen, requests the family list.
        /// </summary>
        private void chkEntireFamily_Editvaluechanged(object sender, EditValueChangedEventArgs e)
        {

            leFamily.IsEnabled = ((bool)e.NewValue ? false : true); tnEntireFamily = ((bool)e.NewValue ? 0 : 1);
            if (!((bool)e.NewValue) && string.IsNullOrWhiteSpace(tcOption))
            {
                Filldetails("FAMILY");
            }
        }
        #endregion

        #region chkEntireClient_Editvaluechanged
        /// <summary>
        /// Ticked disables the client lookup and sets tnEntireClient to 0; unticked enables it,
        /// sets 1 and, on the standalone screen, requests the client list.
        /// </summary>
        private void chkEntireClient_Editvaluechanged(object sender, EditValueChangedEventArgs e)
        {

            leClient.IsEnabled = ((bool)e.NewValue ? false : true); tnEntireClient = ((bool)e.NewValue ? 0 : 1);

            if (!((bool)e.NewValue) && string.IsNullOrWhiteSpace(tcOption))
            {
                Filldetails("CLIENT");
            }
        }
        #endregion

        #region tbFTExport_Gotfocus

        /// <summary>
        /// When the tab gets focus, fills its grid with the rows whose trimmed icProvider equals
        /// this tab's provider code. With no match the grid keeps what it showed before. A row with
        /// a null icProvider makes Trim throw, and the catch logs it with the grid unchanged. The
        /// next two handlers do the same for the other two codes.
        /// </summary>
        private void tbFTExport_Gotfocus(object sender, RoutedEventArgs e)
        {
            #region try 
            try
            {
                _listFTIL = _MainSTPClient.Where(p => p.icProvider.Trim().Equals("FTIL")).ToList();
                if (_listFTIL.Count > 0)
                {
                    grConFTExport.ItemsSource = _listFTIL;
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }
        #endregion

        #region tbNSDLExport_Gotfocus

        private void tbNSDLExport_Gotfocus(object sender, RoutedEventArgs e)
        {
            #region try
            try
            {
                _listFTIL = _MainSTPClient.Where(p => p.icProvider.Trim().Equals("NSDL")).ToList();
                if (_listFTIL.Count > 0)
                {
                    grConNSDLExport.ItemsSource = _listFTIL;
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion 
        }
        #endregion

        #region tbNSEITExport_Gotfocus

        private void tbNSEITExport_Gotfocus(object sender, RoutedEventArgs e)
        {
            #region try
            try
            {
                _listFTIL = _MainSTPClient.Where(p => p.icProvider.Trim().Equals("NSE.IT")).ToList();
                if (_listFTIL.Count > 0)
                {
                    grConNSEITExport.ItemsSource = _listFTIL;
                }
            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion 
        }
        #endregion

        #region EVENTS

        #region mInstSummary_GetInstitutionalsummaryCompleted

        /// <summary>
        /// Handles one settlement's summary reply. It decrements LnReccount first, appends the
        /// reply to a copy of _MainSTPClient and rebinds the grid. Only the reply that brings the
        /// count to zero finishes: with rows it reopens the date, clears lbtabkey and enables Ok
        /// and Export; with none it reports no details and re-enables Refresh. The handler stays
        /// attached until then so the later replies still arrive.
        /// </summary>
        void mInstSummary_GetInstitutionalsummaryCompleted(object sender, DayToDayProxy.GetInstitutionalsummaryCompletedEventArgs e)
        {
            #region Try

            try
            {
                LnReccount--;
                Fillgrid = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.Institutionalsumm>>(e.Result, out Fillgrid))
                {
                    // A new collection is built each time instead of adding to the bound one, so
                    // the grid is rebound once per reply.
                    loTemp = new List<Model.Institutionalsumm>(_MainSTPClient);
                    loTemp.AddRange(Fillgrid);
                    _MainSTPClient = null;
                    _MainSTPClient = new ObservableCollection<Model.Institutionalsumm>(loTemp);
                    grConSelectioncriteria.ItemsSource = _MainSTPClient;
                }
                if ((LnReccount == 0) && (_MainSTPClient.Count > 0))
                {

                    IsLoading = false;
                    mInstSummary.GetInstitutionalsummaryCompleted -= mInstSummary_GetInstitutionalsummaryCompleted;
                    dtpTransactiondate.IsEnabled = true;
                    tcUseraction = string.Empty;
                    lbtabkey = false;
                    // After a load with rows, the other inputs stay locked; only the date was
                    // reopened above.
                    DisableControls(false);
                    Enabledisablebuttons((tcMenuOption == "brexpindfl2348") ? lOptionEnable : true, false, true);
                }
                if ((LnReccount == 0) && (_MainSTPClient.Count == 0))
                {
                    MessageHelper.Show("No Details for selected criteria", "Refresh", dtpTransactiondate);
                    mInstSummary.GetInstitutionalsummaryCompleted -= mInstSummary_GetInstitutionalsummaryCompleted;
                    Enabledisablebuttons(false, true, false);
                    DisableControls(true);
                    IsLoading = false;
                }
            }
            #endregion

            #region Catch

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                Enabledisablebuttons(false, true, false);
                DisableControls(true);
            }
            #endregion
        }


        #endregion

        #region . mInstSummary_GetfilepathnameCompleted

        /// <summary>
        /// Reads the three folder paths from the first record of the reply. An error or failed
        /// decompression leaves them as they were, and an empty list makes index 0 throw into the
        /// catch below.
        /// </summary>
        void mInstSummary_GetfilepathnameCompleted(object sender, DayToDayProxy.GetfilepathnameCompletedEventArgs e)
        {
            #region try
            try
            {
                mInstSummary.GetfilepathnameCompleted -= mInstSummary_GetfilepathnameCompleted;
                _Filepathname = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.Filepathname>>(e.Result, out _Filepathname))
                {
                    tcFTFilename = _Filepathname[0].cFilepathforFT;
                    tcNSDLfilename = _Filepathname[0].cFilepathforNSDL;
                    tcNSEITfilename = _Filepathname[0].cFilepathforNSEIT;
                }


            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }
        #endregion

        #region GetBatchnoCompleted
        /// <summary>
        /// Sets the batch box to the last batch number plus one, e.g. 41 gives 42. The null check
        /// covers a reply arriving after Dispose has cleared the client; an empty list makes index
        /// 0 throw and is logged.
        /// </summary>
        void mInstSummary_GetBatchnoCompleted(object sender, DayToDayProxy.GetBatchnoCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (mInstSummary == null)
                    return;
                mInstSummary.GetBatchnoCompleted -= mInstSummary_GetBatchnoCompleted;
                loBatch = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.OrderTradeDet>>(e.Result, out loBatch))
                {
                    tnBatchnumber = loBatch[0].nBatchnumber + 1;
                    ntxtBatchno.Text = Convert.ToString(tnBatchnumber);
                }
            }
            #region Catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }
        #endregion

        #region mInstSummary_GetSTPClientDetCompleted

        /// <summary>
        /// Handles the file reply. mContainer holds the grid rows at index 0, the sauda rows at 1,
        /// the Exsauda rows at 2 and zip files at 3 for tnFTcount, 5 for tnNSDLcount and 4 for
        /// tnNSEITcount, used when that count is above 1. A count of exactly 1 takes the single
        /// file from the event arguments, and 0 means no file. Each provider block ends by setting
        /// its flag and calling Formclose.
        /// </summary>
        void mInstSummary_GetSTPClientDetCompleted(object sender, DayToDayProxy.GetSTPClientDetCompletedEventArgs e)
        {
            #region try
            try
            {
                // Loading is cleared before any prompt or dialog below is shown.
                IsLoading = false;
                tnReccount--;
                mContainer = null;
                Fillgrid = null;
                Fillgrid1 = null;
                Fillgrid2 = null;
                _FileNameFTIL = string.Empty; _FileNameNSEIT = string.Empty; _FileNameNSDL = string.Empty;
                bool lbftil = false, lbnsdl = false, lbnseit = false;

                fileFolderPath = Helper.getDownloadPath("");

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mContainer))
                {
                    // Default extension from the first three characters of the file type text,
                    // lower-cased: a text starting CSV gives .csv. A text shorter than three
                    // characters makes Substring throw into the catch below.
                    FileExt = "." + cboFileCreation.DisplayText.Substring(0, 3).ToLower();

                    // The returned rows replace the selection grid content, while the sauda lists
                    // below are appended to.
                    Fillgrid = DeCompressor.Execute<List<Model.Institutionalsumm>>(mContainer[0].ListItem, "");
                    if (Fillgrid.Count > 0)
                    {
                        loTemp = new List<Model.Institutionalsumm>();
                        loTemp.AddRange(Fillgrid);

                        _Stpclient = null;
                        _Stpclient = new ObservableCollection<Model.Institutionalsumm>(loTemp);
                        grConSelectioncriteria.ItemsSource = _Stpclient;
                        grConSelectioncriteria.RefreshData();

                        Fillgrid1 = DeCompressor.Execute<List<Model.Institutionalsumm>>(mContainer[1].ListItem, "");
                        if (Fillgrid1 != null && Fillgrid1.Count > 0)
                        {
                            _SaudaClient.AddRange(Fillgrid1);
                            grConsauda.ItemsSource = _SaudaClient;
                            grConsauda.RefreshData();
                        }

                        Fillgrid2 = DeCompressor.Execute<List<Model.Institutionalsumm>>(mContainer[2].ListItem, "");

                        if (Fillgrid2.Count > 0)
                        {
                            _ExSaudaClient.AddRange(Fillgrid2);
                            grConExsauda.ItemsSource = _ExSaudaClient;
                            grConExsauda.RefreshData();
                        }

                        // Export is enabled as soon as rows are shown, before any file is saved.
                        btnBasic.EnableButton(ButtonType.Export, true);
                        // First provider block: no files, so its flag is set at once.
                        if (e.tnFTcount.Equals(0))
                        {
                            lbftil = true;
                            Formclose(lbftil, lbnsdl, lbnseit);
                        }
                        else
                        {
                            // More than one file arrives as a zip in mContainer[3], and its name
                            // gets a provider prefix for the save dialog.
                            if (e.tnFTcount > 1)
                            {
                                _GetfileFTIL = new Model.clsZipFile();
                                _GetfileFTIL = DeCompressor.Execute<Model.clsZipFile>(mContainer[3].ListItem, "");
                                _FileNameFTIL = "FTIL_" + _GetfileFTIL.ZipName;
                                // With a configured folder the zip is written through
                                // PrintFactory.WriteFile, and the returned text is shown as the
                                // saved path.
                                if (!string.IsNullOrWhiteSpace(tcFTFilename))
                                {
                                    FileDet = PrintFactory.WriteFile(_GetfileFTIL.ZipStream, _GetfileFTIL.ZipName, tcFTFilename);
                                    MessageHelper.Show("Files has been saved on this Path :- " + FileDet);

                                    lbftil = true;
                                    Formclose(lbftil, lbnsdl, lbnseit);
                                }
                                else
                                {
                                    ErrorWindow.Result lres;
                                    lres = MessageHelper.Show("Do you want to Save ?", "FTIL File Save", MsgBoxBtnType.YesNo);
                                    // Only the Ok result continues; any other answer leaves lbftil
                                    // false, so Formclose cannot finish on this reply.
                                    if (lres == ErrorWindow.Result.Ok)
                                    {
                                        objSFD = new SaveFileDialog();
                                        objSFD.DefaultExt = "*.zip";
                                        objSFD.Filter = "All files (*.zip)|*.zip";
                                        objSFD.DefaultFileName = _FileNameFTIL;
                                        // DefaultFileName is a bare name, so File.Exists and
                                        // File.Delete resolve it against the process's current
                                        // directory.
                                        if (File.Exists(objSFD.DefaultFileName))
                                        {
                                            File.Delete(objSFD.DefaultFileName);
                                        }

                                        // Cancelling the dialog still sets the flag below, so this
                                        // provider counts as handled without a file.
                                        if (objSFD.ShowDialog() == true)
                                        {
                                            StartLoadingPanel("Saving File");
                                            // The zip bytes are written unchanged; the loading
                                            // panel shows only while writing.
                                            BinaryWriter sw = new BinaryWriter(objSFD.OpenFile());
                                            sw.Write(_GetfileFTIL.ZipStream);
                                            sw.Close();
                                            IsLoading = false;
                                        }

                                        lbftil = true;
                                        Formclose(lbftil, lbnsdl, lbnseit);
                                    }

                                }
                            }
                            else if (e.tnFTcount.Equals(1))
                            {

                                // A single file arrives in the event arguments. Its extension is
                                // taken from the first dot in the name, e.g. R1.txt gives .txt; a
                                // name with no dot or a leading dot keeps the extension chosen
                                // earlier.
                                int Lnindex = e.tcFTfilename.ZipName.IndexOf(".");
                                if (Lnindex > 0)
                                {
                                    FileExt = e.tcFTfilename.ZipName.Substring(Lnindex);
                                }
                                // DeCompressor.UnZip returns bytes, which are read back as text
                                // through a StreamReader and written out again as text.
                                MemoryStream m_oMemoryStream = new MemoryStream(DeCompressor.UnZip(e.tcFTfilename, true, FileExt, "", false));
                                StreamReader m_oStreamReader = new StreamReader(m_oMemoryStream);

                                if (!string.IsNullOrWhiteSpace(tcFTFilename))
                                {
                                    // The folder is created when missing, and the file is written
                                    // inside it under its returned name.
                                    if (!Directory.Exists(tcFTFilename))
                                    {
                                        Directory.CreateDirectory(tcFTFilename);
                                    }

                                    // The path is the folder, a backslash and the returned name;
                                    // StreamWriter writes with its default UTF-8 encoding.
                                    StreamWriter m_oStreamWriter = new StreamWriter(tcFTFilename + "\\" + e.tcFTfilename.ZipName);
                                    m_oStreamWriter.Write(m_oStreamReader.ReadToEnd());
                                    m_oStreamWriter.Close();

                                    MessageHelper.Show("Files has been saved on this Path :- " + tcFTFilename);
                                    lbftil = true;
                                    Formclose(lbftil, lbnsdl, lbnseit);
                                }
                                else
                                {
                                    ErrorWindow.Result lres;
                                    // Three-button prompt; only Ok continues, and any other answer
                                    // leaves the flag false.
                                    lres = MessageHelper.Show("Would you like to download the file ? ", "Download File", MsgBoxBtnType.YesNoCancel);
                                    if (lres == ErrorWindow.Result.Ok)
                                    {
                                        objSFD = new SaveFileDialog();
                                        objSFD.DefaultExt = "*.txt";
                                        objSFD.Filter = "All files (*.txt)|*.txt";
                                        // Backslashes are stripped from the returned name before
                                        // it becomes the default file name, e.g. sub\R1.txt
                                        // becomes subR1.txt.
                                        objSFD.DefaultFileName = e.tcFTfilename.ZipName.Replace("\\", "");
                                        if (File.Exists(objSFD.DefaultFileName))
                                        {
                                            File.Delete(objSFD.DefaultFileName);
                                        }
                                        if (objSFD.ShowDialog() == true)
                                        {
                                            StreamWriter sw = new StreamWriter(objSFD.OpenFile());
                                            sw.Write(m_oStreamReader.ReadToEnd());
                                            sw.Close();
                                        }
                                        lbftil = true;
                                        Formclose(lbftil, lbnsdl, lbnseit);
                                    }
                                }
                            }
                        }

                        // Second provider block, the same steps as the first, using tnNSDLcount,
                        // tcNSDLfilename and container index 5.
                        if (e.tnNSDLcount.Equals(0))
                        {
                            lbnsdl = true;
                            Formclose(lbftil, lbnsdl, lbnseit);
                        }
                        else
                        {
                            if (e.tnNSDLcount > 1)
                            {
                                _GetfileNSDL = new Model.clsZipFile();
                                _GetfileNSDL = DeCompressor.Execute<Model.clsZipFile>(mContainer[5].ListItem, "");
                                _FileNameNSDL = "NSDL_" + _GetfileNSDL.ZipName;
                                if (!string.IsNullOrWhiteSpace(tcNSDLfilename))
                                {
                                    String tcout = PrintFactory.WriteFile(_GetfileNSDL.ZipStream, _GetfileNSDL.ZipName, tcNSDLfilename);
                                    MessageHelper.Show("Files has been saved on this Path :- " + tcout);
                                    lbnsdl = true;

                                    Formclose(lbftil, lbnsdl, lbnseit);
                                }
                                else
                                {
                                    ErrorWindow.Result lres;
                                    lres = MessageHelper.Show("Do you want to Save ?", "NSDL File Save", MsgBoxBtnType.YesNo);
                                    if (lres == ErrorWindow.Result.Ok)
                                    {
                                        var objSFDNSDL = new SaveFileDialog();
                                        objSFDNSDL.DefaultExt = "*.zip";
                                        objSFDNSDL.Filter = "All files (*.zip)|*.zip";
                                        objSFDNSDL.DefaultFileName = _FileNameNSDL;
                                        if (File.Exists(objSFDNSDL.DefaultFileName))
                                        {
                                            File.Delete(objSFDNSDL.DefaultFileName);
                                        }

                                        if (objSFDNSDL.ShowDialog() == true)
                                        {
                                            StartLoadingPanel("Saving File");
                                            BinaryWriter sw = new BinaryWriter(objSFDNSDL.OpenFile());
                                            sw.Write(_GetfileNSDL.ZipStream);
                                            sw.Close();
                                            IsLoading = false;
                                        }
                                        lbnsdl = true;

                                        Formclose(lbftil, lbnsdl, lbnseit);
                                    }
                                }
                            }
                            else if (e.tnNSDLcount.Equals(1))
                            {
                                int Lnindex = e.tcNSDLfilename.ZipName.IndexOf(".");
                                if (Lnindex > 0)
                                {
                                    FileExt = e.tcNSDLfilename.ZipName.Substring(Lnindex);
                                }
                                MemoryStream m_oMemoryStream = new MemoryStream(DeCompressor.UnZip(e.tcNSDLfilename, true, FileExt, "", false));
                                StreamReader m_oStreamReader = new StreamReader(m_oMemoryStream);

                                if (!string.IsNullOrWhiteSpace(tcNSDLfilename))
                                {
                                    if (!Directory.Exists(tcNSDLfilename))
                                    {
                                        Directory.CreateDirectory(tcNSDLfilename);
                                    }

                                    StreamWriter m_oStreamWriter = new StreamWriter(tcNSDLfilename + "\\" + e.tcNSDLfilename.ZipName);
                                    m_oStreamWriter.Write(m_oStreamReader.ReadToEnd());
                                    m_oStreamWriter.Close();

                                    MessageHelper.Show("Files has been saved on this Path :- " + tcNSDLfilename);
                                    lbnsdl = true;
                                    Formclose(lbftil, lbnsdl, lbnseit);
                                }
                                else
                                {
                                    ErrorWindow.Result lres;

                                    lres = MessageHelper.Show("Would you like to download the file ? ", "Download File", MsgBoxBtnType.YesNoCancel);
                                    if (lres == ErrorWindow.Result.Ok)
                                    {
                                        objSFD = new SaveFileDialog();
                                        objSFD.DefaultExt = "*.txt";
                                        objSFD.Filter = "All files (*.txt)|*.txt";
                                        objSFD.DefaultFileName = e.tcNSDLfilename.ZipName.Replace("\\", "");
                                        if (File.Exists(objSFD.DefaultFileName))
                                        {
                                            File.Delete(objSFD.DefaultFileName);
                                        }
                                        if (objSFD.ShowDialog() == true)
                                        {
                                            StreamWriter sw = new StreamWriter(objSFD.OpenFile());
                                            sw.Write(m_oStreamReader.ReadToEnd());
                                            sw.Close();
                                        }
                                        lbnsdl = true;

                                        Formclose(lbftil, lbnsdl, lbnseit);
                                    }
                                }
                            }
                        }
                        // Third provider block, the same steps as the first, using tnNSEITcount,
                        // tcNSEITfilename and container index 4.
                        if (e.tnNSEITcount.Equals(0))
                        {
                            lbnseit = true;
                            Formclose(lbftil, lbnsdl, lbnseit);
                        }
                        else
                        {
                            if (e.tnNSEITcount > 1)
                            {
                                _GetfileNseit = new Model.clsZipFile();
                                _GetfileNseit = DeCompressor.Execute<Model.clsZipFile>(mContainer[4].ListItem, "");
                                _FileNameNSEIT = "NSEIT_" + _GetfileNseit.ZipName;
                                if (!string.IsNullOrWhiteSpace(tcNSEITfilename))
                                {
                                    String tcout = PrintFactory.WriteFile(_GetfileNseit.ZipStream, _GetfileNseit.ZipName, tcNSEITfilename);
                                    MessageHelper.Show("Files has been saved on this Path :- " + tcout);
                                    lbnseit = true;
                                    Formclose(lbftil, lbnsdl, lbnseit);
                                }
                                else
                                {
                                    ErrorWindow.Result lres;
                                    lres = MessageHelper.Show("Do you want to Save ?", "NSEIT File Save", MsgBoxBtnType.YesNo);
                                    if (lres == ErrorWindow.Result.Ok)
                                    {
                                        objSFD = new SaveFileDialog();
                                        objSFD.DefaultExt = "*.zip";
                                        objSFD.Filter = "All files (*.zip)|*.zip";
                                        objSFD.DefaultFileName = _FileNameNSEIT;
                                        if (File.Exists(objSFD.DefaultFileName))
                                        {
                                            File.Delete(objSFD.DefaultFileName);
                                        }

                                        if (objSFD.ShowDialog() == true)
                                        {
                                            StartLoadingPanel("Saving File");
                                            BinaryWriter sw = new BinaryWriter(objSFD.OpenFile());
                                            sw.Write(_GetfileNseit.ZipStream);
                                            sw.Close();

                                            IsLoading = false;
                                        }
                                        lbnseit = true;
                                        Formclose(lbftil, lbnsdl, lbnseit);
                                    }

                                }
                            }
                            else if (e.tnNSEITcount.Equals(1))
                            {
                                int Lnindex = e.tcNSEITfilename.ZipName.IndexOf(".");
                                if (Lnindex > 0)
                                {
                                    FileExt = e.tcNSEITfilename.ZipName.Substring(Lnindex);
                                }

                                MemoryStream m_oMemoryStream = new MemoryStream(DeCompressor.UnZip(e.tcNSEITfilename, true, FileExt, "", false));

                                StreamReader m_oStreamReader = new StreamReader(m_oMemoryStream);

                                if (!string.IsNullOrWhiteSpace(tcNSEITfilename))
                                {
                                    if (!Directory.Exists(tcNSEITfilename))
                                    {
                                        Directory.CreateDirectory(tcNSEITfilename);
                                    }

                                    StreamWriter m_oStreamWriter = new StreamWriter(tcNSEITfilename + "\\" + e.tcNSEITfilename.ZipName);
                                    m_oStreamWriter.Write(m_oStreamReader.ReadToEnd());
                                    m_oStreamWriter.Close();

                                    MessageHelper.Show("Files has been saved on this Path :- " + tcNSEITfilename);
                                    lbnseit = true;
                                    Formclose(lbftil, lbnsdl, lbnseit);
                                }
                                else
                                {
                                    ErrorWindow.Result lres;
                                    lres = MessageHelper.Show("Would you like to download the file ? ", "Download File", MsgBoxBtnType.YesNoCancel);
                                    if (lres == ErrorWindow.Result.Ok)
                                    {
                                        objSFD = new SaveFileDialog();
                                        objSFD.DefaultExt = "*.txt";
                                        objSFD.Filter = "All files (*.txt)|*.txt";
                                        objSFD.DefaultFileName = e.tcNSEITfilename.ZipName.Replace("\\", "");
                                        if (File.Exists(objSFD.DefaultFileName))
                                        {
                                            File.Delete(objSFD.DefaultFileName);
                                        }
                                        if (objSFD.ShowDialog() == true)
                                        {
                                            StreamWriter sw = new StreamWriter(objSFD.OpenFile());
                                            sw.Write(m_oStreamReader.ReadToEnd());
                                            sw.Close();
                                        }
                                        lbnseit = true;
                                        Formclose(lbftil, lbnsdl, lbnseit);
                                    }
                                }
                            }
                        }
                    }
                }
                else
                {
                    // A failed reply shows the error and re-enables Ok; the flags stay false, so
                    // Formclose is not reached and the reply handler stays attached.
                    MessageHelper.Show(e.Error);
                    IsLoading = false;
                    isClosing = true;
                    btnBasic.EnableButton(ButtonType.Ok, (tcMenuOption == "brexpindfl2348") ? lOptionEnable : true);

                }

            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
            #endregion
        }
        #endregion

        #region full data select enter based event done


        #region objService_getSettlementDetailsCompleted

        /// <summary>
        /// Loads settlements for the date. For brexpindfl2348 it keeps rows whose SEGMENTPERMITTED
        /// is C, plus rows that are D with OPERATION MS, since &amp;&amp; binds tighter than ||;
        /// brexpStpFile keeps D only. It then ticks rows: the listed group codes for
        /// brexpindfl2348, every row for brexpStpFile, none for other menus. If nothing was ticked,
        /// the first row is selected instead.
        /// </summary>
        void objService_getSettlementDetailsCompleted(object sender, QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            #region try
            try
            {
                objService.getSettlementDetailsCompleted -= objService_getSettlementDetailsCompleted;
                _listTemp = new List<Model.getSettlementMaster>();
                // The reply decompresses straight into _Settle, replacing the list set at the
                // start of the method; on failure the combo is emptied below.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.getSettlementMaster>>(e.Result, out _Settle, true))
                {
                    if (_Settle.Count > 0)
                    {
                        if (tcMenuOption.Equals("brexpindfl2348"))
                            _Settle = _Settle.Where(p => p.SEGMENTPERMITTED.Equals("C") || p.SEGMENTPERMITTED.Equals("D") && p.OPERATION.Equals("MS")).ToList();
                        else if (tcMenuOption.Equals("brexpStpFile"))
                            _Settle = _Settle.Where(p => p.SEGMENTPERMITTED.Equals("D")).ToList();


                    }
                    for (int i = 0; i <= _Settle.Count - 1; i++)
                    {
                        if (tcMenuOption.Equals("brexpindfl2348"))
                        {
                            // Group codes ticked by default for brexpindfl2348; the other rows
                            // stay in the combo unticked.
                            if (_Settle[i].GROUPCODE == "NN" || _Settle[i].GROUPCODE == "RM" || _Settle[i].GROUPCODE == "NW"
                                || _Settle[i].GROUPCODE == "NM" || _Settle[i].GROUPCODE == "C" || _Settle[i].GROUPCODE == "TN"
                                || _Settle[i].GROUPCODE == "TW" || _Settle[i].GROUPCODE == "TM" || _Settle[i].GROUPCODE == "O")
                            {
                                _Settle[i].NSelect = true;
                                _listTemp.Add(_Settle[i]);
                            }
                        }
                        else if (tcMenuOption.Equals("brexpStpFile"))
                        {
                            _Settle[i].NSelect = true;
                            _listTemp.Add(_Settle[i]);
                        }
                    }

                    // The combo is bound to every filtered row, and their NSelect values drive the
                    // ticks it shows.
                    cboExchBooktype.ItemsSource = _Settle;
                    if (_listTemp.Count == 0)
                    {
                        cboExchBooktype.SelectedIndex = 0;
                    }
                    string lcBooktype, lcSettlement; int lnSettlement;
                    // The combo and three outputs go to Helper.ExchBookSettle; the outputs are not
                    // used further here.
                    Helper.ExchBookSettle(cboExchBooktype, out lcBooktype, out lcSettlement, out lnSettlement);
                }
                else
                {
                    cboExchBooktype.ItemsSource = null;
                }


            }
            #endregion

            #region catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }
        #endregion

        #region mInstSummary_getfamilyCompleted

        /// <summary>
        /// Fills the family or client lookup chosen by gcOption from mContainer[0]. For clients,
        /// when tnEntireFamily is not 1, the list is narrowed to the clients of each ticked family
        /// and the text is set to the first of them. Finally the first client code of the full list
        /// is selected when there is one.
        /// </summary>
        void mInstSummary_getfamilyCompleted(object sender, DayToDayProxy.getfamilyCompletedEventArgs e)
        {

            #region Try
            try
            {
                mInstSummary.getfamilyCompleted -= mInstSummary_getfamilyCompleted;
                mContainer = null;
                if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mContainer))
                {
                    if (gcOption.ToUpperInvariant() == "FAMILY")
                    {
                        _listFamily = DeCompressor.Execute<List<Model.GetFamilyMaster>>(mContainer[0].ListItem, "");
                        leFamily.ItemsSource = _listFamily;
                        if (_listFamily.Count > 0)
                        {
                            leFamily.SelectedItem = _listFamily.FirstOrDefault().OOWNCODE;
                        }
                    }
                    if (gcOption.ToUpperInvariant() == "CLIENT")
                    {
                        _listClient = DeCompressor.Execute<List<Model.getClientlisttable>>(mContainer[0].ListItem, "");
                        leClient.ItemsSource = _listClient;
                        if (tnEntireFamily != 1)
                        {
                            lcSelect = new List<Model.GetFamilyMaster>();
                            // _listFamily stays null until a family reply has arrived, and then no
                            // family narrows the list.
                            if (_listFamily != null)
                                lcSelect = _listFamily.Where(item => item.NSelect == true).ToList();
                            mobj = new List<Model.getClientlisttable>();
                            foreach (Model.GetFamilyMaster _lcSelect in lcSelect)
                            {
                                // With families F1 and F2 ticked, mobj gets F1's clients sorted by
                                // FIBSACCT followed by F2's, and the lookup shows what has been
                                // gathered so far after each family.
                                mobj.AddRange(_listClient.Where(obj => obj.FAMILY == _lcSelect.OOWNCODE).OrderBy(obj => obj.FIBSACCT).ToList());
                                if (mobj.Count != 0)
                                {
                                    leClient.ItemsSource = mobj;
                                    leClient.Text = mobj.Count > 0 ? mobj.First().OOWNCODE : "";
                                }
                            }
                        }
                        if (_listClient.Count > 0)
                        {
                            leClient.SelectedItem = _listClient.FirstOrDefault().OOWNCODE;
                        }
                    }
                }


            }
            #endregion

            #region Catch
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }
        #endregion

        #endregion

        #endregion

        #endregion

        /// <summary>
        /// Function to pass header name to the form
        /// </summary>
        /// <returns>Header string for the form</returns>
        #region IBaseControl Members
        public string GetTitle()
        {
            return "STP Export";
        }
        #endregion

        #region DefaultFocusableControl

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Focus goes to the date field first, where the Tab key starts the settlement load.
            get { return dtpTransactiondate; }
        }
        #endregion

        /// <summary>
        /// Function to release the memory and clean up
        /// </summary>
        #region CleanUp

        public void Dispose()
        {
            #region  Service Export

            #region mInstSummary
            // Detaches every handler this screen may have on the client now held before aborting
            // it, so a late reply on that client does not reach this screen.
            if (mInstSummary != null)
            {
                mInstSummary.GetSTPClientDetCompleted -= mInstSummary_GetSTPClientDetCompleted;
                mInstSummary.GetInstitutionalsummaryCompleted -= mInstSummary_GetInstitutionalsummaryCompleted;
                mInstSummary.GetfilepathnameCompleted -= mInstSummary_GetfilepathnameCompleted;
                mInstSummary.GetBatchnoCompleted -= mInstSummary_GetBatchnoCompleted;
                mInstSummary.GetSTPClientDetCompleted -= mInstSummary_GetSTPClientDetCompleted;
                mInstSummary.getfamilyCompleted -= mInstSummary_getfamilyCompleted;
                mInstSummary.Abort();
                mInstSummary = null;
            }
            #endregion

            #region OBJservice
            // The settlement client is detached and aborted the same way.
            if (objService != null)
            {
                objService.getSettlementDetailsCompleted -= objService_getSettlementDetailsCompleted;
                objService.Abort();
                objService = null;
            }
            #endregion

            #region _AddonProxy
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;
            }
            #endregion
            #endregion

            #region UIEvents
            // Removes the UI handlers and the static ThemeManager handler; a static event keeps a
            // reference to this control until it is detached.
            leClient.KeyDown -= leClient_KeyDown;
            cboSTPcriteria.KeyDown -= cboSTPcriteria_KeyDown;
            dtpTransactiondate.KeyDown -= dtpTransactiondate_keydown;
            grVwSelectioncriteria.KeyDown -= grVwSelectioncriteria_keydown;
            cboExchBooktype.PopupClosed -= cboExchBooktype_PopupClosed;
            leClient.PopupClosed -= leClient_PopupClosed;
            leFamily.PopupClosed -= leFamily_PopupClosed;
            chkEntireFamily.EditValueChanged -= chkEntireFamily_Editvaluechanged;
            chkEntireClient.EditValueChanged -= chkEntireClient_Editvaluechanged;
            tbFTExport.GotFocus -= tbFTExport_Gotfocus;
            tbNSDLExport.GotFocus -= tbNSDLExport_Gotfocus;
            tbNSEITExport.GotFocus -= tbNSEITExport_Gotfocus;
            ThemeManager.ApplicationThemeChanged -= ThemeManager_ApplicationThemeChanged;
            #endregion

            #region variables

            #region string variables
            // Sets every string field to null in one chained assignment.
            tcClientfilter = tcFamilyfilter = gcOption = tcExchangecode = tcBooktype = tcBooktypename = tcUseraction = tcOption = tcFTFilename = tcNSDLfilename = tcNSEITfilename = tcClientStatus = tcFamilyStatus = tcMenuOption = tcCashsettlementfilter = tcExCashsettlementfilter = _Error = OrCond = lcFieldname = lcColorStyle = sRepHdr = lcStr = lcFieldHeader = lnColumnWidth = lcDataType = lcFieldName = lcColumnVisible = lcColumnSummary = _SelectedString = exch = strfilter = _FileNameFTIL = _FileNameNSEIT = _FileNameNSDL = fileFolderPath = FileExt = FileDet = null;
            #endregion

            #region Form filter , layout , save file dialog
            if (dxZoom != null)
            {
                // Detaches this control from its host window before dropping the reference.
                dxZoom.Content = null; dxZoom = null;
            }

            grdColumnGenerate = null;
            _GetfileFTIL = null; _GetfileNSDL = null; _GetfileNseit = null; objSFD = null;
            #endregion

            #region List<Entity> Variables

            #region List<Model.getSettlementMaster>
            _Settle.Clear(); _Settle = null;

            #endregion

            #region List<Model.Institutionalsumm>
            // The lists that may already be null are checked before Clear; each is then dropped.
            if (_MainSTPClient != null)
            {
                _MainSTPClient.Clear(); _MainSTPClient = null;
            }
            if (_listSTPClient != null)
            {
                _listSTPClient.Clear(); _listSTPClient = null;
            }
            #endregion

            #region List<Model.getClientlisttable>
            if (_listClient != null)
            {
                _listClient.Clear(); _listClient = null;
            }
            #endregion

            #region List<Model.GetFamilyMaster>
            if (_listFamily != null)
            {
                _listFamily.Clear(); _listFamily = null;
            }
            #endregion

            #region List<Model.Institutionalsumm>
            if (_Stpclient != null)
            {
                _Stpclient.Clear(); _Stpclient = null;
            }
            if (_SaudaClient != null)
            {
                _SaudaClient.Clear(); _SaudaClient = null;
            }
            if (_ExSaudaClient != null)
            {
                _ExSaudaClient.Clear(); _ExSaudaClient = null;
            }
            if (_listFilename != null)
            {
                _listFilename.Clear(); _listFilename = null;
            }
            #endregion

            #endregion

            #region List<Model.tbllds>
            listshortcutinfo = null;
            #endregion

            #region List<Model.getSettlementMaster>
            mselectedsettle = null; mExchOper = null;
            #endregion

            #region Model.Institutionalsumm
            loRow = null;
            #endregion

            _listselected = null;

            #region  List<Model.Institutionalsumm>
            _listFTIL = null;
            #endregion

            #region From Cleanup
            Fillgrid = null; loTemp = null; _Filepathname = null; loBatch = null;
            mContainer = null; Fillgrid1 = null; Fillgrid2 = null; _listTemp = null; lcSelect = null; mobj = null;
            #endregion

            #endregion

            #region Control Cleanup

            dtpTransactiondate = null;
            chkNSEITnewformat = chkEnablestpfilefoeBSEWebex = chkdisplaycontractnot = chkBrokreductionby01paisa = chkEntireFamily = chkEntireClient = null;
            ntxtBatchno.Text = null; ntxtBatchno = null;
            ntxtTotalCustSTPRecs.Text = null; ntxtTotalCustSTPRecs = null;
            ntxtTotalhanddelSTP.Text = null; ntxtTotalCustSTPRecs = null;
            lblclSel.Text = null; lblclSel = null;

            // Combos drop their data context, items and member bindings before their references
            // are cleared.
            if (cboSTPcriteria != null)
            {                
                cboSTPcriteria.DataContext = null;
                cboSTPcriteria.ItemsSource = null;
                cboSTPcriteria.DisplayMember = null;
                cboSTPcriteria.ValueMember = null;
                cboSTPcriteria = null;
            }
            if (cboSTPProvider != null)
            {
                cboSTPProvider.DataContext = null;
                cboSTPProvider.ItemsSource = null;
                cboSTPProvider.DisplayMember = null;
                cboSTPProvider.ValueMember = null;
                cboSTPProvider = null;
            }
            if (cboFileCreation != null)
            {
                cboFileCreation.DataContext = null;
                cboFileCreation.ItemsSource = null;
                cboFileCreation.DisplayMember = null;
                cboFileCreation.ValueMember = null;
                cboFileCreation = null;
            }
            if (cboFamilyStatus != null)
            {
                cboFamilyStatus.DataContext = null;
                cboFamilyStatus.ItemsSource = null;
                cboFamilyStatus.DisplayMember = null;
                cboFamilyStatus.ValueMember = null;
                cboFamilyStatus = null;
            }
            if (cboClientStatus != null)
            {
                cboClientStatus.DataContext = null;
                cboClientStatus.ItemsSource = null;
                cboClientStatus.DisplayMember = null;
                cboClientStatus.ValueMember = null;
                cboClientStatus = null;
            }
            // Lookups are cleaned only when their inner grid exists; their columns are removed
            // through GetGridControl.
            if (leFamily != null && leFamily.GetGridControl() != null)
            {
                leFamily.ItemsSource = null;
                leFamily.GetGridControl().Columns.Clear();                
                leFamily = null;
            }
            if (cboExchBooktype != null && cboExchBooktype.GetGridControl() != null)
            {
                cboExchBooktype.ItemsSource = null;
                cboExchBooktype.GetGridControl().Columns.Clear();
                cboExchBooktype = null;
            }
            if (leClient != null && leClient.GetGridControl() != null)
            {
                leClient.ItemsSource = null;
                leClient.GetGridControl().Columns.Clear();
                leClient = null;
            }

            // Each grid drops its data context, summaries, items and columns, and its view
            // reference is cleared along with it.
            if (grConSelectioncriteria != null)
            {
                grConSelectioncriteria.DataContext = null;
                grConSelectioncriteria.TotalSummary.Clear();
                grConSelectioncriteria.ItemsSource = null;
                grConSelectioncriteria.Columns.Clear();
                grConSelectioncriteria = null; grVwSelectioncriteria = null;
            }
            #endregion

            #region FTEXport
            if (grConFTExport != null)
            {
                grConFTExport.DataContext = null;
                grConFTExport.TotalSummary.Clear();
                grConFTExport.ItemsSource = null;
                grConFTExport.Columns.Clear();
                grConFTExport = null; grVwFTExport = null;
            }
            #endregion

            #region NSDL Exort
            if (grConNSDLExport != null)
            {
                grConNSDLExport.DataContext = null;
                grConNSDLExport.TotalSummary.Clear();
                grConNSDLExport.ItemsSource = null;
                grConNSDLExport.Columns.Clear();
                grConNSDLExport = null; grVwNSDLExport = null;
            }
            #endregion

            #region NSEIT Export
            if (grConNSEITExport != null)
            {
                grConNSEITExport.DataContext = null;
                grConNSEITExport.TotalSummary.Clear();
                grConNSEITExport.ItemsSource = null;
                grConNSEITExport.Columns.Clear();
                grConNSEITExport = null; grVwNSEITExport = null;
            }
            #endregion

            #region tbExportforbsewebex
            if (grConExportforbsewebex != null)
            {
                grConExportforbsewebex.DataContext = null;
                grConExportforbsewebex.TotalSummary.Clear();
                grConExportforbsewebex.ItemsSource = null;
                grConExportforbsewebex.Columns.Clear();
                grConExportforbsewebex = null; grVwExportforbsewebex = null;
            }
            #endregion

            #region tbSauda
            if (grConsauda != null)
            {
                grConsauda.DataContext = null;
                grConsauda.TotalSummary.Clear();
                grConsauda.ItemsSource = null;
                grConsauda.Columns.Clear();
                grConsauda = null; grVwsauda = null;
            }
            #endregion

            #region tbExSauda
            if (grConExsauda != null)
            {
                grConExsauda.DataContext = null;
                grConExsauda.TotalSummary.Clear();
                grConExsauda.ItemsSource = null;
                grConExsauda.Columns.Clear();
                grConExsauda = null; grVwExsauda = null;
            }
            #endregion
        }
        #endregion
    }

}
