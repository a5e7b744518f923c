/*
 * Drives a screen that unmarks pledged stock. On construction it loads pledgee codes from the MIS
 * report service, builds the grid columns, wires the toolbar and asks the add-on service whether
 * the user may save. The user picks a pledgee code and a scrip code; the scrip is either typed and
 * checked against the company master or picked in a search dialog. Refresh then loads detail rows
 * and one summary row from the master service into the grid and the quantity boxes. The user ticks
 * rows and may edit their pledge quantity, and Save sends the ticked rows to the master service.
 * Each service call is asynchronous: the handler is attached before the call and detached in its
 * completion, and IsLoading marks the busy period.
 */
#region using directives

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Threading;

using TalteTra;

using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using FenraTo.MISReportProxy;
using AppControls;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Docking;

using System.Reflection;
using FenraTo.AddonProxy;

using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.XtraPrinting;


#endregion
namespace FenraTo.GeneralUtilities
{
    /// <summary>
    /// Interaction logic for UnMrkPledgetStk.xaml
    /// </summary>
    public partial class UnMrkPledgetStk : BaseControl, IBaseControl
    {
        #region Variable Declaration

        /// <summary>
        /// Service clients kept in fields so that completion handlers can detach themselves and
        /// Dispose can abort them; _MasterProxy and dayProxy are replaced by a fresh client on each
        /// request that uses them.
        /// </summary>
        private MISReportsServiceClient mclient = null;
        private DayToDayServiceClient dayProxy = null;
        private MasterServiceClient _MasterProxy = null;
        private AddonServiceClient _AddonProxy = null;

        /// <summary>
        /// mSearchBox is the scrip picker dialog; mBrowseBox is used only to generate that dialog's
        /// grid columns.
        /// </summary>
        private AppControls.LDSearchWindow mSearchBox = new AppControls.LDSearchWindow();
        private AppControls.SearchBox mBrowseBox = new AppControls.SearchBox();

        /// <summary>
        /// Pledgee codes bound to the pledgee combo once the constructor's request completes.
        /// </summary>
        private List<PledgeUnpledgeSC> lstCode = null;
        /// <summary>
        /// Receives decompressed result containers: after a refresh, slot 0 holds detail rows and
        /// slot 1 the summary; after a company search, slot 0 holds the matches.
        /// </summary>
        private List<ListContainer> mListContainer = new List<ListContainer>();
        private List<GetCashCompanySearch> ListSearchComp = new List<GetCashCompanySearch>();
        /// <summary>
        /// Detail rows bound to the grid; the select-all checkbox toggles these rows directly, so
        /// they must stay the grid's source.
        /// </summary>
        private List<modUnMkPledgeStk> mUnMkPledgeDetSC = new List<modUnMkPledgeStk>();
        /// <summary>
        /// Summary rows; only the first is read, for the pledge, unpledge and net totals and the
        /// transaction date.
        /// </summary>
        private List<modUnMkPledgeStk> mUnMkPledgeSumSC = new List<modUnMkPledgeStk>();
        /// <summary>
        /// Working lists for Save: the grid's current rows, and the ticked subset that is sent to
        /// the server.
        /// </summary>
        private List<modUnMkPledgeStk> mMainList = new List<modUnMkPledgeStk>();
        private List<modUnMkPledgeStk> TempList = new List<modUnMkPledgeStk>();

        /// <summary>
        /// Rows shown in the shortcut key help panel.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;

        #region Variables for Grid Columns Generation

        /// <summary>
        /// Pipe-delimited column specs. Entry i of each string describes grid column i, so all six
        /// strings must keep the same count of entries (eleven) in the same order.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnWidth = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        private AppControls.SearchBox gridColGenerate = new AppControls.SearchBox();

        #endregion



        #endregion

        #region Constructors

        /// <summary>
        /// Order matters here: CrudCall attaches the toolbar functions before ShortcutBind makes
        /// navCrud the current action control. FillPledgecode and CheckRole only start requests, so
        /// the combo and the Save button change later, when their replies arrive.
        /// </summary>
        public UnMrkPledgetStk()
        {
            InitializeComponent();

            FillPledgecode();

            CrudCall();
            ShortcutBind();
            GridcolumnGenerator();
            CheckRole();
        }

        #endregion

        #region Private Functions

        /// <summary>
        /// Asks for the user's rights on this screen's role code; the reply decides whether Save is
        /// enabled.
        /// </summary>
        private void CheckRole()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("UNMARKPLEDGESTOCK", "", "");
        }

        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Detaches at once so the handler never stacks on this client.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);

            // A failed or cancelled check disables Save without showing the rights message.
            if (!DeCompressor.ErrorHandle(e.Error, "", null, "") || e.Cancelled)
            {
                navCrud.EnableButton(ButtonType.Save, false);
                return;
            }

            // The first element of the result, converted to a boolean, enables or disables Save;
            // the same value decides the message below.
            navCrud.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));


            if (!Convert.ToBoolean(e.Result[0]))
            {
                MessageHelper.Show("You do not have rights to access this option");
            }

        }

        /// <summary>
        /// Builds the eleven grid columns. For example, entry 8 gives header "Pledge Qty.", field
        /// nPledgeqty, type N2, width 100, visible Y and summary Y. It is the only column with a
        /// summary, and the cell-change handler reads it as the column's first total summary.
        /// </summary>
        private void GridcolumnGenerator()
        {
            grdUnMkPledgeStk.Columns.Clear();
            gridColGenerate = new AppControls.SearchBox();
            lcFieldHeader = "Select|Trans.No|Trans.Date|Client Code|Client Name|Client DP Code|Client DP Id|Pledge Qty.|Ben Qty.|UnPledge Qty.|Ledger Balance";
            lcFieldName = "NSelect|nTransactionNo|dDtoftran|cclientcode|fibsacct|cclientdpcode|cclientdpid|nPledgeqty|nBenHolding|nUnpledgeqty|nLedgerBalance";
            lcDataType = "K|N|D|C|C|C|C|N2|N2|N2|N2";
            lcColumnWidth = "70|100|100|80|250|100|100|100|100|100|100";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N|N|Y|N|N|N";

            gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdUnMkPledgeStk, "", false);
            // Only the select column is editable from the start; pledge quantity becomes editable
            // when a row is ticked. The header template comes from this control's resources.
            grdUnMkPledgeStk.Columns["NSelect"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            grdUnMkPledgeStk.Columns["NSelect"].HeaderTemplate = Resources["gridHeaderTemplate"] as DataTemplate;
        }

        private void ShortcutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            // The Save shortcut row carries the same role code that CheckRole sends.
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "UNMARKPLEDGESTOCK" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);

            // Marks navCrud as this screen's active toolbar, presumably for the shortcut keys
            // handled by BaseControl.
            _CurrActionControl = navCrud;
        }

        /// <summary>
        /// Binds the toolbar's Refresh, Save and Info actions. Each function returns true,
        /// including when validation stops the action.
        /// </summary>
        private void CrudCall()
        {
            navCrud.RefreshFunc = new Func<bool>(RefreshClick);
            navCrud.SaveFunc = new Func<bool>(SaveClick);
            navCrud.InfoFunc = new Func<bool>(InfoClick);
        }

        private bool InfoClick()
        {
            // Setting this flag shows the shortcut key panel filled in ShortcutBind.
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Casts the grid's source back to the detail list. If nothing is bound, or the list is
        /// empty, the user sees "No Data found for Save"; if no row is ticked, the user is asked to
        /// select one. Only ticked rows are sent.
        /// </summary>
        private bool SaveClick()
        {
            try
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                mMainList = grdUnMkPledgeStk.ItemsSource as List<modUnMkPledgeStk>;
                TempList = new List<modUnMkPledgeStk>();
                if (mMainList != null && mMainList.Count > 0)
                {
                    TempList = mMainList.Where(item => item.NSelect == true).ToList();
                    if (TempList != null && TempList.Count > 0)
                    {
                        // Busy state is cleared in the save completion handler.
                        IsLoading = true;

                        foreach (modUnMkPledgeStk objUnStk in TempList)
                        {
                            // Every ticked row is stamped with the header values shown on screen,
                            // not with values from its own row. For example, every selected row
                            // gets the date shown in dtPledgeDate.
                            objUnStk.cPledgeCode = ccboPledgeeCode.DisplayText;
                            // The date is parsed from display text using the current culture. A
                            // text that will not parse throws into the catch below, and no save
                            // request is sent.
                            objUnStk.dDtoftran = Convert.ToDateTime(dtPledgeDate.DisplayText);
                            objUnStk.cScripcode = leScrip.DisplayText;
                        }

                        // Attached to the client created at the top of this method; the completion
                        // handler detaches it.
                        _MasterProxy.SaveUnMarkPledgeStockCompleted += new EventHandler<SaveUnMarkPledgeStockCompletedEventArgs>(_MasterProxy_SaveUnMarkPledgeStockCompleted);
                        _MasterProxy.SaveUnMarkPledgeStockAsync(TempList);
                    }
                    else
                        MessageHelper.Show("Please select at least one record", "Message");
                }
                else
                    MessageHelper.Show("No Data found for Save", "Message");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

            return true;

        }

        /// <summary>
        /// Clears busy state, detaches itself and shows the server's result text. The grid is not
        /// reloaded after a save.
        /// </summary>
        void _MasterProxy_SaveUnMarkPledgeStockCompleted(object sender, SaveUnMarkPledgeStockCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _MasterProxy.SaveUnMarkPledgeStockCompleted -= new EventHandler<SaveUnMarkPledgeStockCompletedEventArgs>(_MasterProxy_SaveUnMarkPledgeStockCompleted);

                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show(e.Result.ToString());
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Needs both a pledgee code and a scrip code; the message is given the empty control,
        /// presumably to return focus to it. Both checkbox flags go as "Y" or "N", and an unset
        /// (null) checkbox counts as "N".
        /// </summary>
        private bool RefreshClick()
        {
            try
            {
                if (string.IsNullOrWhiteSpace(ccboPledgeeCode.DisplayText))
                {
                    MessageHelper.Show("Please Select Pledge Code", "Message", ccboPledgeeCode);
                }
                else if (string.IsNullOrWhiteSpace(leScrip.DisplayText))
                {
                    MessageHelper.Show("Please Select Scrip Code", "Message", leScrip);
                }
                else
                {
                    IsLoading = true;
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getUnMarkPledgeStockCompleted += new EventHandler<getUnMarkPledgeStockCompletedEventArgs>(_MasterProxy_getUnMarkPledgeStockCompleted);
                    _MasterProxy.getUnMarkPledgeStockAsync(ccboPledgeeCode.DisplayText, leScrip.DisplayText, chkInclMarAcc.IsChecked.GetValueOrDefault() && chkInclMarAcc.IsChecked.HasValue ? "Y" : "N", chkClearBal.IsChecked.GetValueOrDefault() && chkClearBal.IsChecked.HasValue ? "Y" : "N");

                }
            }



            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

            return true;
        }

        /// <summary>
        /// Clears the grid before checking the reply, so a failed or empty reload leaves the grid
        /// blank instead of showing old rows.
        /// </summary>
        void _MasterProxy_getUnMarkPledgeStockCompleted(object sender, getUnMarkPledgeStockCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                mListContainer = new List<ListContainer>();

                _MasterProxy.getUnMarkPledgeStockCompleted -= new EventHandler<getUnMarkPledgeStockCompletedEventArgs>(_MasterProxy_getUnMarkPledgeStockCompleted);
                grdUnMkPledgeStk.ItemsSource = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out mListContainer))
                {
                    if (mListContainer != null)
                    {
                        // Slot 0 is read as detail rows and slot 1 as the summary. Summary values
                        // are shown only when detail rows exist, and they overwrite the date box
                        // with the summary row's transaction date.
                        mUnMkPledgeDetSC = DeCompressor.Execute<List<modUnMkPledgeStk>>(mListContainer[0].ListItem, "");
                        mUnMkPledgeSumSC = DeCompressor.Execute<List<modUnMkPledgeStk>>(mListContainer[1].ListItem, "");

                        if (mUnMkPledgeDetSC.Count > 0)
                        {
                            grdUnMkPledgeStk.ItemsSource = mUnMkPledgeDetSC;
                            if (mUnMkPledgeSumSC.Count > 0)
                            {
                                txtPledgeQty.Text = Convert.ToDouble(mUnMkPledgeSumSC[0].nTotalpledge).ToString("n2");
                                txtUnPledgeQty.Text = Convert.ToDouble(mUnMkPledgeSumSC[0].nTotalUnpledge).ToString("n2");
                                txtNetQty.Text = Convert.ToDouble(mUnMkPledgeSumSC[0].nNetpledge).ToString("n2");
                                dtPledgeDate.Text = mUnMkPledgeSumSC[0].dDtoftran.ToShortDateString();
                            }
                            // Focus is deferred through the dispatcher so that it runs after the
                            // grid has processed the new source.
                            Dispatcher.BeginInvoke(() =>
                                {
                                    grdUnMkPledgeStk.Focus();
                                });

                            // Leaves the select column current, ready for ticking.
                            grdUnMkPledgeStk.CurrentColumn = grdUnMkPledgeStk.Columns["NSelect"];
                        }
                        else
                            MessageHelper.Show("Details does not exist", "Message");
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts the pledgee-code request, then at once sets the date box to today (dd/MM/yyyy)
        /// and the three quantity boxes to "0.0" without waiting for the reply.
        /// </summary>
        private void FillPledgecode()
        {
            IsLoading = true;
            mclient = ServiceFactory.CreateMISReportsClient();
            mclient.getPledgeCodeCompleted += new EventHandler<getPledgeCodeCompletedEventArgs>(mclient_getPledgeCodeCompleted);
            mclient.getPledgeCodeAsync();
            dtPledgeDate.Text = System.DateTime.Today.ToString("dd/MM/yyyy");
            txtPledgeQty.Text = "0.0";
            txtUnPledgeQty.Text = "0.0";
            txtNetQty.Text = "0.0";
        }
        /// <summary>
        /// Binds code and value to the CPLEDGEECODE field and selects the first code, so Refresh
        /// has a pledgee by default. An empty or failed reply leaves the combo unbound.
        /// </summary>
        void mclient_getPledgeCodeCompleted(object sender, getPledgeCodeCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                lstCode = new List<PledgeUnpledgeSC>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out lstCode))
                {
                    if (lstCode != null && lstCode.Count > 0)
                    {
                        ccboPledgeeCode.ItemsSource = lstCode;
                        ccboPledgeeCode.DisplayMember = "CPLEDGEECODE";
                        ccboPledgeeCode.ValueMember = "CPLEDGEECODE";
                        ccboPledgeeCode.SelectedIndex = 0;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            ScripUDS();
        }

        /// <summary>
        /// Builds the dialog's columns, then sets its title, so "Account Search" replaces the title
        /// set during column generation. Handlers are attached on every open; the search-done and
        /// closed handlers detach themselves. ShowDialog blocks until the dialog closes.
        /// </summary>
        private void ScripUDS()
        {
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();

        }

        /// <summary>
        /// Builds the dialog's two columns: COMPANYCODE as "Company Code" and TELNOFEN as "Company
        /// Name". It also sets the title to "Range Search Window", which is what remains after each
        /// search reply rebuilds the columns.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();

                mSearchBox.Title = "Range Search Window";
                string fHeaders = "Company Code|Company Name";
                string fields = "COMPANYCODE|TELNOFEN";
                string vVisible = "Y|Y";
                string vColWidth = "100|250";
                string vDataType = "C|C";
                string vColSummary = "N|N";

                mBrowseBox.Generate(fHeaders, fields, vVisible, vColWidth, vDataType, vColSummary, mSearchBox.GridControl, "", false);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Turns the clicked radio button's caption into a filter fragment that starts with " and
        /// ". "Refresh" and "Confirm" send nothing. "All" sends no filter. "0-9" keeps names whose
        /// first character of fibsacct has an ASCII code outside 65–90 (A–Z). A letter sends a
        /// prefix match with quotes doubled; for example, O'B gives " and fibsacct like 'O''B%' ".
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            dayProxy = ServiceFactory.CreateDayToDayClient();

            string fContent = string.Empty;

            // Paired with the removal after the request, so a letter choice leaves the number of
            // attached handlers as it was.
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);

            string mStr = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
            if (mStr != "Refresh" && mStr != "Confirm")
            {

                if (mStr == "All")
                {
                    fContent = string.Empty;
                }
                else if (mStr == "0-9")
                {
                    fContent = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                }
                else
                {
                    fContent = " and fibsacct like '" + mStr.Replace("'", "''") + "%' ";
                }
                // The loading panel stays up until the search completion handler hides it.
                mSearchBox.GridControl.ShowLoadingPanel = true;
                dayProxy.SearchCashCompanyMasterCompleted += new EventHandler<FenraTo.DayToDayProxy.SearchCashCompanyMasterCompletedEventArgs>(dayProxy_SearchCashCompanyMasterCompleted);
                dayProxy.SearchCashCompanyMasterAsync(fContent);
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);

            }
        }

        /// <summary>
        /// Rebuilds the dialog columns and binds the matches, or clears the list and says nothing
        /// was found. The loading panel is hidden on every path, including an error.
        /// </summary>
        void dayProxy_SearchCashCompanyMasterCompleted(object sender, FenraTo.DayToDayProxy.SearchCashCompanyMasterCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mListContainer))
            {
                ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem, "");
                mSearchBox.Columns.Clear();
                ScripColumnGenerator();
                if (ListSearchComp.Count > 0)
                    mSearchBox.ItemsSource = ListSearchComp;
                else
                {
                    mSearchBox.ItemsSource = null;
                    MessageHelper.Show("No Data Found for Selection");
                }
            }
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// When a row is confirmed, copies its COMPANYCODE into the scrip box, hides the dialog and
        /// detaches the radio and search-done handlers, so the next ScripUDS starts with fresh
        /// subscriptions.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    leScrip.Text = string.Empty;
                    GetCashCompanySearch mSum;
                    mSum = mSearchBox.GridControl.SelectedItem as GetCashCompanySearch;
                    leScrip.Text = mSum.COMPANYCODE;

                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                    mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Closing only hides the dialog, so the same window object can be shown again; the radio
        /// and closed handlers are detached here.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
        }

        /// <summary>
        /// Ticking a row makes pledge quantity editable, moves to that column and opens its editor
        /// once the tick has been processed; unticking does nothing here. When a pledge quantity is
        /// edited, it is checked against the row's ben holding.
        /// </summary>
        private void gVUnMkPlStk_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            modUnMkPledgeStk objUnMKStk = null;

            if (e.Column == null)
                return;

            objUnMKStk = e.Row as modUnMkPledgeStk;

            if (objUnMKStk == null)
                return;

            if (grdUnMkPledgeStk.ItemsSource != null)
            {

                if (e.Column.FieldName == "NSelect")
                {
                    if (objUnMKStk.NSelect)
                    {
                        grdUnMkPledgeStk.Columns["nPledgeqty"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdUnMkPledgeStk.CurrentColumn = grdUnMkPledgeStk.Columns["nPledgeqty"];
                        Dispatcher.BeginInvoke(() =>
                        {
                            gVUnMkPlStk.ShowEditor("nPledgeqty");
                        });
                    }
                }
                else if (grdUnMkPledgeStk.CurrentColumn == grdUnMkPledgeStk.Columns["nPledgeqty"])
                {
                    // Example: with ben holding 500, entering 600 (or any value below 0) shows the
                    // message, puts the old value back and reopens the editor. Entering 300 is
                    // accepted, and the totals are recalculated.
                    double disSQty, llBalQty;
                    disSQty = Convert.ToDouble(e.Value);
                    // Committing first lets the column's total summary include the new value
                    // before it is read.
                    gVUnMkPlStk.CommitEditing();
                    // Ben holding is read from the focused row, which the current-column check
                    // above assumes is the row being edited.
                    llBalQty = Convert.ToDouble(grdUnMkPledgeStk.GetCellValue(grdUnMkPledgeStk.View.FocusedRowHandle, grdUnMkPledgeStk.Columns["nBenHolding"]));

                    if (disSQty < 0 || disSQty > llBalQty)
                    {
                        MessageHelper.Show("Pledge Qty. Cannot be less than Zero and greater than Ben Quantity", "Message");

                        grdUnMkPledgeStk.CurrentColumn = grdUnMkPledgeStk.Columns["nPledgeqty"];
                        Dispatcher.BeginInvoke(() =>
                        {
                            gVUnMkPlStk.ShowEditor("nPledgeqty");
                        });
                        grdUnMkPledgeStk.SetCellValue(e.RowHandle, "nPledgeqty", (e.OldValue));
                    }
                    else
                    {
                        // The pledge total is the summary of the nPledgeqty column; net is that
                        // total minus the unpledge box. For example, 1,200.00 − 200.00 shows
                        // 1,000.00. The boxes are read back through their "n2" text under the
                        // current culture.
                        GridTotalSummaryData GrdTotSum = (GridTotalSummaryData)((ColumnBase)grdUnMkPledgeStk.Columns["nPledgeqty"]).TotalSummaries.FirstOrDefault();
                        txtPledgeQty.Text = Convert.ToDouble(GrdTotSum.Value).ToString("n2");
                        txtNetQty.Text = Convert.ToDouble(Convert.ToDouble(txtPledgeQty.Text) - Convert.ToDouble(txtUnPledgeQty.Text)).ToString("n2");
                    }

                }
            }
        }

        /// <summary>
        /// Runs only when the edit value itself changes. It looks the scrip up by owner code, with
        /// quotes doubled, and uses a separate completion handler so the lookup never fills the
        /// search dialog.
        /// </summary>
        private void leScrip_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValue)
            {
                if (!string.IsNullOrWhiteSpace(leScrip.Text))
                {
                    IsLoading = true;
                    dayProxy = ServiceFactory.CreateDayToDayClient();
                    dayProxy.SearchCashCompanyMasterCompleted += new EventHandler<FenraTo.DayToDayProxy.SearchCashCompanyMasterCompletedEventArgs>(dayProxy_SearchCashCompanyMasterCompleted1);
                    dayProxy.SearchCashCompanyMasterAsync("and Company.Oowncode='" + (leScrip.DisplayText ?? string.Empty).Replace("'", "''") + "'");
                }
            }
        }

        /// <summary>
        /// Clears busy state. A scrip with no match is reported and cleared from the box, while a
        /// match is simply accepted. This handler stays attached to its client.
        /// </summary>
        void dayProxy_SearchCashCompanyMasterCompleted1(object sender, FenraTo.DayToDayProxy.SearchCashCompanyMasterCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mListContainer))
            {
                ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem, "");
                if (ListSearchComp.Count == 0)
                {
                    MessageHelper.Show("Scrip Code does not exist", "Message", leScrip);
                    leScrip.Text = string.Empty;
                }
            }
        }

        /// <summary>
        /// Header checkbox: a tick while the grid has a source marks every detail row selected; any
        /// other case, including a tick on an empty grid, clears every row. Rebinding the source
        /// forces the grid to show the changed flags.
        /// </summary>
        private void chkSelect_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            modUnMkPledgeStk objUnMKStk = null;
            if ((bool)e.NewValue && grdUnMkPledgeStk.ItemsSource != null)
            {
                foreach (modUnMkPledgeStk objStk in mUnMkPledgeDetSC)
                {
                    objUnMKStk = objStk;
                    objUnMKStk.NSelect = true;
                }
            }
            else
            {
                foreach (modUnMkPledgeStk objStk in mUnMkPledgeDetSC)
                {
                    objUnMKStk = objStk;
                    objUnMKStk.NSelect = false;
                }
            }

            grdUnMkPledgeStk.ItemsSource = null;
            grdUnMkPledgeStk.ItemsSource = mUnMkPledgeDetSC;
        }
        /// <summary>
        /// Each tick opens a new ModifyPledge tab.
        /// </summary>
        private void chkModifyPledge_Checked(object sender, RoutedEventArgs e)
        {
            ModifyPledge MPC = new ModifyPledge();
            AddTabItem(MPC, "Modify Pledgee Code");
        }

        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Unmark Pledge Stock";
        }

        /// <summary>
        /// The pledgee combo gets focus when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ccboPledgeeCode; }
        }

        /// <summary>
        /// Aborts each service client still held, then detaches the handlers attached in this file
        /// and drops the client. After that, the dialog, the lists and the column specs are
        /// released. The column-spec strings are reset to empty rather than null.
        /// </summary>
        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.getPledgeCodeCompleted -= new EventHandler<getPledgeCodeCompletedEventArgs>(mclient_getPledgeCodeCompleted);
                mclient = null;
            }

            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getUnMarkPledgeStockCompleted -= new EventHandler<getUnMarkPledgeStockCompletedEventArgs>(_MasterProxy_getUnMarkPledgeStockCompleted);
                _MasterProxy.SaveUnMarkPledgeStockCompleted -= new EventHandler<SaveUnMarkPledgeStockCompletedEventArgs>(_MasterProxy_SaveUnMarkPledgeStockCompleted);
                _MasterProxy = null;
            }

            if (dayProxy != null)
            {
                dayProxy.Abort();
                dayProxy.SearchCashCompanyMasterCompleted -= new EventHandler<FenraTo.DayToDayProxy.SearchCashCompanyMasterCompletedEventArgs>(dayProxy_SearchCashCompanyMasterCompleted);
                dayProxy = null;
            }

            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;
            }

            if (mSearchBox != null)
            {
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox = null;
            }

            if (chkModifyPledge != null)
            {
                chkModifyPledge.Checked -= chkModifyPledge_Checked;
                chkModifyPledge = null;
            }
            gVUnMkPlStk.CellValueChanged -= gVUnMkPlStk_CellValueChanged;
            lstCode = null;
            mSearchBox = null;
            mBrowseBox = null;
            mListContainer = null;
            ListSearchComp = null;
            mUnMkPledgeDetSC  = null;
            mUnMkPledgeSumSC  = null;
            mMainList = null;
            TempList = null;
            lstShortcutInfo = null;
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lcDataType = string.Empty;
            lcColumnWidth = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            gridColGenerate = null;
        }
        #endregion
    }
}
