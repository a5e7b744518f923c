/*
 * Builds a screen for marking and unmarking custodial trade rows, and works in two modes chosen by
 * the option string given to the constructor. The user picks a date, which loads settlements from
 * the main reports service. The chosen settlements, client codes and scrip codes are stored in the
 * bound parameter object, and Refresh sends it to the day-to-day service to fill the grid. Rows
 * are toggled between RowState "G" and "A" by the Space key or the mark-status combo, and Save
 * sends only the "G" rows. Client and scrip picker windows fetch lists through different services
 * depending on the mode, and each writes a comma-joined code string back into the parameter
 * object. Dispose detaches every handler, aborts the service clients and nulls the controls.
 */
using AppControls;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Management;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;

namespace FenraTo.DayToDay.General_Deductions
{
    public partial class CustodialMarkUnmark : BaseControl, IBaseControl
    {
        ComboBoxSource lstOpnType = new ComboBoxSource();
        ComboBoxSource lstOpnTypeStatus = new ComboBoxSource();
        ErrorWindow.Result msg;
        ErrorWindow.Result CnfrmWindow;
        /// <summary>
        /// Settlement rows from the last settlement-master reply; rows whose NSelect is true are
        /// the ones FormatComboString and CheckLockSettlement treat as chosen.
        /// </summary>
        List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        MainReportsServiceClient loMainWebSrv = null;
        /// <summary>
        /// Replaced by a new client on every lock check, refresh, save and list search, so it only
        /// holds the client from the most recent call; Dispose detaches and aborts that one.
        /// </summary>
        DayToDayServiceClient _proxyday = null;
        AddonServiceClient mOptionHistory = null;
        List<ListContainer> mContainer = new List<ListContainer>();
        string[] _Exchanges;
        private List<getSettlementMaster> _listselectedSettlemnt = new List<getSettlementMaster>();
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Rows bound to the grid. RowState "G" marks a row to be saved and "A" leaves it out; Save
        /// filters on "G" before sending.
        /// </summary>
        List<MarkUnmarkDetails> listMarkUnmark = new List<MarkUnmarkDetails>();
        private string strInnerQuery = string.Empty;
        List<Clientlist> lstClientlist = new List<Clientlist>();
        string exch = string.Empty;
        int _settlement = 0;
        /// <summary>
        /// Constructor argument compared against "brGeneralDed116" and "brGeneralDed1952"
        /// throughout to choose date checks, lock checks, service calls, picker columns and the
        /// title.
        /// </summary>
        string tcOptionType = string.Empty;
        List<string> RolesList = new List<string>();
        /// <summary>
        /// Replaced with a new window each time multiClientUDS runs, so every opening gets its
        /// handlers on a fresh instance.
        /// </summary>
        LDSearchWindow ClientSearchwindow = new LDSearchWindow();
        SearchBox grdClUDSColumnGenrte = new SearchBox();
        /// <summary>
        /// Client rows from the addon list call, used by the client picker when the option is
        /// neither of the two deduction values.
        /// </summary>
        List<getClientlisttable> ListOffset = new List<getClientlisttable>();
        AddonServiceClient mclient2 = null;
        /// <summary>
        /// Scrip rows from the day-to-day list call, used by the scrip picker in the two deduction
        /// modes.
        /// </summary>
        List<Scriplistcheck> ScripDetails = new List<Scriplistcheck>();
        LDSearchWindow mScripUDSSearchBox = new LDSearchWindow();
        SearchBox mScripBrowseBox = new SearchBox();
        private MasterServiceClient mClient = null;
        /// <summary>
        /// Company rows from the master search, used by the scrip picker in the other modes.
        /// </summary>
        List<GetCashCompanySearch> ListSearchComp = new List<GetCashCompanySearch>();
        List<ListContainer> mListContainer = new List<ListContainer>();
        /// <summary>
        /// Component initialisation has to come first because every later step touches named
        /// controls. The combo sources are filled before the parameter object is bound, and the
        /// button delegates and shortcut list are set up next. Inputs are then enabled with the
        /// mark-status combo locked until data arrives.
        /// </summary>
        public CustodialMarkUnmark(string tcOption)
        {
            InitializeComponent();
            tcOptionType = tcOption;
            FillTxnType();
            FillMarkStatus();
            // Setting this assigns LayoutRoot.DataContext, so the date field starts bound to the
            // current date.
            param = new modCustodialMarkUnmarkparam() { Trasdt = DateTime.Now };
            _CurrActionControl = btnbasic;
            CrudNavigation();
            ShortCutBind();
            EnableControls(true);
            this.Loaded += CustodialMarkUnmark_Loaded;
            viewCustodialMark.KeyDown += viewCustodialMark_KeyDown;
            cmbMarkStatus.SelectedIndexChanged += cmbMarkStatus_SelectedIndexChanged;
            // Clear and Excel stay off until a refresh brings back rows.
            btnbasic.EnableButton(ButtonType.Clear, false);
            btnbasic.EnableButton(ButtonType.ExportToExcel, false);
        }

        #region ModelParameters

        /// <summary>
        /// The parameter object lives only as LayoutRoot's DataContext, so assigning a new instance
        /// rebinds every input at once. The getter returns null if the DataContext holds any other
        /// type.
        /// </summary>
        private modCustodialMarkUnmarkparam param
        {
            get
            {
                return LayoutRoot.DataContext as modCustodialMarkUnmarkparam;
            }
            set { LayoutRoot.DataContext = value; }
        }
        #endregion



        /// <summary>
        /// Applies the combo choice to every loaded row. Index 0 sets "G" only on rows whose
        /// ORIGNALNO is exactly 0 and leaves other rows as they are. Any other index sets every row
        /// to "A", whatever its ORIGNALNO. The handler does nothing until the grid has a source and
        /// rows exist, so the index set in the Loaded handler changes no rows.
        /// </summary>
        void cmbMarkStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (gridCustodialMark.ItemsSource != null && listMarkUnmark.Count > 0)
            {
                if (cmbMarkStatus.SelectedIndex == 0) //Mark All                        
                {
                    foreach (MarkUnmarkDetails mark in listMarkUnmark)
                    {
                        if (mark.ORIGNALNO == 0)
                        {
                            mark.RowState = "G";
                        }
                    }
                }
                else
                    listMarkUnmark.ForEach(x => x.RowState = "A");
            }

        }

        /// <summary>
        /// Space toggles the current grid row between "G" and "A". Rows whose ORIGNALNO is above
        /// zero cannot be toggled. For example, a row with ORIGNALNO 0 and RowState "A" becomes
        /// "G", while a row with ORIGNALNO 5 keeps its state.
        /// </summary>
        void viewCustodialMark_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                MarkUnmarkDetails _rowView = gridCustodialMark.CurrentItem as MarkUnmarkDetails;

                if (_rowView != null && Convert.ToDouble(_rowView.ORIGNALNO) <= 0)
                {
                    if (_rowView.RowState == "G")
                        _rowView.RowState = "A";
                    else
                        _rowView.RowState = "G";
                }
            }
        }

        /// <summary>
        /// Defaults the combos once the visual tree exists: the first transaction type, and the
        /// second status entry ("UnMark All").
        /// </summary>
        private void CustodialMarkUnmark_Loaded(object sender, RoutedEventArgs e)
        {
            cmbTxnType.SelectedIndex = 0;
            cmbMarkStatus.SelectedIndex = 1;
        }

        /// <summary>
        /// Closing the settlement dropdown rebuilds the display text from the ticked rows and, in
        /// the 1952 mode, runs the lock check.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            FormatComboString();
        }


        #region DateSearchClick
        /// <summary>
        /// Settlements are fetched only when needed. A missing date stops with a message. If
        /// nothing is loaded yet, or none of the loaded rows has an OP_DATE equal to the chosen
        /// date with one of the three listed group codes, the list is requested again and the
        /// current selection is cleared.
        /// </summary>
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (!param.Trasdt.HasValue)
                {
                    MessageHelper.Show("Date can not be left Empty", "Transaction Date problem", dttrasdate);
                    return;
                }

                if (leExchBookType.ItemsSource == null)
                {
                    CallSettlement();
                    leExchBookType.EditValue = null;
                }
                else
                {
                    List<getSettlementMaster> _Src = leExchBookType.ItemsSource as List<getSettlementMaster>;
                    // Counts the loaded rows matching the picked date and one of the listed group
                    // codes; zero means the loaded list belongs to another date.
                    int _countItem = (from p in _Src
                                      where p.OP_DATE.Equals(dttrasdate.DateTime.Date) &&
                                      (p.GROUPCODE == "NM" ||
                                         p.GROUPCODE == "NN" || p.GROUPCODE == "RN")
                                      select p).Count();

                    if (_countItem == 0)
                    {
                        CallSettlement();
                        leExchBookType.EditValue = null;
                    }
                }
            }
            catch (Exception ex)
            {
                // Clears the busy indicator so a failure does not leave the screen stuck loading;
                // the exception is only logged.
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion DateSearchClick

        #region UDS- ClientSearch
        /// <summary>
        /// In the two deduction modes the client picker needs a settlement choice, because its list
        /// call reads the exchange and segment from that combo.
        /// </summary>
        private void btnUDSClient_Click(object sender, RoutedEventArgs e)
        {
            if (tcOptionType == "brGeneralDed1952" || tcOptionType == "brGeneralDed116")
            {
                if (leExchBookType.SelectedItems == null || string.IsNullOrWhiteSpace(leExchBookType.DisplayText))
                {
                    MessageHelper.Show("Invalid Settlement selection !!!"); return;
                }
            }
            multiClientUDS();
        }

        #endregion UDS- ClientSearch

        private void btnUDSscrip_Click(object sender, RoutedEventArgs e)
        {
            if (tcOptionType == "brGeneralDed1952" || tcOptionType == "brGeneralDed116")
            {
                if (leExchBookType.SelectedItems == null || string.IsNullOrWhiteSpace(leExchBookType.DisplayText))
                {
                    MessageHelper.Show("Invalid Settlement selection !!!"); return;
                }
            }
            ScripUDS();
        }

        /// <summary>
        /// Collects the ticked settlements. If any are ticked, it resets exch and _settlement, lets
        /// Helper.ExchBookSettle fill them and format the combo, then runs the lock check. If none
        /// are ticked, the combo text is blanked, which leaves PrepareExchangeOption with no
        /// segments to read.
        /// </summary>
        private void FormatComboString()
        {
            _listselectedSettlemnt = lstStlemntMstr.Where(p => p.NSelect.Equals(true)).ToList();

            if (_listselectedSettlemnt != null && _listselectedSettlemnt.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;
                // The same variable is passed for both string outputs, so exch keeps whichever
                // value the helper assigns last.
                Helper.ExchBookSettle(leExchBookType, out exch, out exch, out _settlement, "");
                CheckLockSettlement();
            }
            else
                leExchBookType.Text = string.Empty;
        }

        #region EnableControls
        /// <summary>
        /// The filter inputs and the mark-status combo are always in opposite states. Passing true
        /// enables the date, settlement, type, client and scrip fields and locks the status combo;
        /// passing false, after data loads, does the reverse.
        /// </summary>
        private void EnableControls(bool value)
        {
            this.dttrasdate.IsEnabled = this.leExchBookType.IsEnabled = this.cmbTxnType.IsEnabled = this.txtclCode.IsEnabled = this.txtscripCode.IsEnabled = value;
            if (value)
                cmbMarkStatus.IsEnabled = false;
            else
                cmbMarkStatus.IsEnabled = true;

        }
        #endregion EnableControls

        #region ShortCut Bind Datas
        /// <summary>
        /// Fills the shortcut help grid shown by the Info button; only the Save entry carries a
        /// fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "CUSTODIANMARKUNMARK" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion ShortCut Bind Datas

        #region Save, Clear , Refresh and Export to Excel Button Clicks
        /// <summary>
        /// Connects the toolbar buttons to the local actions; each delegate returns true after its
        /// action runs.
        /// </summary>
        private void CrudNavigation()
        {
            btnbasic.RefreshFunc = () => { Refresh(); return true; };

            btnbasic.InfoFunc = () => { InfoClick(); return true; };

            btnbasic.SaveFunc = () => { Save(); return true; };

            btnbasic.ClearDataFunc = () => { ClearData(); return true; };

            btnbasic.ExportToExcelFunc = () => { Excel(); return true; };
        }

        /// <summary>
        /// Exports only when the grid has a source. It first logs an option-history entry whose
        /// text and number depend on tnAngleselection, a value set only by Refresh. It then shows a
        /// wait cursor while the grid is written.
        /// </summary>
        private void Excel()
        {
            if (gridCustodialMark.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (param.tnAngleselection == 1)
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "GENERAL DEDUCTIONS - Custodial Mark : Unmark - Excel Click, Trans Dt: " + dttrasdate.DateTime.ToString("dd/MM/yy"), 1146, null);
                else
                    mOptionHistory.OptionHistoryAsync("DaytoDay" ,"GENERAL DEDUCTIONS - NRI Custodian Trades - Excel Click, Trans Dt: " + dttrasdate.DateTime.ToString("dd/MM/yy"), 1952, null);  

                this.Cursor = Cursors.Wait;
                // The export returns a file name; the message appears only when that name is
                // non-blank.
                string _filename = ExportToExcel.ExportDataGrid(gridCustodialMark, "CustodialMarkUnmark", "CustodialMarkUnmark", "Custodial Mark Unmark Details for the Financial Year : " + CurrentCompany.FinancialYear, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(_filename))
                    MessageHelper.Show(_filename, "Excel");
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No Record to Export", "No Record Found");
            }
        }

        /// <summary>
        /// After OK confirmation, a fresh parameter object replaces the old one and keeps only the
        /// date and transaction type. Client codes, scrip codes and filters are dropped. The inputs
        /// and Refresh are enabled again, while Clear and Excel are turned off.
        /// </summary>
        private void ClearData()
        {
            CnfrmWindow = MessageHelper.Show("Do you want to Clear all data?", "Clear", AppControls.MsgBoxBtnType.OkCancel);
            if (CnfrmWindow == ErrorWindow.Result.OK)
            {
                param = new modCustodialMarkUnmarkparam() { Trasdt = param.Trasdt, tcTrantype = param.tcTrantype };
                gridCustodialMark.ItemsSource = null;
                listMarkUnmark.Clear();
                EnableControls(true);
                btnbasic.EnableButton(ButtonType.RefreshData, true);
                btnbasic.EnableButton(ButtonType.Clear, false);
                btnbasic.EnableButton(ButtonType.ExportToExcel, false);
            }
        }

        /// <summary>
        /// Runs only in the 1952 mode. It sends the ticked settlements to the lock check, and the
        /// reply decides whether Refresh is usable.
        /// </summary>
        private void CheckLockSettlement()
        {
            if (tcOptionType == "brGeneralDed1952")
            {
                this.IsLoading = true;
                // Reads the ticked rows from the combo's source, not from lstStlemntMstr, so it
                // reflects the list currently bound.
                List<getSettlementMaster> _temp = (leExchBookType.ItemsSource as List<getSettlementMaster>).Where(m1 => m1.NSelect == true).ToList();
                _proxyday = ServiceFactory.CreateDayToDayClient();
                _proxyday.CheckSettleLockCompleted += new EventHandler<CheckSettleLockCompletedEventArgs>(_proxyday_CheckSettleLockCompleted);
                _proxyday.CheckSettleLockAsync(_temp);
            }
        }

        /// <summary>
        /// Runs only when the bound inputs pass validation. It writes two filter fragments from the
        /// settlement text, one for the cash alias and one for the FO alias. It sets
        /// tnAngleselection to 1 in the 116 mode and 2 otherwise, then sends the whole parameter
        /// object.
        /// </summary>
        private void Refresh()
        {
            if (MyValidationHelper.IsValid(LayoutRoot))
            {
                param.tcCashsettlementfilter = PrepareExchangeOption("SAUDA");
                param.tcFosettlementfilter = PrepareExchangeOption("FOSAUDA");

                this.IsLoading = true;
                _proxyday = ServiceFactory.CreateDayToDayClient();
                if (tcOptionType == "brGeneralDed116")
                {
                    param.tnAngleselection = 1;
                }
                else
                {
                    param.tnAngleselection = 2;
                }

                _proxyday.getCustodialMarkupdetailsCompleted += new EventHandler<getCustodialMarkupdetailsCompletedEventArgs>(_proxyday_getCustodialMarkupdetailsCompleted);
                _proxyday.getCustodialMarkupdetailsAsync(param);
            }
        }

        /// <summary>
        /// A reply of "Success" enables Refresh. Any other non-blank reply is shown followed by "~
        /// Settlement is Locked", and Refresh is disabled so data cannot be loaded for that choice.
        /// </summary>
        void _proxyday_CheckSettleLockCompleted(object sender, CheckSettleLockCompletedEventArgs e)
        {
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && !string.IsNullOrWhiteSpace(e.Result.ToString()))
            {
                if (e.Result != "Success")
                {
                    MessageHelper.Show(e.Result.ToString() + "~ Settlement is Locked" , "Settlement Selection problem", leExchBookType);
                    btnbasic.EnableButton(ButtonType.RefreshData, false);
                }
                else
                {
                    btnbasic.EnableButton(ButtonType.RefreshData, true);
                }
            }
        }

        /// <summary>
        /// Turns the settlement text into an SQL filter. Entries are split on ';' and each entry on
        /// '-', giving exchange, group and a third value used unquoted. For example,
        /// "X-C-12;Y-FU-5" with alias SAUDA gives " and ( ( SAUDA.Exchcode = 'X' and SAUDA.Egroup =
        /// 'C' and SAUDA.Vallan = 12 ) ) ", because FU is excluded. With FOSAUDA both entries
        /// appear. Empty text gives an empty string.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            // Reset on each call because the result is built up in this shared field.
            strInnerQuery = string.Empty;
            _Exchanges = leExchBookType.Text.Split(';');
            if (_Exchanges.Length > 0)
            {
                foreach (string item in _Exchanges)
                {
                    string[] _tcExchsubsegment = item.Split('-');
                    if (_tcExchsubsegment.Length > 1)
                    {
                        if (_Alias.ToUpperInvariant() == "SAUDA")
                        {
                            // For the cash alias, entries whose group is FU, YF, YE or FB are left
                            // out; the FO alias keeps every group.
                            if (_tcExchsubsegment[1].Trim().ToUpperInvariant() != "FU" && _tcExchsubsegment[1].Trim().ToUpperInvariant() != "YF" && _tcExchsubsegment[1].Trim().ToUpperInvariant() != "YE" && _tcExchsubsegment[1].Trim().ToUpperInvariant() != "FB")
                            {
                                // Exchange and group are trimmed, upper-cased and have single
                                // quotes doubled before being placed inside quotes.
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _tcExchsubsegment[0].Trim().ToUpperInvariant().Replace("'", "''"), _Alias, _tcExchsubsegment[1].Trim().ToUpperInvariant().Replace("'", "''"), _Alias, _tcExchsubsegment[2]);
                            }
                        }
                        else if (_Alias.ToUpperInvariant() == "FOSAUDA")
                        {
                            strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _tcExchsubsegment[0].Trim().ToUpperInvariant().Replace("'", "''"), _Alias, _tcExchsubsegment[1].Trim().ToUpperInvariant().Replace("'", "''"), _Alias, _tcExchsubsegment[2]);
                        }
                        else
                        {
                            strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _tcExchsubsegment[0].Trim().ToUpperInvariant().Replace("'", "''"), _Alias, _tcExchsubsegment[1].Trim().ToUpperInvariant().Replace("'", "''"), _Alias, _tcExchsubsegment[2]);
                        }
                    }
                }

                // Removes the trailing "or" from the last clause, then wraps the remaining clauses
                // in " and ( ... ) ".
                if (this.strInnerQuery.Length > 0)
                    strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }

            return strInnerQuery;
        }

        #endregion Save, Clear , Refresh and Export to Excel Button Clicks

        #region Dispose

        /// <summary>
        /// Sets the base-control flag that shows the shortcut help grid filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Needs loaded rows, and at least one of them with RowState "G". The user confirms, and
        /// then only the "G" rows are sent together with the current parameter object.
        /// </summary>
        private void Save()
        {
            if (gridCustodialMark.ItemsSource != null && listMarkUnmark.Count > 0)
            {
                if (listMarkUnmark.Where(p => p.RowState == "G").ToList().Count == 0)
                {
                    MessageHelper.Show("No record Selected", "No Selection", gridCustodialMark);
                }
                else
                {
                    msg = MessageHelper.Show("Would you like to Save Custodial Mark Unmark Details?", "Save", MsgBoxBtnType.OkCancel);
                    if (msg == ErrorWindow.Result.OK)
                    {
                        this.IsLoading = true;
                        _proxyday = ServiceFactory.CreateDayToDayClient();
                        _proxyday.SaveCustodialMarkCompleted += new EventHandler<SaveCustodialMarkCompletedEventArgs>(_proxyday_SaveCustodialMarkCompleted);
                        _proxyday.SaveCustodialMarkAsync(listMarkUnmark.Where(p => p.RowState == "G").ToList(), param);
                    }
                }
            }
            else
                MessageHelper.Show("No record to Save", "No Data");
        }

        /// <summary>
        /// In the 116 mode the date must first pass Helper.DateCheck against the company's start
        /// and end dates; if it fails, nothing is requested. The busy flag is set just before the
        /// settlement-master call.
        /// </summary>
        private void CallSettlement()
        {
            if (tcOptionType == "brGeneralDed116")
            {
                if (!Helper.DateCheck(dttrasdate, dttrasdate, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true))
                {
                    return;
                }
            }
            this.IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
            loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, Convert.ToDateTime(param.Trasdt));
        }
        #endregion CallBacks

        #region Methods

        /// <summary>
        /// Two fixed entries; index 0 is selected by the Loaded handler.
        /// </summary>
        private void FillTxnType()
        {
            lstOpnType.Add(new ComboBoxData() { DisplayMember = "Custodial Markup" });
            lstOpnType.Add(new ComboBoxData() { DisplayMember = "Custodial Unmark " });
            cmbTxnType.DisplayMember = "DisplayMember";
            cmbTxnType.ItemsSource = lstOpnType;
        }

        /// <summary>
        /// Index 0 is "Mark All" and index 1 is "UnMark All"; cmbMarkStatus_SelectedIndexChanged
        /// depends on this order.
        /// </summary>
        private void FillMarkStatus()
        {
            lstOpnTypeStatus.Add(new ComboBoxData() { DisplayMember = "Mark All" });
            lstOpnTypeStatus.Add(new ComboBoxData() { DisplayMember = "UnMark All" });

            cmbMarkStatus.DisplayMember = "DisplayMember";
            cmbMarkStatus.ItemsSource = lstOpnTypeStatus;
        }

        #endregion Methods

        #region CallBacks

        /// <summary>
        /// Detaches itself first so the handler does not pile up on the shared client across date
        /// searches. On a usable, non-empty reply, settlements with any of the nine listed group
        /// codes are ticked by default. The list is bound, the display text and lock check run, and
        /// focus moves to the combo. An empty list, an unreadable reply or a service error all
        /// disable and empty the combo and send focus back to the date.
        /// </summary>
        void loMainWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                loMainWebSrv.getSettlementmasterCompleted -= loMainWebSrv_getSettlementmasterCompleted;
                this.IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dttrasdate))
                {
                    if (DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out lstStlemntMstr))
                    {
                        if (lstStlemntMstr.Count > 0)
                        {
                            lstStlemntMstr.ForEach(x =>
                            {
                                // Only these nine group codes start ticked; the user can change
                                // the ticks in the dropdown afterwards.
                                if (x.GROUPCODE == "NM" || x.GROUPCODE == "C" ||
                                    x.GROUPCODE == "NW" || x.GROUPCODE == "RN" ||
                                    x.GROUPCODE == "NN" || x.GROUPCODE == "TM" ||
                                    x.GROUPCODE == "O" || x.GROUPCODE == "TW" ||x.GROUPCODE=="TN")
                                    x.NSelect = true;
                            });

                            leExchBookType.ItemsSource = lstStlemntMstr;
                            leExchBookType.SelectedIndex = 0 ;
                            // Called after binding so the text and lock check reflect the default
                            // ticks without waiting for the popup to close.
                            FormatComboString();
                            leExchBookType.IsEnabled = true;
                            leExchBookType.Focus();

                        }
                        else
                        {
                            this.leExchBookType.IsEnabled = false;
                            leExchBookType.ItemsSource = null;
                            leExchBookType.Text = string.Empty;
                            // The focus change is queued on the dispatcher so it runs after the
                            // current callback ends.
                            Dispatcher.BeginInvoke(() =>
                            {
                                dttrasdate.Focus();
                            });
                        }
                    }
                    else
                    {
                        this.leExchBookType.IsEnabled = false;
                        leExchBookType.ItemsSource = null;
                        leExchBookType.Text = string.Empty;
                        Dispatcher.BeginInvoke(() =>
                        {
                            dttrasdate.Focus();
                        });
                    }
                }
                else
                {
                    this.leExchBookType.IsEnabled = false;
                    leExchBookType.ItemsSource = null;
                    leExchBookType.Text = string.Empty;
                    Dispatcher.BeginInvoke(() =>
                    {
                        dttrasdate.Focus();
                    });
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                Dispatcher.BeginInvoke(() =>
                {
                    dttrasdate.Focus();
                });

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the busy flag and detaches itself, then reads the rows into listMarkUnmark. When
        /// rows come back they are bound. The filters lock and the status combo opens. Refresh
        /// turns off while Clear and Excel turn on. An empty reply shows a message; an error leaves
        /// the grid empty.
        /// </summary>
        void _proxyday_getCustodialMarkupdetailsCompleted(object sender, getCustodialMarkupdetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            _proxyday.getCustodialMarkupdetailsCompleted -= new EventHandler<getCustodialMarkupdetailsCompletedEventArgs>(_proxyday_getCustodialMarkupdetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<MarkUnmarkDetails>>(e.Result, out listMarkUnmark))
                {
                    RolesList = e.RoleButton;
                    // The reply also carries role flags; a first entry of "false" turns Clear off.
                    if (RolesList[0] == "false")
                    {
                        btnbasic.EnableButton(ButtonType.Clear, false);
                    }
                    if (listMarkUnmark.Count > 0)
                    {
                        gridCustodialMark.ItemsSource = listMarkUnmark;
                        EnableControls(false);
                        btnbasic.EnableButton(ButtonType.RefreshData, false);
                        btnbasic.EnableButton(ButtonType.Clear, true);
                        btnbasic.EnableButton(ButtonType.ExportToExcel, true);
                    }
                    else
                    {
                        gridCustodialMark.ItemsSource = null;
                        MessageHelper.Show("No data found", "Data");
                    }
                }
                else
                    gridCustodialMark.ItemsSource = null;
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only a result starting with "99" counts as saved. The screen is then reset for a new
        /// query: the grid and rows are cleared, the client and scrip codes are blanked, the inputs
        /// are unlocked and Refresh is enabled. The date, type and filters stay as they were. Any
        /// other result leaves the screen unchanged.
        /// </summary>
        void _proxyday_SaveCustodialMarkCompleted(object sender, SaveCustodialMarkCompletedEventArgs e)
        {
            this.IsLoading = false;
            _proxyday.SaveCustodialMarkCompleted -= new EventHandler<SaveCustodialMarkCompletedEventArgs>(_proxyday_SaveCustodialMarkCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        MessageHelper.Show("Custodial Sauda Marked/Unmarked by You Permanently saved", "Successful");
                        EnableControls(true);
                        gridCustodialMark.ItemsSource = null;
                        listMarkUnmark.Clear();
                        param.ClientCode = param.ScripCode = null;
                        btnbasic.EnableButton(ButtonType.RefreshData, true);
                        btnbasic.EnableButton(ButtonType.Clear, false);
                        btnbasic.EnableButton(ButtonType.ExportToExcel, false);
                    }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion CallBacks

        #region GetTitle
        /// <summary>
        /// The 116 mode gets the mark/unmark title; every other option value gets the custodian
        /// trades title.
        /// </summary>
        public string GetTitle()
        {
            string _title = string.Empty;
            if (tcOptionType == "brGeneralDed116")
            {
                _title = "Custodial Mark : Unmark";
            }
            else
            {
                _title = "NRI Custodian Trades";
            }

            return _title;
        }
        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Gets the control that will be focused when this control is loaded.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return this.dttrasdate; }
        }

        #endregion

        #region Dispose

        /// <summary>
        /// Tears the screen down in a fixed order. Events are detached first, then the service
        /// clients are detached and aborted, so that a late completion does not run against the
        /// controls and lists nulled further down. Lists are cleared before being nulled. Picker
        /// grids lose their columns and sources.
        /// </summary>
        public void Dispose()
        {
            this.Loaded -= CustodialMarkUnmark_Loaded;
            viewCustodialMark.KeyDown -= viewCustodialMark_KeyDown;
            cmbMarkStatus.SelectedIndexChanged -= cmbMarkStatus_SelectedIndexChanged;
            leExchBookType.PopupClosed -= leExchBookType_PopupClosed;
            btntransdt.Click -= DateSearchClick_Click;
            btnUDSClient.Click -= btnUDSClient_Click;
            btnUDSscrip.Click -= btnUDSscrip_Click;

            if (_proxyday != null)
            {
                _proxyday.getCustodialMarkupdetailsCompleted -= new EventHandler<getCustodialMarkupdetailsCompletedEventArgs>(_proxyday_getCustodialMarkupdetailsCompleted);
                _proxyday.SaveCustodialMarkCompleted -= new EventHandler<SaveCustodialMarkCompletedEventArgs>(_proxyday_SaveCustodialMarkCompleted);
                _proxyday.Abort();
            }

            _proxyday = null;

            if (loMainWebSrv != null)
            {
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                loMainWebSrv.Abort();
            }

            loMainWebSrv = null;

            if (mclient2 != null)
            {
                mclient2.getClientlisttableCompleted -= mclient2_getClientlisttableCompleted;
                mclient2.Abort();
            }

            mclient2 = null;

            if (mClient != null)
            {
                mClient.SearchCashCompanyMasterCompleted -= mClient_SearchCashCompanyMasterCompleted;
                mClient.SearchCashCompanyMasterCompleted -= (src, eE) => { };
                mClient.Abort();
            }

            mClient = null;

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // Resets the generated flag so that any later InitializeComponent call would load the
            // component again.
            _contentLoaded = false;
            _Exchanges = null;

            _listselectedSettlemnt.Clear(); _listselectedSettlemnt = null;

            _settlement = 0;

            if (btntransdt != null)
            {
                btntransdt.DataContext = null;
                btntransdt = null;
            }

            if (btnUDSClient != null)
            {
                btnUDSClient.DataContext = null;
                btnUDSClient = null;
            }

            if (btnUDSscrip != null)
            {
                btnUDSscrip.DataContext = null;
                btnUDSscrip = null;
            }

            if (ClientSearchwindow != null)
            {
                ClientSearchwindow.SearchDone -= UdsSearch_SearchDone;
                ClientSearchwindow.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
                ClientSearchwindow.Closed -= UdsSearch_Closed;
                ClientSearchwindow.DataContext = null;
                if (ClientSearchwindow.GridControl != null)
                {
                    ClientSearchwindow.GridControl.Columns.Clear();
                    ClientSearchwindow.GridControl.ItemsSource = null;
                }
            }

            ClientSearchwindow = null;
            cmbMarkStatus.DataContext = null; cmbMarkStatus = null;
            cmbTxnType.DataContext = null; cmbTxnType = null;
            dttrasdate.DataContext = null; dttrasdate = null;
            exch = null;
            if (grdClUDSColumnGenrte != null)
            {
                grdClUDSColumnGenrte.GridControl.Columns.Clear();
                grdClUDSColumnGenrte.GridControl.ItemsSource = null;
                grdClUDSColumnGenrte.GridControl = null;
                grdClUDSColumnGenrte.DataContext = null;
            }
            grdClUDSColumnGenrte = null;
            if (gridCustodialMark != null)
            {
                gridCustodialMark.Columns.Clear();
                gridCustodialMark.ItemsSource = null;
                gridCustodialMark.DataContext = null;
            }
            gridCustodialMark = null;
            leExchBookType.DataContext = null;  leExchBookType = null;
            listMarkUnmark.Clear(); listMarkUnmark = null;
            ListOffset.Clear(); ListOffset = null;
            ListSearchComp.Clear(); ListSearchComp = null;
            lstOpnType.Clear(); lstOpnType = null;
            lstShortcutInfo.Clear(); lstShortcutInfo = null;
            lstStlemntMstr.Clear(); lstStlemntMstr = null;
            mContainer.Clear(); mContainer = null;
            mListContainer.Clear(); mListContainer = null;
            if (mScripBrowseBox != null)
            {
                mScripBrowseBox.GridControl.Columns.Clear();
                mScripBrowseBox.GridControl.ItemsSource = null; mScripBrowseBox.GridControl = null;
                mScripBrowseBox.DataContext = null;
            }
            mScripBrowseBox = null;

            if (mScripUDSSearchBox != null)
            {
                mScripUDSSearchBox.RadioButtonChecked -= mScripUDSSearchBox_RadioButtonChecked;
                mScripUDSSearchBox.SearchDone -= mScripUDSSearchBox_SearchDone;
                mScripUDSSearchBox.Closed -= mScripUDSSearchBox_Closed;
                mScripUDSSearchBox.DataContext = null;
                if (mScripUDSSearchBox.GridControl != null)
                {
                    mScripUDSSearchBox.GridControl.Columns.Clear();
                    mScripUDSSearchBox.GridControl.ItemsSource = null;
                }
            }

            mScripUDSSearchBox = null;
            // Assigning param writes LayoutRoot.DataContext, so this line has to stay above the
            // point where LayoutRoot is nulled.
            param = new modCustodialMarkUnmarkparam();
            strInnerQuery = null;
            txtclCode.DataContext = null; txtclCode = null;
            txtscripCode.DataContext = null; txtscripCode = null;
            lstOpnTypeStatus.Clear(); lstOpnTypeStatus = null;
            if (viewCustodialMark != null)
            {
                viewCustodialMark.DataContext = null;
                viewCustodialMark.Grid.Columns.Clear();
                viewCustodialMark.Grid.ItemsSource = null;
            }
            viewCustodialMark = null;

            this.Resources["greenBackgroundTemplateRow"] = null;
            // The layout root is nulled last because the parameter assignment above still reaches
            // it.
            this.Content = null; this.DataContext = null; LayoutRoot.DataContext = null; LayoutRoot = null;
        }

        #endregion

        #region UDS Methods details and CallBacks

        /// <summary>
        /// Sets up the client picker's columns from pipe-separated specs, where the same position
        /// in every string describes one column. In the deduction modes there are 12 columns; for
        /// example, the second is "Client Code", bound to CLIENTCODE, width 150, type C. The other
        /// modes use 11 columns bound to the addon list's fields. Every spec string in a branch has
        /// to keep the same count.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                string Header = string.Empty;
                string BindingPath = string.Empty;
                string ColWidth = string.Empty;
                string Datatypes = string.Empty;
                string Editable = string.Empty;
                string ReadOnly = string.Empty;

                SearchBox Generator = new SearchBox();
                // Existing columns and any filter left from an earlier opening are cleared before
                // the new columns are generated.
                ClientSearchwindow.Columns.Clear();
                ClientSearchwindow.GridControl.FilterString = string.Empty;
                ClientSearchwindow.Title = "Client Uds Window";
                Generator.GridView.ShowGroupPanel = false;

                if (tcOptionType == "brGeneralDed1952" || tcOptionType == "brGeneralDed116")
                {
                    Header = "Select|Client Code|Client Name|Br. Code|Terminal Code|Family|Sub-Family|Remisser Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code";
                    BindingPath = "NSelect|CLIENTCODE|CLIENTNAME|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE";
                    ColWidth = "70|150|200|100|100|100|100|100|100|100|100|100";
                    Datatypes = "K|C|C|C|C|C|C|C|C|C|C|C";
                    Editable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    Header = "Select|Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family|Active|Print Contract|E-Confirmation";
                    ColWidth = "70|90|300|100|100|100|100|100|90|100|100";
                    BindingPath = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBCODE|SUBFAMILY|CACTIVE|CATHOPRINTCONTRACT|CECONFIRMATION";
                    Editable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ReadOnly = "N|N|N|N|N|N|N|N|N|N|N";
                    Datatypes = "K|C|C|C|C|C|C|C|C|C|C";
                }

                grdClUDSColumnGenrte.Generate(Header, BindingPath, Editable, ColWidth, Datatypes, ReadOnly, ClientSearchwindow.GridControl, "", false, "", "");

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Opens a new client picker every time, attaches the letter-button, close and done
        /// handlers, builds the columns and shows the picker as a dialog.
        /// </summary>
        private void multiClientUDS()
        {
            ClientSearchwindow = new LDSearchWindow();
            ClientSearchwindow.Title = "Client Search window";
            ClientSearchwindow.molSelectedItems.Clear();
            ClientSearchwindow.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            ClientSearchwindow.Closed += new EventHandler(UdsSearch_Closed);
            ClientSearchwindow.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UDSGridColumnGenerator();
            ClientSearchwindow.ShowDialog();
        }

        /// <summary>
        /// Handles a letter button in the client picker. The deduction modes read the exchange and
        /// segment from the settlement combo and call the day-to-day list with "ClientCall" as its
        /// user state. The other modes query the addon client list, using a letter filter or a
        /// plain refresh.
        /// </summary>
        private void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string exch, exchsubsegment, Alphabet;

                if (tcOptionType == "brGeneralDed1952" || tcOptionType == "brGeneralDed116")
                {
                    exch = string.Empty;
                    exchsubsegment = string.Empty;
                    Alphabet = string.Empty;
                    string cashCheck = string.Empty;
                    string foCheck = string.Empty;
                    int settlementFO = 0;

                    // Only the exchange and segment outputs are used here; the other outputs and
                    // the returned string are ignored.
                    string CashOrNot = Helper.ExchBookSettleSepCashFO(leExchBookType, out cashCheck, out foCheck, out settlementFO, out exch, out exchsubsegment);
                    Alphabet = ((ContentControl)sender).Content.ToString();
                    // The button caption becomes the search argument: "All" becomes "Refresh",
                    // "0-9" is kept as it is, and a letter gets a trailing %, so "B" becomes "B%".
                    if (Alphabet == "All")
                        Alphabet = "Refresh";
                    else if (Alphabet == "0-9")
                        Alphabet = "0-9";
                    else
                        Alphabet += "%";


                    // The call is skipped only when both exchange and segment are blank, for
                    // example when no settlement is ticked.
                    if (!(string.IsNullOrWhiteSpace(exch) && string.IsNullOrWhiteSpace(exchsubsegment)))
                    {
                        ClientSearchwindow.GridControl.ShowLoadingPanel = true;
                        _proxyday = ServiceFactory.CreateDayToDayClient();
                        _proxyday.GetCllistTableCompleted += new EventHandler<GetCllistTableCompletedEventArgs>(_proxyday_GetCllistTableCompleted);
                        _proxyday.GetCllistTableAsync(exch, exchsubsegment, "ClientCall", Alphabet, "ClientCall");
                    }
                }
                else
                {
                    mclient2 = ServiceFactory.CreateAddonServiceClient();
                    string strArg = "";
                    Alphabet = "";
                    Alphabet = ((ContentControl)sender).Content.ToString();

                    string UDSFilter = string.Empty;
                    // "Refresh" and "Confirm" build no letter filter. "All" gives an empty filter.
                    // "0-9" gives a filter on a first character outside A to Z in ASCII. Any other
                    // letter gives a like filter with single quotes doubled.
                    if (Alphabet != "Refresh" && Alphabet != "Confirm")
                    {
                        if (Alphabet == "All")
                        {
                            UDSFilter = "";
                        }
                        else if (Alphabet == "0-9")
                        {
                            UDSFilter = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                        }
                        else
                        {
                            UDSFilter = UDSFilter + " And fibsacct like '" + Alphabet.Replace("'", "''") + "%' ";
                        }

                        int _tnRptId = 58;
                        if (tcOptionType == "brGeneralDed1952" || tcOptionType == "brGeneralDed116")
                            _tnRptId = 1;

                        mclient2.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mclient2_getClientlisttableCompleted);
                        mclient2.getClientlisttableAsync(_tnRptId, 0, "Ldfibs", "Fibsacct1", UDSFilter, "", "Oracle", "Button");
                        ClientSearchwindow.GridControl.ShowLoadingPanel = true;


                    }
                    // Refresh asks for the list with report id 17 and no filter; in both branches
                    // the loading panel stays up until the completion handler clears it.
                    if (Alphabet == "Refresh")
                    {
                        UDSFilter = string.Empty;
                        mclient2.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mclient2_getClientlisttableCompleted);
                        mclient2.getClientlisttableAsync(17, 0, "Ldfibs", "Fibsacct1", strArg, "", "Oracle", "Button");
                        ClientSearchwindow.GridControl.ShowLoadingPanel = true;
                    }

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Shared by the client and scrip pickers; the user state decides which one the reply
        /// belongs to. "ClientCall" goes to the client window and anything else to the scrip
        /// window. The loading panel is hidden before the reply is checked, so it clears even when
        /// the data is unusable.
        /// </summary>
        void _proxyday_GetCllistTableCompleted(object sender, GetCllistTableCompletedEventArgs e)
        {
            _proxyday.GetCllistTableCompleted -= new EventHandler<GetCllistTableCompletedEventArgs>(_proxyday_GetCllistTableCompleted);
            try
            {
                this.IsLoading = false;
                if(Convert.ToString(e.UserState) == "ClientCall")
                 ClientSearchwindow.GridControl.ShowLoadingPanel = false;
                else
                mScripUDSSearchBox.GridControl.ShowLoadingPanel = false;
                List<ListContainer> _lstContainer = new List<ListContainer>();
                List<Clientlist> clList = new List<Clientlist>();
                ScripDetails = new List<Scriplistcheck>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _lstContainer))
                {
                    if (_lstContainer != null)
                    {
                        if (Convert.ToString(e.UserState) == "ClientCall")
                        {
                            // The first container's ListItem holds the rows. An empty list shows a
                            // message, clears the grid and returns early.
                            lstClientlist = DeCompressor.Execute<List<Clientlist>>(_lstContainer[0].ListItem);

                            if (lstClientlist.Count == 0)
                            {
                                MessageHelper.Show("No data found for selection");
                                ClientSearchwindow.GridControl.ItemsSource = null;
                                return;
                            }

                            // Rows are shown sorted by client name, while lstClientlist keeps the
                            // rows that SearchDone reads for their ticks.
                            ClientSearchwindow.GridControl.ItemsSource = lstClientlist.OrderBy(x => x.CLIENTNAME);
                        }
                        else
                        {
                            ScripDetails = DeCompressor.Execute<List<Scriplistcheck>>(_lstContainer[0].ListItem);

                            if (ScripDetails.Count == 0)
                            {
                                MessageHelper.Show("No data found for selection");
                                mScripUDSSearchBox.GridControl.ItemsSource = null;
                                return;
                            }
                            // Scrip rows are shown sorted by scrip name; ScripDetails keeps them
                            // for the done handler.
                            mScripUDSSearchBox.GridControl.ItemsSource = ScripDetails.OrderBy(x => x.CSCRIPNAME);                               
                        }

                    }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Hides the picker and detaches its letter handler. It then joins the trimmed codes of
        /// ticked rows with commas, taken from lstClientlist in the deduction modes and from
        /// ListOffset otherwise. For example, ticked codes "A01 " and "B02" give "A01,B02", which
        /// is stored as the client filter.
        /// </summary>
        private void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                ClientSearchwindow.Hide();
                completedWork = false;
                ClientSearchwindow.DataContext = null;
                ClientSearchwindow.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
                string clientcodes = string.Empty;
                if (tcOptionType == "brGeneralDed1952" || tcOptionType == "brGeneralDed116")
                    clientcodes = string.Join(",", lstClientlist.Where(x => x.NSelect).Select(y => y.CLIENTCODE.Trim()));
                else
                    clientcodes = string.Join(",", ListOffset.Where(x => x.NSelect).Select(y => y.OOWNCODE.Trim()));


                param.ClientCode = clientcodes;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// Drops the letter handler and re-attaches SearchDone, so a single SearchDone subscription
        /// remains for the next completion, then blanks the window's source.
        /// </summary>
        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            ClientSearchwindow.SearchDone -= UdsSearch_SearchDone;
            ClientSearchwindow.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
            ClientSearchwindow.SearchDone += UdsSearch_SearchDone;
            ClientSearchwindow.ItemsSource = string.Empty;
        }

        /// <summary>
        /// Reads the addon client rows from the first container into ListOffset and binds them even
        /// when the list is empty, showing a message in that case. The loading panel is hidden only
        /// on a usable reply.
        /// </summary>
        void mclient2_getClientlisttableCompleted(object sender, FenraTo.AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {

                    ListOffset = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem);
                    if (ListOffset.Count > 0)
                        ClientSearchwindow.ItemsSource = ListOffset;
                    else
                    {
                        ClientSearchwindow.ItemsSource = ListOffset;
                        MessageHelper.Show("No data found", "Data");
                    }

                    ClientSearchwindow.GridControl.ShowLoadingPanel = false;

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        #endregion

        #region UDS ScripWindow

        /// <summary>
        /// Sets up the scrip picker's columns in the same pipe-separated layout. The deduction
        /// modes get 3 columns bound to scrip code and name; the other modes get 5 columns from the
        /// company search, with the last one typed D. The title set here is replaced by ScripUDS
        /// afterwards.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mScripUDSSearchBox.Columns.Clear();
                mScripUDSSearchBox.Title = "Range Search Window";
                string Header = "";
                string BindingPath = "";
                string Editable = "";
                string ColWidth = "";
                string DataTypes = "";
                string ReadOnly = "";

                if (tcOptionType == "brGeneralDed1952" || tcOptionType == "brGeneralDed116")
                {
                    Header = "Select|Company Code|Company Name";
                    BindingPath = "NSelect|CSCRIPCODE|CSCRIPNAME";
                    Editable = "Y|Y|Y";
                    ColWidth = "70|100|250";
                    DataTypes = "K|C|C";
                    ReadOnly = "N|N|N";
                }
                else
                {
                    Header = "Select|Company Code|Company Name|Demat|Expiry Date";
                    BindingPath = "NSelect|COMPANYCODE|TELNOFEN|COMPULSORYDEMAT|EXPIRYDATE";
                    Editable = "Y|Y|Y|Y|Y";
                    ColWidth = "70|100|250|80|100";
                    DataTypes = "K|C|C|C|D";
                    ReadOnly = "N|N|N|N|N";
                }


                mScripBrowseBox.Generate(Header, BindingPath, Editable, ColWidth, DataTypes, ReadOnly, mScripUDSSearchBox.GridControl, "", false, "", "");

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }

        }

        /// <summary>
        /// Reuses the one scrip picker instance each time: it rebuilds the columns, clears the
        /// source and sets the title. RadioButtonChecked is removed before it is added, so it stays
        /// subscribed only once.
        /// </summary>
        private void ScripUDS()
        {
            ScripColumnGenerator();
            mScripUDSSearchBox.ItemsSource = null;
            mScripUDSSearchBox.Title = "Account Search";
            mScripUDSSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mScripUDSSearchBox_SearchDone);
            mScripUDSSearchBox.Closed += new EventHandler(mScripUDSSearchBox_Closed);
            mScripUDSSearchBox.RadioButtonChecked -= mScripUDSSearchBox_RadioButtonChecked;
            mScripUDSSearchBox.RadioButtonChecked += new EventHandler(mScripUDSSearchBox_RadioButtonChecked);
            mScripUDSSearchBox.ShowDialog();
        }

        /// <summary>
        /// Handles a letter button in the scrip picker. The deduction modes build a filter on
        /// Company.fibsacct and send it through the day-to-day list call tagged "ScripCall". The
        /// other modes build a where-clause on ctelnofen and call the master company search.
        /// "Refresh" and "Confirm" start no request in either branch.
        /// </summary>
        void mScripUDSSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            string exch, exchsubsegment, Alphabet;

            if (tcOptionType == "brGeneralDed1952" || tcOptionType == "brGeneralDed116")
            {
                exch = string.Empty;
                exchsubsegment = string.Empty;
                Alphabet = string.Empty;
                string UDSFilter = string.Empty;
                string test = string.Empty;
                int settlement = 0;

                // The two leading outputs share one variable and are ignored, along with the
                // returned string; only the exchange and segment feed the call.
                string CashOrNot = Helper.ExchBookSettleSepCashFO(leExchBookType, out test, out test, out settlement, out exch, out exchsubsegment);
                Alphabet = ((ContentControl)sender).Content.ToString();
                if (Alphabet != "Refresh" && Alphabet != "Confirm")
                {
                    if (Alphabet == "All")
                        UDSFilter = string.Empty;                    
                    else if (Alphabet == "0-9")
                        UDSFilter = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                    else
                        UDSFilter = " and Company.fibsacct like '" + Alphabet.Replace("'", "''") + "%' ";

                    // Unlike the client picker, this request goes out when either the exchange or
                    // the segment is non-empty.
                    if (exch != string.Empty || exchsubsegment != string.Empty)
                    {
                        mScripUDSSearchBox.GridControl.ShowLoadingPanel = true;
                        _proxyday = ServiceFactory.CreateDayToDayClient();
                        _proxyday.GetCllistTableCompleted += new EventHandler<GetCllistTableCompletedEventArgs>(_proxyday_GetCllistTableCompleted);
                        // "ScripCall" serves both as the call argument and as the user state,
                        // which routes the reply to the scrip branch of the shared completion
                        // handler.
                        _proxyday.GetCllistTableAsync(exch, exchsubsegment, "ScripCall", UDSFilter, "ScripCall");
                    }
                }

            }
            else
            {
                mClient = ServiceFactory.CreateMasterClient();
                string _tnstrSecPathcode = string.Empty;
                string UDSFilter = string.Empty;


                Alphabet = ((ContentControl)sender).Content.ToString();
                if (Alphabet != "Refresh" && Alphabet != "Confirm")
                {
                    if (Alphabet == "All")
                        UDSFilter = string.Empty;
                    else if (Alphabet == "0-9")
                        UDSFilter = " where (ascii(Substr(ctelnofen, 1,1)) < 65 or ascii(Substr(ctelnofen, 1,1)) > 90)";
                    else
                        UDSFilter = " where ctelnofen like '" + Alphabet.Replace("'", "''") + "%' ";
                   

                    mScripUDSSearchBox.GridControl.ShowLoadingPanel = true;
                    if (tcOptionType == "brGeneralDed1952")
                        _tnstrSecPathcode = "NRITRADES";

                    mClient.SearchCashCompanyMasterCompleted += mClient_SearchCashCompanyMasterCompleted;
                    mClient.SearchCashCompanyMasterAsync(_tnstrSecPathcode, UDSFilter, "Button");
                }
            }
        }

        /// <summary>
        /// Detaches itself and reads the company rows from the first container. It rebuilds the
        /// columns and binds the rows sorted by TELNOFEN, or clears the grid with a message when
        /// none come back. The loading panel is hidden whatever the outcome.
        /// </summary>
        void mClient_SearchCashCompanyMasterCompleted(object sender, FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs e)
        {
            mClient.SearchCashCompanyMasterCompleted -= mClient_SearchCashCompanyMasterCompleted;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
            {
                ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);
                mScripUDSSearchBox.Columns.Clear();

                ScripColumnGenerator();
                if (ListSearchComp.Count > 0)
                    mScripUDSSearchBox.ItemsSource = ListSearchComp.OrderBy(f => f.TELNOFEN);
                else
                {
                    mScripUDSSearchBox.ItemsSource = null;
                    MessageHelper.Show("No Data Found for Selection");
                }
            }
            mScripUDSSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Acts only when the picker reports finished work. It joins the trimmed codes of ticked
        /// rows, from ScripDetails in the deduction modes or ListSearchComp otherwise, for example
        /// "S1,S2". It stores them as the scrip filter, hides the picker and detaches its letter
        /// handler.
        /// </summary>
        private void mScripUDSSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    GetCashCompanySearch item = mScripUDSSearchBox.GridControl.SelectedItem as GetCashCompanySearch;
                    string _scriplistcodes = string.Empty;
                    if (tcOptionType == "brGeneralDed1952" || tcOptionType == "brGeneralDed116")
                        _scriplistcodes = string.Join(",", ScripDetails.Where(x => x.NSelect).Select(y => y.CSCRIPCODE.Trim()));
                    else
                        _scriplistcodes = string.Join(",", ListSearchComp.Where(x => x.NSelect).Select(y => y.COMPANYCODE.Trim()));

                    param.ScripCode = _scriplistcodes;
                    mScripUDSSearchBox.Hide();
                    completedWork = false;
                    mScripUDSSearchBox.RadioButtonChecked -= mScripUDSSearchBox_RadioButtonChecked;
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Closing only hides the shared picker so the instance can be shown again. It removes the
        /// letter and close handlers, which ScripUDS attaches again on the next opening.
        /// </summary>
        void mScripUDSSearchBox_Closed(object sender, EventArgs e)
        {
            mScripUDSSearchBox.Hide();
            mScripUDSSearchBox.RadioButtonChecked -= mScripUDSSearchBox_RadioButtonChecked;
            mScripUDSSearchBox.Closed -= mScripUDSSearchBox_Closed;
        }

        #endregion
    }
}
