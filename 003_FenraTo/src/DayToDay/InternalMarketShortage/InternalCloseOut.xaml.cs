/*
 * Lets the user pick a transaction date, choose exchange, book-type and settlement entries, load
 * internal close-out rows into a grid, save them under a chosen close-out script and date, export
 * the grid to Excel, and keep default settings. The constructor requests the close-out script list
 * and any saved settings. The date search button loads the settlement list into leExchBookType.
 * Refresh turns that combo's text into SQL filter fragments on param and fetches the rows. Save
 * sends those rows with param. Each service call subscribes a completion handler, and the handler
 * unsubscribes itself. All editors share param through LayoutRoot.DataContext.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using Model;
using AppControls;
using DevExpress.XtraPrinting;
using System.Collections;
using System.Reflection;
using FenraTo.MainReportProxy;
using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;
using TalteTra;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Printing;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting.Native;
using FenraTo.SystemSupportProxy;
using System.Collections.Generic;




namespace FenraTo.DayToDay.InternalMarketShortage
{
    public partial class InternalCloseOut : BaseControl, IBaseControl
    {    
        /// <summary>
        /// Holds the answer from the save confirmation; only Result.OK goes on to call the service.
        /// </summary>
        ErrorWindow.Result msg;
        /// <summary>
        /// The service clients below are each replaced with a new instance before every call, so a
        /// field refers only to the client of its latest request.
        /// </summary>
        MainReportsServiceClient loMainWebSrv = null;
        SystemSupportServiceClient Systemproxy = null;
        DayToDayServiceClient _proxyday = null;
        AddonServiceClient mOptionHistory =null;

        /// <summary>
        /// Settlement master rows for the current transaction date, also used as leExchBookType's
        /// items; their NSelect flags mark the chosen entries.
        /// </summary>
        private List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        private List<getSettlementMaster> _listselected = new List<getSettlementMaster>();
        /// <summary>
        /// Rows returned by the last Refresh; Save sends this list, so it must be loaded before
        /// saving.
        /// </summary>
        private List<InternalCloseOutDetails> listinternalCloseOut = new List<InternalCloseOutDetails>();
        private List<ExchSpanMarginSC> lstScript = new List<ExchSpanMarginSC>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Items of leExchBookType as found by the date search, used only to count entries on the
        /// chosen date.
        /// </summary>
        List<getSettlementMaster> _ListFilled = new List<getSettlementMaster>();
        SearchBox grdColumnGenerate = new SearchBox();
        int _TotalCount = 0;
        string sRepHdr, lcStr;
        private List<GetMarRiskMonitor> SelCri = null;
        string[] _Exchanges;
        string exch = string.Empty;
        int _settlement = 0;
        string strInnerQuery = string.Empty;
        /// <summary>
        /// Set on the first lost focus of the transaction date and not cleared anywhere in this
        /// class, so every later script-code result takes the date-only settings path.
        /// </summary>
        bool islostfocus = false;
        /// <summary>
        /// Grid that is never shown; it is filled with columns and rows only to feed the Excel
        /// export.
        /// </summary>
        GridControl dGrid = new GridControl();

        /// <summary>
        /// Reads and writes LayoutRoot.DataContext, so replacing or nulling param also rebinds
        /// every editor under LayoutRoot.
        /// </summary>
        private Model.modInternalCloseOutparam param
        {
            get { return LayoutRoot.DataContext as Model.modInternalCloseOutparam; }
            set { LayoutRoot.DataContext = value; }
        }
       
        #region Constructor
        public InternalCloseOut()
        {
            InitializeComponent();
            // Both dates start at the current time, so the first script-code request below sends
            // today's date.
            param = new Model.modInternalCloseOutparam() { Trasdt = System.DateTime.Now, Closeoutdt = System.DateTime.Now };   
            _CurrActionControl = btnbasic;
            btnbasic.ShowSettings = true;
            // Refresh, Save and Settings stay off until a settlement list (Refresh) or close-out
            // rows (Save, Settings) arrive; the script-code result can turn Settings on earlier
            // through its role flag.
            EnableButtons(false);            
            CrudNavigation();
            ShortCutBind();
            IsLoading = true;
            Systemproxy = ServiceFactory.CreateSystemSupportClient();
            Systemproxy.getScriptCodeCompleted += new EventHandler<FenraTo.SystemSupportProxy.getScriptCodeCompletedEventArgs>(Systemproxy_getScriptCodeCompleted);
            // A null user state makes the completion apply every saved setting, not only the
            // close-out date.
            Systemproxy.getScriptCodeAsync("InternalMa1146", dttrasdate.DateTime, null);
            
            // The two criteria are matched later by substring on the combo text, so these exact
            // captions must stay in step with the checks in the handlers and in Refresh.
            SelCri = new List<GetMarRiskMonitor>();
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Dr. At Least Actual Avg." });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "On Mkt. Rate" });
            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = SelCri;
            cboSelectionCriteria.PopupClosed += new ClosePopupEventHandler(cboSelectionCriteria_PopupClosed);
        }
        #endregion

        #region Events

         private void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
         {

             // The combo allows multi-select and its text lists all chosen captions; when both
             // appear, the second item is dropped from the selection.
             if (cboSelectionCriteria.Text.Contains("Dr. At Least Actual Avg.") && cboSelectionCriteria.Text.Contains("On Mkt. Rate"))
             {                 
                 MessageHelper.Show("You cannot select the both Dr. At Least Actual Avg. & On Mkt. Rate");
                 cboSelectionCriteria.SelectedItems.Remove(SelCri[1]);
             }
             // Both flags are reset and then rebuilt from the text, so each is 1 only while its
             // caption is present.
             param.nOnMarketRate = 0; param.nDratleastavg = 0;

            

             if (cboSelectionCriteria.Text.Contains("Dr. At Least Actual Avg."))
                   param.nDratleastavg = 1;
             if( cboSelectionCriteria.Text.Contains("On Mkt. Rate"))
                 param.nOnMarketRate = 1;
         }
       
        private void cboSelectionCriteria_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Copies the selected caption into Text first, so the substring checks below see the
            // current choice.
            if (cboSelectionCriteria.SelectedItem != null)
                cboSelectionCriteria.Text = (cboSelectionCriteria.SelectedItem as GetMarRiskMonitor).Criteria;
            param.nDratleastavg = param.nOnMarketRate = 0;
            if (cboSelectionCriteria.Text.Contains("Dr. At Least Actual Avg."))
                param.nDratleastavg = 1;
            if (cboSelectionCriteria.Text.Contains("On Mkt. Rate"))
                param.nOnMarketRate = 1;
        }
        private void dttrasdate_Validate(object sender, ValidationEventArgs e)
        {
            // Only a lost-focus validation reloads; the "LostFocus" user state makes the
            // completion restore just the close-out date and not overwrite the other editors.
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                islostfocus = true; 
                Systemproxy = ServiceFactory.CreateSystemSupportClient();
                Systemproxy.getScriptCodeCompleted += new EventHandler<FenraTo.SystemSupportProxy.getScriptCodeCompletedEventArgs>(Systemproxy_getScriptCodeCompleted);
                Systemproxy.getScriptCodeAsync("InternalMa1146", dttrasdate.DateTime, "LostFocus");
            }
        }
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (!param.Trasdt.HasValue)
                {
                    AppControls.MessageHelper.Show("Date can not be left Empty", "Transaction Date problem", dttrasdate);
                    return;
                }

                // Rejects a date outside the company's start and end dates.
                if (!Helper.DateCheck(dttrasdate, dttrasdate, CurrentCompany.Startdate, CurrentCompany.Enddate))
                    return;

                // With no list yet the settlement master is fetched; otherwise it is fetched only
                // when no entry dated on the chosen day has group code NM, NN or RN.
                if (leExchBookType.ItemsSource == null)
                {
                    CallSettlement();
                    // Clears the selection right after starting the request; the new list arrives
                    // later in loMainWebSrv_getSettlementmasterCompleted.
                    leExchBookType.EditValue = null;
                }
                else
                {
                    _ListFilled = leExchBookType.ItemsSource as List<getSettlementMaster>;
                    // Example: with five loaded entries, none of them dated on the new date with
                    // one of those three codes, the count is 0 and the list is fetched again.
                    _TotalCount = _ListFilled.Where(p => p.OP_DATE.Equals(dttrasdate.DateTime.Date)
                        && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();

                    if (_TotalCount == 0)
                    {
                        CallSettlement();
                        leExchBookType.EditValue = null;
                    }
                }             


            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            FormatComboString();
        }
        /// <summary>
        /// Yes stores the current editor values as defaults, No deletes the stored defaults, and
        /// Cancel does nothing; false is returned in every case to the toolbar.
        /// </summary>
        private bool SaveSetting()
        {

            ErrorWindow.Result _result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel, "");
            // The Yes button is reported as Result.OK and No as Result.NoBtn.
            if (_result == ErrorWindow.Result.OK)
            {
                IsLoading = true;
                IDictionary<string, string> loDic = new Dictionary<string, string>();
                loDic.Add("cboSelectionCriteria", cboSelectionCriteria.Text);
                loDic.Add("txtmarkup", txtmarkup.Text);
                loDic.Add("cmbcloseout", cmbcloseout.Text);
                // Both dates go into one "transaction|close-out" value; setDefDate reads back only
                // the second part, so the transaction date is not restored.
                loDic.Add("DateSetting", string.Format("{0}|{1}", Helper.DateFormat(dttrasdate), Helper.DateFormat(dtcloseout)));

                // The dictionary is serialized and saved under the same key the constructor's
                // script-code request uses, which is how it returns as the second list of that
                // result.
                byte[] loSerDic = ServerSerialization.Client.Serialize(loDic);

                new CommonAsyncMethods().SaveDefSetting("InternalMa1146", loSerDic);
                IsLoading = false;
            }
            else if (_result == ErrorWindow.Result.NoBtn)
            {
                new CommonAsyncMethods().DeleteeDefSetting("InternalMa1146");
            }

            return false;
        }

        #endregion

        #region Methods
     

        /// <summary>
        /// Builds a SQL condition from leExchBookType.Text, read as ';'-separated entries of
        /// '-'-separated exchange, book type and settlement. Example with alias "Intmkshort" and
        /// text "AB-NM-12;CD-FU-3": the first entry gives " ( Intmkshort.Exchcode = 'AB' and
        /// Intmkshort.Egroup = 'NM' and Intmkshort.Vallan = 12 ) or", the second is skipped for FU,
        /// and the result is " and ( ( ... = 12 ) ) ".
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            // Reset on each call because the condition is built by appending to this field.
            strInnerQuery = string.Empty;

            _Exchanges = leExchBookType.Text.Split(';');

            if (_Exchanges.Length > 0)
            {
                foreach (string _Option in _Exchanges)
                {
                    string[] Value = _Option.Split('-');

                    // An entry without a '-' is ignored.
                    if (Value.Length > 1)
                    {
                        // The alias is compared in upper case but written into the text as passed,
                        // so Refresh's Replace calls must use the same casing as the alias given
                        // here.
                        if (_Alias.ToUpperInvariant() == "SAUDA")
                        {
                            if ((Value[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU") && (Value[1].Trim().ToUpperInvariant() != "YF") && (Value[1].Trim().ToUpperInvariant() != "YE") && (Value[1].Trim().ToUpperInvariant() != "FB"))
                                strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, SqlText(Value[0].Trim().ToUpperInvariant()), _Alias, SqlText(Value[1].Trim().ToUpperInvariant()), _Alias, SqlNumber(Value[2]));
                        }
                        else if (_Alias.ToUpperInvariant() == "INTMKSHORT")
                        {
                            if ((Value[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU") && (Value[1].Trim().ToUpperInvariant() != "YF") && (Value[1].Trim().ToUpperInvariant() != "YE"))
                                strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, SqlText(Value[0].Trim().ToUpperInvariant()), _Alias, SqlText(Value[1].Trim().ToUpperInvariant()), _Alias, SqlNumber(Value[2]));
                        }
                        else if (_Alias.ToUpperInvariant() == "NODELIV")
                        {
                            // This alias uses Exchange and Booktype columns in place of Exchcode
                            // and Egroup.
                            if ((Value[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU") && (Value[1].Trim().ToUpperInvariant() != "YF") && (Value[1].Trim().ToUpperInvariant() != "YE") && (Value[1].Trim().ToUpperInvariant() != "FB"))
                                strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchange = '{1}' and {2}.Booktype = '{3}' and {4}.Vallan = {5} ) or", _Alias, SqlText(Value[0].Trim().ToUpperInvariant()), _Alias, SqlText(Value[1].Trim().ToUpperInvariant()), _Alias, SqlNumber(Value[2]));
                        }
                        else
                        {
                            if ((Value[1].Trim().ToUpperInvariant() != "FU" || Value[1].Trim().ToUpperInvariant() != "YF" || Value[1].Trim().ToUpperInvariant() != "YE" || Value[1].Trim().ToUpperInvariant() != "FB"))
                                strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, SqlText(Value[0].Trim().ToUpperInvariant()), _Alias, SqlText(Value[1].Trim().ToUpperInvariant()), _Alias, SqlNumber(Value[2]));
                        }
                    }
                }

                // Cuts the final "or" (two characters) of the last clause and wraps all clauses in
                // " and ( ... ) "; with no clause the result stays empty, so no filter is added.
                if (strInnerQuery.Length > 0)
                    strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }
            return strInnerQuery;
        }
        /// <summary>
        /// Doubles single quotes so the value stays inside its quoted literal, e.g. O'K becomes
        /// O''K.
        /// </summary>
        private string SqlText(string value)
        {
            return value.Replace("'", "''");
        }
        /// <summary>
        /// Emits the number in invariant form, or the text NULL when it does not parse; " 12 "
        /// gives 12 and "x" gives NULL.
        /// </summary>
        private string SqlNumber(string value)
        {
            long number;
            if (long.TryParse(value.Trim(), out number))
                return number.ToString(System.Globalization.CultureInfo.InvariantCulture);
            return "NULL";
        }
        private void CallSettlement()
        {
            IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
            // Asks for settlements dated on param.Trasdt; the reply goes to
            // loMainWebSrv_getSettlementmasterCompleted.
            loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, Convert.ToDateTime(param.Trasdt));
        }
        private void Systemproxy_getScriptCodeCompleted(object sender, getScriptCodeCompletedEventArgs e)
        {
            
            IsLoading = false;
            // Unsubscribes on arrival because each request subscribes a new handler.
            Systemproxy.getScriptCodeCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getScriptCodeCompletedEventArgs>(Systemproxy_getScriptCodeCompleted);           
            List<ListContainer> LstAll = new List<ListContainer>();

            // The result is a list of containers: the first holds the close-out scripts and the
            // second, when present, the saved settings dictionary.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out LstAll))
            {
                if (e.RoleButton != null && e.RoleButton.Count > 0)
                    btnbasic.EnableButton(ButtonType.Settings, Convert.ToBoolean(e.RoleButton[0]));

                lstScript = DeCompressor.Execute<List<ExchSpanMarginSC>>(LstAll[0].ListItem);

                if (lstScript != null && lstScript.Count > 0)
                {
                    cmbcloseout.DisplayMember = "CSCRIPNAME";
                    cmbcloseout.ValueMember = "CSCRIPCODE";
                    cmbcloseout.ItemsSource = lstScript;
                    // Selects the first script so a close-out script is set even without saved
                    // defaults.
                    cmbcloseout.SelectedIndex = 0;
                }
                if (LstAll != null && LstAll.Count > 1 && LstAll[1] != null && LstAll[1].ListItem != null)
                {
                    System.Collections.Generic.IDictionary<string, string> loDesDic = ServerSerialization.Client.Deserialize(LstAll[1].ListItem) as System.Collections.Generic.Dictionary<string, string>;
                    // The lost-focus path restores only the close-out date, leaving the user's
                    // other entries as they are.
                    if (Convert.ToString(e.UserState) == "LostFocus" || islostfocus) 
                        setDefDate(loDesDic);
                    else
                        Assignsetting(loDesDic);
                }

            }
        }


        private void setDefDate(System.Collections.Generic.IDictionary<string, string> loDic)
        {
            // Reads the "transaction|close-out" value and applies the second part to the close-out
            // date; with fewer than two parts nothing changes.
            string[] psVal = Helper.getDicVal(loDic, "DateSetting").Split('|');
            if (psVal.Length >= 2)
                Helper.DateAssign(dtcloseout, psVal[1]);

        }

        private void Assignsetting(IDictionary<string, string> loDic)
        {
            setDefDate(loDic);
            Helper.getDicTextEdit(loDic, "cmbcloseout", cmbcloseout);
            Helper.getDicTextEdit(loDic, "txtmarkup", txtmarkup);
            Helper.getDicTextEdit(loDic, "cboSelectionCriteria", cboSelectionCriteria);
            
            // When the stored DisableCtrl value is true, the three editors set here are also
            // disabled.
            bool lSetCtrl = Convert.ToBoolean(Helper.getDicVal(loDic,"DisableCtrl"));
            // Passes the screen key and the names of the two date editors and leExchBookType along
            // with the flag.
            BaseControl.DisableCtrl(this, lSetCtrl, "InternalMa1146", "dttrasdate,leExchBookType,dtcloseout");
            cmbcloseout.IsEnabled = txtmarkup.IsEnabled = cboSelectionCriteria.IsEnabled = !lSetCtrl;
        }
        
        private void _proxyday_getInternalCloseOutDetailsCompleted(object sender, getInternalCloseOutDetailsCompletedEventArgs e)
        {
            try
            {
                _proxyday.getInternalCloseOutDetailsCompleted -= new EventHandler<getInternalCloseOutDetailsCompletedEventArgs>(_proxyday_getInternalCloseOutDetailsCompleted);
                IsLoading = false;

                // The rows land in listinternalCloseOut, which Save sends; Save and Settings are
                // enabled only when at least one row came back.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listinternalCloseOut))
                {
                    if (listinternalCloseOut.Count > 0)
                    {
                        gridInternalCloseOut.ItemsSource = listinternalCloseOut;
                        btnbasic.EnableButton(ButtonType.Save, true);
                        btnbasic.EnableButton(ButtonType.Settings, true);
                    }
                    else
                    {
                        gridInternalCloseOut.ItemsSource = null;
                        btnbasic.EnableButton(ButtonType.Save, false);
                        btnbasic.EnableButton(ButtonType.Settings, false);
                    }
                }
                else
                {
                    gridInternalCloseOut.ItemsSource = null;
                    btnbasic.EnableButton(ButtonType.Save, false);
                    btnbasic.EnableButton(ButtonType.Settings, false);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Focus is queued on the dispatcher so it runs after the current handler ends.
                Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void FormatComboString()
        {
            // Only entries flagged NSelect build the combo text; with none the text is cleared,
            // and PrepareExchangeOption then yields an empty filter.
            _listselected = lstStlemntMstr.Where(p => p.NSelect.Equals(true)).ToList();
            if (_listselected.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;
                // The same variable is passed for both exchange outputs, so exch ends up with
                // whichever value the helper writes to it last.
                Helper.ExchBookSettle(leExchBookType, out exch, out  exch, out  _settlement,string.Empty);

            }
            else
                leExchBookType.Text = string.Empty;
        }

        private void Refresh()
        {
            // Nothing is sent while any bound editor under LayoutRoot fails validation.
            if (MyValidationHelper.IsValid(LayoutRoot))
            {
                param.cInternalfilter = PrepareExchangeOption("Intmkshort");
                // Built with the "Sauda" alias and then renamed to the clearing columns, e.g.
                // "Sauda.Exchcode" becomes "Sauda.cClearexchcode"; Replace is case-sensitive, so
                // the alias casing must match.
                param.cCashsettlementfilter = PrepareExchangeOption("Sauda");
                param.cCashsettlementfilter = param.cCashsettlementfilter.Replace("Sauda.Exchcode", "Sauda.cClearexchcode");
                param.cCashsettlementfilter = param.cCashsettlementfilter.Replace("Sauda.Egroup", "Sauda.Cclearbooktypecode");
                param.cCashsettlementfilter = param.cCashsettlementfilter.Replace("Sauda.Vallan", "Sauda.nClearvallan");

                // With neither caption in the text, both flags are cleared before sending,
                // whatever earlier handlers set.
                if (!cboSelectionCriteria.Text.Contains("Dr. At Least Actual Avg.") && !cboSelectionCriteria.Text.Contains("On Mkt. Rate"))
                    param.nOnMarketRate = param.nDratleastavg = 0;

                IsLoading = true;
                _proxyday = ServiceFactory.CreateDayToDayClient();
                _proxyday.getInternalCloseOutDetailsCompleted += new EventHandler<getInternalCloseOutDetailsCompletedEventArgs>(_proxyday_getInternalCloseOutDetailsCompleted);
                _proxyday.getInternalCloseOutDetailsAsync(param);
            }
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        private void EnableButtons(bool IsTrue)
        {
            btnbasic.EnableButton(ButtonType.Refresh, IsTrue);
            btnbasic.EnableButton(ButtonType.Save, IsTrue);
            btnbasic.EnableButton(ButtonType.Settings, IsTrue);
        }    
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "INTERNALCLOSEOUT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            // Lists the shortcut captions and keys shown when InfoClick sets ShowShortcutKeyInfo.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        private void CrudNavigation()
        {
            // Hooks toolbar actions to this class; every action except Settings reports true, and
            // Settings reports SaveSetting's result.
            btnbasic.RefreshFunc = () => { Refresh(); return true; };
            btnbasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.SaveFunc = () => { Save(); return true; };
            btnbasic.SettingsFunc = () => { return SaveSetting(); };
        }
        #endregion

        #region Generate Columns
        private void GridColumnGenerator()
        {
            try
            {
                string sColCaption = string.Empty;
                string sColWidth = string.Empty;
                string sColFormat = string.Empty;
                string sColFieldName = string.Empty;
                string sColVisible = string.Empty;
                string sColFixed = string.Empty;

                // The six '|' strings are parallel, 21 entries each, and position i of every
                // string describes one column; e.g. entry 6 is "(-)Client Name", field
                // CSALESCLINAME, width 150, format C, visible, not fixed. The first caption and
                // field strings end with '|' so the added halves join into single lists.
                sColCaption = "Exchange|BookType Code|Book Type|Settlement|(-)Client Code|(-)Client Name|(-)Branch Code|(+)Client Code|(+)Client Name|(+)Branch Code|";
                sColCaption += "Scrip Code|Scrip Name|Stock PickUp|(+)Product Code|(-)Product Code|Average Rate|Market Rate|TopUp Market Rate|Final Market Rate|Sold Net Rate|High Market Rate";
                sColWidth = "45|60|60|50|70|150|45|70|150|45|60|150|60|45|45|60|60|60|60|60|80";
                sColFormat = "C|C|C|N|C|C|C|C|C|C|C|C|N2|N|N|N|N|N|N|N|N2";
                sColFieldName = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|CSALESCLICODE|CSALESCLINAME|CSALESBRCODE|CPURCHCLICODE|CPURCHCLINAME|CPURCHBRCODE|";
                sColFieldName += "CSCRIPCODE|CSCRIPNAME|NSTKPICKUP|NPURCHPRODCODE|NSALESPRODCODE|NAVERAGERATE|NMARKETRATE|NTOPUPMARKETRATE|NFINALMARKETRATE|NSOLDTONETRATE|NHIGHMARKETRATE";
                // BookType Code and High Market Rate are hidden in the export.
                sColVisible = "Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                sColFixed = "N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|Y|Y|Y|Y|N";


                // The generator is disposed once the columns are built; only dGrid keeps the
                // result.
                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(sColCaption, sColFieldName, sColVisible, sColWidth, sColFormat, sColFixed, dGrid);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Excel_Click
        private void BtnBasic_ExcelClick()
        {
            if (gridInternalCloseOut.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Records the export action with the service before exporting.
                mOptionHistory.OptionHistoryAsync("DaytoDay", "INTERNAL MARKET SHORTAGE - Internal Close-Out - Excel Click", 1146);


                sRepHdr = lcStr = string.Empty;
                this.Cursor = Cursors.Wait;
                GridColumnGenerator();

                string sVisibleFld = string.Empty;
                string sVisibleFldClr = string.Empty;

                // The export grid shares the on-screen rows, so it reflects the last Refresh.
                dGrid.ItemsSource = gridInternalCloseOut.ItemsSource;

                sRepHdr = "Internal Close Out Details for the Financial Year : " + CurrentCompany.FinancialYear;

                // Nine field names paired with nine colours, position by position.
                sVisibleFld = "CBOOKTYPE|CSALESCLICODE|CSALESBRCODE|CPURCHCLINAME|CSCRIPCODE|NSTKPICKUP|NSALESPRODCODE|NMARKETRATE|NFINALMARKETRATE";
                sVisibleFldClr = "Peach|Peach|Peach|Peach|Peach|Peach|Peach|Peach|Peach";

                lcStr = ExportToExcel.ExportDataGrid(dGrid, "InternalCloseOut", "InternalCloseOut", sRepHdr, CurrentCompany.Telnofen, sVisibleFld, sVisibleFldClr, AppResources.XLVersion);
                // The export's returned text is shown only when it is not blank.
                if (!string.IsNullOrWhiteSpace(lcStr))
                    MessageHelper.Show(lcStr, "Excel");

                Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No Record to Export", "No Record Found");
            }
        }
        #endregion


        private void Save()
        {
            // The first check stops on a missing close-out date or a blank param.cmbCloseout; the
            // second also stops when the combo shows no text.
            if (!param.Closeoutdt.HasValue || string.IsNullOrWhiteSpace(param.cmbCloseout))
            {
                MessageHelper.Show("Kindly Select Close Out Date", "Close Out Date Problem", dtcloseout);
                return;
            }


            else if (param.cmbCloseout == null || string.IsNullOrWhiteSpace(param.cmbCloseout) || string.IsNullOrWhiteSpace(cmbcloseout.Text))
            {
                MessageHelper.Show("Kindly Select Close-Out Book Type", "Close-Out Book Type Problem", cmbcloseout);
                return;
            }


            msg = MessageHelper.Show("Would you like to Save " + Title + " File?", "Save", MsgBoxBtnType.YesNo);

            if (msg == ErrorWindow.Result.OK)
            {
                IsLoading = true;
                _proxyday = ServiceFactory.CreateDayToDayClient();
                _proxyday.SaveinternalCloseOutCompleted += new EventHandler<FenraTo.DayToDayProxy.SaveinternalCloseOutCompletedEventArgs>(_proxyday_SaveinternalCloseOutCompleted);
                // Sends the rows from the last Refresh with the current param, so editors changed
                // since then affect param but not the rows.
                _proxyday.SaveinternalCloseOutAsync(listinternalCloseOut, param);
            }

        }

        void _proxyday_SaveinternalCloseOutCompleted(object sender, FenraTo.DayToDayProxy.SaveinternalCloseOutCompletedEventArgs e)
        {
            // Unsubscribed before the try, so the handler is removed even if reading the result
            // throws.
            _proxyday.SaveinternalCloseOutCompleted -= new EventHandler<FenraTo.DayToDayProxy.SaveinternalCloseOutCompletedEventArgs>(_proxyday_SaveinternalCloseOutCompleted);
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "Save Problem", dtcloseout))
                {
                    // Success text is shown only for a result starting with "99"; the message is
                    // the text from the fourth character on.
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        AppControls.MessageHelper.Show(e.Result.Substring(3), "Successful");
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void loMainWebSrv_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dttrasdate) && DeCompressor.Execute(e.Result, out lstStlemntMstr))
                {
                    if (lstStlemntMstr.Count > 0)
                    {
                        lstStlemntMstr.ForEach(x =>
                    {
                        // Pre-selects segment "C" entries whose group code is one of the ten
                        // listed; others start unselected.
                        if (x.SEGMENTPERMITTED == "C" && (x.GROUPCODE == "FU" || x.GROUPCODE == "NM" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "RN" || x.GROUPCODE == "NN" || x.GROUPCODE == "TM" || x.GROUPCODE == "O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TN"))
                            x.NSelect = true;

                    });
                        leExchBookType.ItemsSource = lstStlemntMstr;
                        leExchBookType.IsEnabled = true;
                        // Rebuilds the combo text from the new selection before the user touches
                        // it, so Refresh can run at once.
                        FormatComboString();
                        leExchBookType.Focus();
                        btnbasic.EnableButton(ButtonType.Refresh, true);
                    }
                    else
                    {
                        // With no settlement, the combo is disabled and cleared, and focus goes
                        // back to the date so another can be tried.
                        leExchBookType.IsEnabled = false;
                        leExchBookType.ItemsSource = null;
                        leExchBookType.Text = string.Empty;
                        Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                    }
                }
                else
                {
                    leExchBookType.IsEnabled = false;
                    leExchBookType.ItemsSource = null;
                    leExchBookType.Text = string.Empty;
                    Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region IBaseControl Members

        public string GetTitle()
        {
            return "Internal Close-Out";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dttrasdate; }
        }
        /// <summary>
        /// Tears the control down; nothing here restores it, so it cannot be used after this call.
        /// </summary>
        public void Dispose()
        {
            if (mOptionHistory!= null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (loMainWebSrv != null)
            {
                // Each completion handler is removed before Abort so no late callback reaches the
                // controls nulled below.
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                loMainWebSrv.Abort();
            }
            loMainWebSrv = null;
            if (Systemproxy != null)
            {
                Systemproxy.getScriptCodeCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getScriptCodeCompletedEventArgs>(Systemproxy_getScriptCodeCompleted);
                Systemproxy.Abort();
            }
            Systemproxy = null;
            if (_proxyday != null)
            {
                _proxyday.getInternalCloseOutDetailsCompleted -= new EventHandler<getInternalCloseOutDetailsCompletedEventArgs>(_proxyday_getInternalCloseOutDetailsCompleted);
                _proxyday.SaveinternalCloseOutCompleted -= new EventHandler<FenraTo.DayToDayProxy.SaveinternalCloseOutCompletedEventArgs>(_proxyday_SaveinternalCloseOutCompleted);
                _proxyday.Abort();
            }
            _proxyday = null;


            this._contentLoaded = false;
            _listselected.Clear();
            _listselected = null;
            _settlement = 0;
            _TotalCount = 0;
            sRepHdr = lcStr = null;
            _Exchanges = null;

            // The export grid is cleared only when it was used.
            if (dGrid.ItemsSource != null || dGrid.DataContext != null)
            {
                dGrid.Columns.Clear();
                dGrid.DataContext = null;
                dGrid.ItemsSource = null;
            }
            dGrid = null;
            this._CurrActionControl = null;
            this._CurrCRUDControl = null;
            this.btnbasic.DataContext = null;
            this.btnbasic = null;
            this.btntransdt.Click -= DateSearchClick_Click;
            this.btntransdt.DataContext = null;
            this.btntransdt = null;

            SelCri = null;
            if (cboSelectionCriteria != null)
            {
                cboSelectionCriteria.PopupClosed -= new ClosePopupEventHandler(cboSelectionCriteria_PopupClosed);
                cboSelectionCriteria.SelectedIndexChanged -= new RoutedEventHandler(cboSelectionCriteria_SelectedIndexChanged);
                cboSelectionCriteria.DataContext = null;
                cboSelectionCriteria = null;
            }
            
            this.cmbcloseout.DisplayMember = null;
            this.cmbcloseout.ValueMember = null;
            this.cmbcloseout.DataContext = null;
            this.cmbcloseout = null;
            this.dtcloseout.DataContext = null;
            this.dtcloseout = null;
            this.dttrasdate = null;
            this.gmarketrate.EditSettings = null;
            this.gmarketrate.DataContext = null;
            this.gmarketrate = null;
            this.gavgrate.EditSettings = null;
            this.gavgrate.DataContext = null;
            this.gavgrate = null;
            this.gtopup.EditSettings = null;
            this.gtopup.DataContext = null;
            this.gtopup = null;
            this.gfinal.EditSettings = null;
            this.gfinal.DataContext = null;
            this.gfinal = null;
            this.gsoldrate.EditSettings = null;
            this.gsoldrate.DataContext = null;
            this.gsoldrate = null;
            this.gcmarketrate = null;
            this.gcavgrate = null;
            this.gctopup = null;
            this.gcfinal = null;
            this.gcsoldrate = null;

            if( this. gridInternalCloseOut.ItemsSource!= null)
            {
                gridInternalCloseOut.Columns.Clear();
                gridInternalCloseOut.ItemsSource = null;
                gridInternalCloseOut.DataContext = null;
            }
            gridInternalCloseOut = null;
            this.viewInternalCloseOut.DataContext = null;
            this.viewInternalCloseOut.Template = null;
            // The view is disposed after its template is removed and before its field is nulled.
            viewInternalCloseOut.Dispose();
            if ( this.grdColumnGenerate!= null)
                 this.grdColumnGenerate = null;
             this.viewInternalCloseOut = null;      
           
            leExchBookType.PopupClosed-= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            leExchBookType.DataContext = null;
            leExchBookType.Template = null;
            leExchBookType.ItemsSource = null;
            leExchBookType = null;
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            listinternalCloseOut.Clear();
            listinternalCloseOut = null;

            lstScript.Clear();
            lstScript = null;
            _ListFilled.Clear(); 
            _ListFilled = null;
            lstStlemntMstr.Clear(); 
            lstStlemntMstr = null;
            strInnerQuery = null;
            txtmarkup = null;
            _TotalCount = 0;            
            exch = null;
            this.param = null;
            LayoutRoot.DataContext = null;
            LayoutRoot.ItemSpace = Convert.ToDouble(null);
            this.LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        #endregion        
    }
}
