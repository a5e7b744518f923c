/*
 * Dialog that collects a find code, a replacement client code with its name, a scrip code with its
 * name and a terminal code, and hands them back to the opener as one pipe-joined string through
 * ConfirmChecked. The replacement client is picked in a reusable search window, whose letter
 * buttons run a remote account search; picking a row fills the code, name and branch. With the
 * option "Auto Trade Upload", leaving the code box by Tab or picking a row also fetches the
 * client's name, rates and branch from the system support service, and Confirm stays disabled
 * until the reply arrives. Closing the dialog aborts the last service call and detaches the
 * handlers.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Linq;
using System.Collections.Generic;
using System.Reflection;

#region Developer Xpress
using DevExpress.Data;
using DevExpress.Printing;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Ribbon;
using DevExpress.XtraReports;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Docking.VisualElements;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Pdf;
#endregion

namespace FenraTo.SystemSupport.TransactionUpload
{
    public partial class FindReplace : AppControls.BaseDXWindow, System.Windows.Markup.IComponentConnector
    {
        #region VARIABLE DECLARATION FOR HANDLING CONTROL EVENT
        /// <summary>
        /// Raised on Confirm with the pipe-joined field string passed as the sender rather than in
        /// the event data, so a listener must cast sender to string to read it.
        /// </summary>
        public event EventHandler ConfirmChecked;
        #endregion


        #region VARIABLE DECLARATION FOR WINDOW SEARCH

        /// <summary>
        /// One search window per dialog, reused across Info clicks; its handlers are attached in
        /// the constructors and detached, and the field set to null, in DisposeControl.
        /// </summary>
        AppControls.LDSearchWindow vpSearchScreen = new AppControls.LDSearchWindow();

        /// <summary>
        /// Is the variable for maintaining the code of the Branch
        /// </summary>
        public string _BranchCode { get; set; }

        /// <summary>
        /// Is the variable for maintaining option of the Form
        /// </summary>
        public string _OptionName { get; set; }

        /// <summary>
        /// Set only from the second field of a successful rate lookup reply; otherwise it keeps its
        /// default of 0.
        /// </summary>
        public double _nFinalRate { get; set; }

        /// <summary>
        /// Set from the third field of the same rate lookup reply.
        /// </summary>
        public double _nBrokerContract { get; set; }

        /// <summary>
        /// This field and the buy/sell flag, trade date, market rate and quantity below are set
        /// only by the parameterized constructor and are passed unchanged to the client rate
        /// lookup.
        /// </summary>
        public string _cScripCode { get; set; }

        public string _cBuySell { get; set; }

        public DateTime _dTransactionDate { get; set; }

        public double _nMarketRate { get; set; }

        public double _nQuantity { get; set; }

        /// <summary>
        /// Supplies exchange, operation and book type code to the rate lookup, so it must be
        /// non-null whenever CheckClientCodeExistance gets past its checks.
        /// </summary>
        public Model.ModSettleExchMast _SettlementDetails { get; set; }

        #endregion

        #region VARIABLE DECLARATION FOR WEB SERVICE

        /// <summary>
        /// Holds whichever service client was created last, by the scrip name lookup or the rate
        /// lookup; DisposeControl aborts only this one.
        /// </summary>
        FenraTo.SystemSupportProxy.SystemSupportServiceClient _WebServer = null;

        #endregion

        #region INITIALIZING SCREEN, CALL WHILE CREATING FORM INSTANCE
        /// <summary>
        /// With this constructor _OptionName stays null, so the Auto Trade Upload paths are off and
        /// no Tab handler is attached; only this constructor makes the replace name and scrip name
        /// boxes read-only.
        /// </summary>
        public FindReplace()
        {
            InitializeComponent();
            SetWindowPosiotion();
            vpSearchScreen.Closed += new EventHandler(vpSearchScreen_Closed);
            vpSearchScreen.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(vpSearchScreen_SearchDone);
            this.Closed += new EventHandler(FindReplace_Closed);
            txtReplaceName.IsReadOnly = txtScripName.IsReadOnly = true;
        }

        public FindReplace(string vOptionName, string vScripCode, string vBuySell, DateTime vTransactionDate, double vMarketRate, double vQuantity, Model.ModSettleExchMast vSettlementDetails)
        {
            InitializeComponent();
            _OptionName = vOptionName;
            SetWindowPosiotion();
            _SettlementDetails = vSettlementDetails;
            _cScripCode = vScripCode;
            _dTransactionDate = vTransactionDate;
            _cBuySell = vBuySell;
            _nMarketRate = vMarketRate;
            _nQuantity = vQuantity;
            this.Closed += new EventHandler(FindReplace_Closed);
            vpSearchScreen.Closed += new EventHandler(vpSearchScreen_Closed);
            vpSearchScreen.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(vpSearchScreen_SearchDone);
            // The Tab lookup is wired only in Auto Trade Upload mode, and DisposeControl checks
            // the same option before detaching it.
            if (_OptionName == "Auto Trade Upload")
                this.txtReplaceCode.KeyDown += new KeyEventHandler(txtReplaceCode_KeyDown);
        }
        #endregion

        #region PLACING FORM (CENTRE ALIGNED)
        private void SetWindowPosiotion()
        {
            Application loApp = Application.Current;
            Window vpWin = loApp.MainWindow;
            // Centres over the main window: with main Left 100, Width 1000 and this ActualWidth
            // 400, Left becomes 100 + (1000 - 400) / 2 = 400; Top is derived the same way from the
            // heights.
            this.Left = vpWin.Left + (vpWin.Width - this.ActualWidth) / 2;
            this.Top = vpWin.Top + (vpWin.Height - this.ActualHeight) / 2;
        }
        #endregion


        #region CONTROL EVENTS

        private void txtReplaceCode_KeyDown(object sender, KeyEventArgs e)
        {
            // Only Tab triggers the lookup; the "Search" user state also makes the reply hide the
            // search window.
            if (e.Key == Key.Tab)
            {
                if (_OptionName == "Auto Trade Upload")
                    CheckClientCodeExistance("Search");
            }
        }

        private void vpSearchScreen_Closed(object sender, EventArgs e)
        {
            try
            {
                // Removing before re-adding keeps this step from stacking a second SearchDone
                // registration on top of the one made in the constructor.
                vpSearchScreen.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(vpSearchScreen_SearchDone);
                vpSearchScreen.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(vpSearchScreen_SearchDone);
            }
            catch (Exception exc)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void vpSearchScreen_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // A null selection, or one that is not a Model.Search, is ignored.
                    Model.Search vpSearch = vpSearchScreen.GridControl.SelectedItem as Model.Search;
                    if (vpSearch != null)
                    {
                        completedWork = false;
                        this.txtReplaceCode.Text = vpSearch.AccountCode;
                        this.txtReplaceName.Text = vpSearch.AccountName;
                        _BranchCode = vpSearch.BranchCode;
                        // In Auto Trade Upload mode the search window stays open until the rate
                        // reply arrives, where the "Search" user state hides it; otherwise it is
                        // hidden at once.
                        if (_OptionName == "Auto Trade Upload")
                            CheckClientCodeExistance("Search");
                        else
                            vpSearchScreen.Hide();
                    }
                }
            }
            catch (Exception exc)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }


        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            /*
             * ATTACHING WITH RADIO BUTTON CHECKED EVENT FOR POPUP SEARCH WINDOW
             */
            vpSearchScreen.RadioButtonChecked +=new EventHandler(vpSearchScreen_RadioButtonChecked);
            vpSearchScreen.ShowDialog();
        }

        private void vpSearchScreen_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string p_Filter = string.Empty;
                // The clicked radio button's caption picks the filter; "Refresh" and "Confirm" run
                // no search.
                string p_byAlphabets = ((ContentControl)sender).Content.ToString();
                if (p_byAlphabets != "Refresh" && p_byAlphabets != "Confirm")
                {
                    // The filter is appended to the service's query: "All" adds nothing, "0-9"
                    // keeps accounts whose first character's ASCII code is outside 65 to 90 (A to
                    // Z), and a letter such as "B" gives " And Ldfibs.Fibsacct like 'B%' ", with
                    // any single quote doubled.
                    if (p_byAlphabets == "All")
                        p_Filter = "";
                    else if (p_byAlphabets == "0-9")
                        p_Filter = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)";
                    else
                        p_Filter = " And Ldfibs.Fibsacct like '" + p_byAlphabets.Replace("'", "''") + "%' ";

                    SearchClick(p_Filter);
                }
            }
            catch (Exception exc)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }


        private void btnSrchCnfm_Click(object sender, System.Windows.RoutedEventArgs e)
        {

        }

        private void btnSrchCnfm_Checked(object sender, RoutedEventArgs e)
        {
            #region COMBINING TEXTBOX NAMES FOR PASSING DATA TO MAIN FORM
            string _FindCode = txtFindCode.Text;
            string _ReplaceCode = txtReplaceCode.Text;
            string _ReplaceName = txtReplaceName.Text;
            string _ScripCode = txtScripCode.Text;
            string _ScripName = txtScripName.Text;
            string _Terminal = txtTerminalCode.Text;

            // Seven fields in fixed order joined by '|': find C1, replace C2 named NAME, scrip S1
            // named SCRIP, terminal T1 and branch B1 give "C1|C2|NAME|S1|SCRIP|T1|B1"; an empty or
            // null field still keeps its slot as an empty string.
            string _Header = _FindCode + "|" + _ReplaceCode + "|" + _ReplaceName + "|" + _ScripCode + "|" + _ScripName + "|" + _Terminal + "|" + _BranchCode;
            #endregion

            ConfirmChecked(_Header, new EventArgs());
        }

        private void txtScripCode_LostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            // Looks up the scrip name only when a code was typed; the reply fills txtScripName
            // asynchronously.
            if(!string.IsNullOrEmpty(txtScripCode.Text))
            {
                _WebServer = ServiceFactory.CreateSystemSupportClient();
                _WebServer.getScripNameCompleted += new EventHandler<FenraTo.SystemSupportProxy.getScripNameCompletedEventArgs>(_WebServer_getScripNameCompleted);
                _WebServer.getScripNameAsync(txtScripCode.Text);
            }
        }

        private void FindReplace_Closed(object sender, EventArgs e)
        {
            DisposeControl();
        }

        #endregion


        #region METHODS FOR SET OR FILL THE GRID VALUES
        /// <summary>
        /// Rebuilds the search grid's columns on every search. Each pipe-separated string below
        /// holds eight values, and position i in every string describes the same column: the second
        /// column has heading "Client Name", field AccountName, visible Y, width 250, align C and
        /// auto width N.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                this.vpSearchScreen.Columns.Clear();
                vpSearchScreen.Title = "Search Window";

                #region PASS HEADER TEXT TOGETHER USING PIPE SIGN (|)
                string strSBufHeading = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                #endregion

                #region PASS MAPPING FIELD NAMES TOGETHER USING PIPE SIGN (|) USED THIS FOR BINDING DATA
                // These are the bound property names of the rows, which are Model.Search objects,
                // so each must match a property there.
                string strSBufField = "AccountCode|AccountName|BranchCode|TerminalCode|SubFamily|Family|DealerCode|SubCode";
                #endregion

                #region VISIBILITY PROPERTY OF FIELD LOCATION IN GRID
                string strSBufFieldVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                #endregion


                #region SET COLUMN WIDTH OF EACH FIELD LOCATION IN GRID
                string strSBufFieldFieldWidth = "100|250|90|90|90|90|90|90";
                #endregion


                #region SET ALLIGNMET OR OR FOMATING
                string strSBufFieldAlignMode = "C|C|C|C|C|C|C|C";
                #endregion


                #region SET AUTO WIDTH OF EACH FIELD LOCATION IN GRID
                string strSBufFieldAutoWidth = "N|N|N|N|N|N|N|N";
                #endregion

                AppControls.SearchBox vpSearchBox = new AppControls.SearchBox();
                vpSearchBox.Generate(strSBufHeading, strSBufField, strSBufFieldVisible, strSBufFieldFieldWidth, strSBufFieldAlignMode, strSBufFieldAutoWidth, vpSearchScreen.GridControl, "", false, "", "");

            }
            catch (Exception exc)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion


        #region METHODS FOR EXECUTE WEB SERVICE
        /// <summary>
        /// Regenerates the columns and shows the loading panel, then runs the account search
        /// asynchronously; the completion lambda clears the panel and binds the rows.
        /// </summary>
        private void SearchClick(string p_Filter)
        {
            #region SEARCH DATA FROM WEB SERVICE
            try
            {
                #region CALL METHOD FOR FILLING THE HEADER TEXT TO GRID
                GridColumnGenerator();
                #endregion

                #region START FOR SHOW PROGRESS BAR TO END USER
                vpSearchScreen.GridControl.ShowLoadingPanel = true;
                #endregion

                #region CALL WEBSERVICE BASED ON INITIALIZING PARAMETER
                FenraTo.DayToDayProxy.DayToDayServiceClient loWebServer = ServiceFactory.CreateDayToDayClient();
                loWebServer.CashBankPaySearchCompleted += (srv, e) =>
                {
                    #region STOP PROGRESS BAR
                    // Cleared before the error check, so the panel is hidden on failure too.
                    vpSearchScreen.GridControl.ShowLoadingPanel = false;
                    #endregion

                    #region DECOMPRESS DATA AND POPULATE IN GRID
                    List<Model.Search> vSearch = null;
                    if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) && DeCompressor.Execute(e.Result, out vSearch, true))
                    {
                        if (vSearch != null && vSearch.Count > 0)
                        {
                            // Only rows whose Ccode starts with "In" are shown. A failed reply, or
                            // one with no rows, leaves ItemsSource unchanged, so earlier results
                            // stay visible.
                            vSearch = vSearch.Where(c => c.Ccode.StartsWith("In")).ToList();
                            vpSearchScreen.GridControl.ItemsSource = vSearch;
                        }
                    }
                    #endregion
                };
                loWebServer.CashBankPaySearchAsync(p_Filter, "");
                #endregion
            }
            catch (Exception exc)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
            #endregion
        }

        /// <summary>
        /// Runs only in Auto Trade Upload mode with a non-blank replace code. Confirm is disabled
        /// until the reply handler re-enables it, and vUserState travels with the call so the
        /// handler knows whether to hide the search window.
        /// </summary>
        private void CheckClientCodeExistance(string vUserState)
        {
            if (_OptionName == "Auto Trade Upload" && !string.IsNullOrWhiteSpace(txtReplaceCode.Text))
            {
                btnSrchCnfm.IsEnabled = false;
                #region CALL METHOD FOR FETCHING CLIENT NAME ALONG WITH PARAMETER
                string cExchange = _SettlementDetails.CEXCHANGE;
                string cOperation = _SettlementDetails.COPERATION;
                string cBookTypeCOde = _SettlementDetails.CBOOKTYPECODE;
                // Client rate, client name, broker rate and the takeover value go out as 0 or
                // empty; the handler takes name, rates and branch from the pipe-separated reply.
                double nClientRate = 0;
                string sReplaceCode = txtReplaceCode.Text;
                string sClientName = string.Empty;
                double nBrokerRate = 0;
                string od_takeover ="";
                _WebServer = ServiceFactory.CreateSystemSupportClient();
                _WebServer.fn_getclientnetrateCompleted += new EventHandler<FenraTo.SystemSupportProxy.fn_getclientnetrateCompletedEventArgs>(_WebServer_fn_getclientnetrateCompleted);
                _WebServer.fn_getclientnetrateAsync(cExchange, cOperation, cBookTypeCOde, nClientRate, sReplaceCode, sClientName, _cScripCode, _dTransactionDate, _cBuySell, _nMarketRate, nBrokerRate,od_takeover,_nQuantity, vUserState);
                #endregion
            }
        }
        #endregion

        /// <summary>
        /// Aborts the last stored service call, detaches the dialog's and search window's handlers
        /// and nulls the fields and controls, so nothing on the dialog can be used after this runs.
        /// </summary>
        private void DisposeControl()
        {
            if(_WebServer != null)
                _WebServer.Abort();

            this.Closed -= new EventHandler(FindReplace_Closed);
            vpSearchScreen.RadioButtonChecked -= new EventHandler(vpSearchScreen_RadioButtonChecked);
            vpSearchScreen.Closed -= new EventHandler(vpSearchScreen_Closed);
            vpSearchScreen.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(vpSearchScreen_SearchDone);
            if (_OptionName == "Auto Trade Upload")
                this.txtReplaceCode.KeyDown -= new KeyEventHandler(txtReplaceCode_KeyDown);
            // The search grid is emptied before the window reference is dropped.
            vpSearchScreen.GridControl.ItemsSource = null;
            vpSearchScreen.GridControl.Columns.Clear();
            vpSearchScreen = null;
            ConfirmChecked = null;
            _BranchCode = _cBuySell = _cScripCode = _OptionName = null;
            _SettlementDetails = null;
            txtFindCode = txtReplaceName = txtTerminalCode = txtScripCode = txtScripName = null;
            this.txtReplaceCode = null;
            btnSrchCnfm = null;
        }

        private void _WebServer_getScripNameCompleted(object sender, FenraTo.SystemSupportProxy.getScripNameCompletedEventArgs e)
        {
            // The scrip name is shown only when the call reported no error.
            if(DeCompressor.ErrorHandle(e.Error, string.Empty, null))
            {
                txtScripName.Text = e.Result.ToString();
            }
        }

        private void _WebServer_fn_getclientnetrateCompleted(object sender, FenraTo.SystemSupportProxy.fn_getclientnetrateCompletedEventArgs e)
        {
            // Detaches first, so this handler runs once for the request made on this client.
            _WebServer.fn_getclientnetrateCompleted -= new EventHandler<FenraTo.SystemSupportProxy.fn_getclientnetrateCompletedEventArgs>(_WebServer_fn_getclientnetrateCompleted);

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null))
            {
                // Only a reply with '|' after its first character is parsed; any other reply
                // leaves the fields as they were, and Confirm is still re-enabled below.
                if (e.Result.IndexOf("|") > 0)
                {
                    #region GET CLIENT NAME ALONG WITH OTHER PARAMETERS AND SET TO TEXTBOX
                    /*
                     * ====MEANING OF SPLIT DATA=====
                     * 0 - SCLIENTNAME
                     * 1 - TRATE
                     * 2 - BROKRATE
                     * 3 - SPRCODE
                     */
                    string[] _SplitData = e.Result.Split('|');
                    if (_OptionName == "Auto Trade Upload")
                    {
                        #region SET TO TEXTBOX IF SCREEN OPENED FOR AUTO-TRADE UPLOADING
                        // For a reply "NAME X|101.5|0.25|BR1", the name box shows "NAME X",
                        // _nFinalRate becomes 101.5, _nBrokerContract becomes 0.25 and _BranchCode
                        // becomes "BR1".
                        this.txtReplaceName.Text = Convert.ToString(_SplitData[0]).Trim();
                        _nFinalRate = Convert.ToDouble(_SplitData[1]);
                        _nBrokerContract = Convert.ToDouble(_SplitData[2]);
                        _BranchCode = Convert.ToString(_SplitData[3]);
                        #endregion
                    }
                    #endregion
                }
            }

            // Runs whether or not the call failed, so a completed lookup re-enables Confirm even
            // on error; a "Search" state also hides the search window that the pick came from.
            btnSrchCnfm.IsEnabled = true;
            if (Convert.ToString(e.UserState) == "Search")
                   vpSearchScreen.Hide();
        }
    }
}
