/*
 * Runs the auction buy-in reversal screen. On construction it asks the system-support service for
 * book-type entries and any saved screen settings, fills the book-type combo and applies those
 * settings. Refresh checks the form and both dates against the company year, then sends the bound
 * parameter object to the day-to-day service, whose reply fills the trade breakup and trade
 * summary grids. Save sends the breakup list back with the same parameters and clears it when the
 * reply starts with "99". The parameter object sits in LayoutRoot's DataContext, so the checkbox
 * handlers and the service calls share it, and each async call hooks its completion handler just
 * before it starts.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using Model;
using TalteTra;
using FenraTo.SystemSupportProxy;
using DevExpress.Xpf.Editors.Validation;
using FenraTo.AddonProxy;

namespace FenraTo.DayToDay.InternalMarketShortage
{
    public partial class BuyInReversal : BaseControl, IBaseControl
    {
        ErrorWindow msg;
        /// <summary>
        /// A new client is created on each refresh and each save; the refresh reply handler
        /// compares its sender with this field, so only the newest client's reply reaches the
        /// grids.
        /// </summary>
        private DayToDayServiceClient _proxyday = null;

        private SearchBox grdcolumnGenerate = new SearchBox();

        private SystemSupportServiceClient Systemproxy = null;
        /// <summary>
        /// Book-type rows from the script-code reply, used as the combo's items.
        /// </summary>
        List<ExchSpanMarginSC> lstScript = new List<ExchSpanMarginSC>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Breakup rows from the last refresh; its count decides whether Save runs, and it is the
        /// list that Save sends.
        /// </summary>
        List<Model.BuyInReversal> listBuyinRev = new List<Model.BuyInReversal>();
        List<BuyinTradeSummary> listBuyinTradesummary = new List<BuyinTradeSummary>();
        /// <summary>
        /// Reused as the unpack target by both the script-code and breakup replies, so index 0 and
        /// index 1 mean different lists depending on which reply filled it.
        /// </summary>
        List<ListContainer> mListContainer = new List<ListContainer>();

        string sRepHdr = string.Empty;
        /// <summary>
        /// Once the transaction date has lost focus, every later script-code reply only restores
        /// the saved reversal date and leaves the other saved settings alone.
        /// </summary>
        bool islostfocus = false;
        public BuyInReversal()
        {
            ActAsTabControl = true;
            InitializeComponent();
            _CurrActionControl = crud;
            crud.ShowSettings = true;
            // Both dates start at the current time; because the property writes
            // LayoutRoot.DataContext, the bound controls pick these up.
            param = new BuyInReversalparam { tdTransactiondate = DateTime.Now, tdReversaldate = DateTime.Now };
            crudCall();
            ShortCutBind();

            // Stays set until the script-code reply clears it.
            IsLoading = true;
            Systemproxy = ServiceFactory.CreateSystemSupportClient();
            Systemproxy.getScriptCodeCompleted += new EventHandler<getScriptCodeCompletedEventArgs>(Systemproxy_getScriptCodeCompleted);
            // No user state is passed, so the reply handler treats this as the initial load and
            // applies the full saved settings.
            Systemproxy.getScriptCodeAsync("InternalMa1145", dtTran.DateTime, null);
        }

        /// <summary>
        /// Reads and writes LayoutRoot.DataContext rather than a field, so every binding and
        /// handler sees the same object; the cast gives null if the DataContext holds another type.
        /// </summary>
        BuyInReversalparam param
        {
            get { return LayoutRoot.DataContext as BuyInReversalparam; }
            set { LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// The reversal-time flag is kept as 1 or 0; unchecking also disables the time boxes and
        /// clears both times, so old times are not sent on the next refresh.
        /// </summary>
        private void chkrevTime_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (Convert.ToBoolean(e.NewValue))
            {
                param.tnReversalTime = 1;
                txtsttime.IsEnabled = txtendtime.IsEnabled = true;
            }
            else
            {
                param.tnReversalTime = 0;
                txtsttime.IsEnabled = txtendtime.IsEnabled = false;
                param.tcStartTime = param.tcEndTime = null;
            }
        }

        /// <summary>
        /// Stored as 1 or 0 on the parameter object that Refresh and Save send.
        /// </summary>
        private void chkAvg_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (Convert.ToBoolean(e.NewValue))
                param.tnDratleastavg = 1;
            else
                param.tnDratleastavg = 0;
        }

        private void chkInterExchgbuy_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (Convert.ToBoolean(e.NewValue))
                param.tnInterexchangebuy = 1;
            else
                param.tnInterexchangebuy = 0;
        }

        /// <summary>
        /// Each toolbar action must return a bool, so Info is wrapped in a lambda that always
        /// returns true.
        /// </summary>
        public void crudCall()
        {
            crud.RefreshFunc = new Func<bool>(RefreshClick);
            crud.SaveFunc = new Func<bool>(SaveClick);
            crud.ExportToExcelFunc = new Func<bool>(ExcelClick);
            crud.SettingsFunc = new Func<bool>(SaveSetting);
            crud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        /// <summary>
        /// Yes stores five entries under the screen key, Cancel deletes the stored settings, and No
        /// does nothing; the method returns false on every path.
        /// </summary>
        private bool SaveSetting()
        {
            var loRes = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel);

            if (loRes == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
                IDictionary<string, string> loDic = new Dictionary<string, string>();
                loDic.Add("chkAvg", Helper.ChktoString(chkAvg));
                loDic.Add("chkInterExchgbuy", Helper.ChktoString(chkInterExchgbuy));
                loDic.Add("txtmarkper", txtmarkper.Text);
                loDic.Add("ccboBookType", ccboBookType.Text);
                // The two dates are joined by a pipe with the transaction date first; setDefDate
                // reads only the second part back.
                loDic.Add("DateSetting", string.Format("{0}|{1}", Helper.DateFormat(dtTran), Helper.DateFormat(dtReversal)));

                // The dictionary is serialized to bytes before storage; the script-code reply
                // handler deserializes the same shape from its second container.
                byte[] setting = ServerSerialization.Client.Serialize(loDic);
                new CommonAsyncMethods().SaveDefSetting("InternalMa1145", setting);
                IsLoading = false;
            }
            else if (loRes == ErrorWindow.Result.Cancel)
                new CommonAsyncMethods().DeleteeDefSetting("InternalMa1145");

            return false;
        }

        private void Assignsetting(IDictionary<string, string> loDic)
        {
            setDefDate(loDic);
            Helper.getDicCheckEdit(loDic, "chkAvg", chkAvg);
            Helper.getDicCheckEdit(loDic, "chkInterExchgbuy", chkInterExchgbuy);
            Helper.getDicTextEdit(loDic, "txtmarkper", txtmarkper);
            Helper.getDicTextEdit(loDic, "ccboBookType", ccboBookType);

            // When the stored value is true, the listed controls are locked through DisableCtrl,
            // and the next line locks the four controls whose values the settings hold.
            bool bDisableCtrl = Convert.ToBoolean(Helper.getDicVal(loDic, "DisableCtrl"));
            DisableCtrl(this, bDisableCtrl, "InternalMa1145", "dtTran,dtReversal,chkrevTime,txtsttime,txtendtime,txtBuyInCode,txtterminal,txtNseterminal");
            chkAvg.IsEnabled = chkInterExchgbuy.IsEnabled = txtmarkper.IsEnabled = ccboBookType.IsEnabled = !bDisableCtrl;
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SUADAINSERT" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #region "Refresh"
        /// <summary>
        /// Returns false only when a date is outside the company's start and end dates; a failed
        /// form validation still returns true without calling the service.
        /// </summary>
        private bool RefreshClick()
        {
            if (MyValidationHelper.IsValid(LayoutRoot))
            {
                // Each date is passed as both ends of the range, so the check is that this one
                // date falls inside the company period.
                if (!Helper.DateCheck(dtTran, dtTran, CurrentCompany.Startdate, CurrentCompany.Enddate)) return false;
                if (!Helper.DateCheck(dtReversal, dtReversal, CurrentCompany.Startdate, CurrentCompany.Enddate)) return false;

                IsLoading = true;
                // A fresh client replaces the previous one, so a reply still pending on the old
                // client is dropped by the sender check in the reply handler.
                _proxyday = ServiceFactory.CreateDayToDayClient();
                _proxyday.getBuyInBookTypeCompleted += new EventHandler<getBuyInBookTypeCompletedEventArgs>(_proxyday_getBuyInBookTypeCompleted);
                _proxyday.getBuyInBookTypeAsync(param);
            }
            return true;
        }
        #endregion

        #region "Save"
        /// <summary>
        /// Needs both a bound grid and a non-empty list; an empty refresh result leaves ItemsSource
        /// null, so it reports no record. The method returns true on every path.
        /// </summary>
        private bool SaveClick()
        {
            if (gridBuyer.ItemsSource != null && listBuyinRev.Count > 0)
            {
                var res = MessageHelper.Show("Would you like to Save Auction-Reversal Details?", "Save", MsgBoxBtnType.YesNo);

                if (res == ErrorWindow.Result.Yes)
                {
                    IsLoading = true;
                    _proxyday = ServiceFactory.CreateDayToDayClient();
                    _proxyday.SaveBuyinReversalCompleted += new EventHandler<SaveBuyinReversalCompletedEventArgs>(_proxyday_SaveBuyinReversalCompleted);
                    _proxyday.SaveBuyinReversalAsync(listBuyinRev, param);
                }
            }
            else
                MessageHelper.Show("No record to save", "No data");

            return true;
        }
        #endregion

        #region "Excel"
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Records the export as an option-history call with no completion handler, then exports
        /// only the grids that have data.
        /// </summary>
        private bool ExcelClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("DaytoDay", "Internal Market Shortage- Buy-In Reversal - Excel Click", 1145);
            sRepHdr = string.Empty;
            List<GridControl> loSelObject = new List<GridControl>();
            // Sheet names are added in step with the grids, so each name pairs by index with its
            // grid.
            List<string> lstrSheetName = new List<string>();
            if (gridBuyer.ItemsSource != null)
            {
                loSelObject.Add(gridBuyer);
                lstrSheetName.Add("Trade Breakup");
            }
            if (gridTradeSummary.ItemsSource != null)
            {
                loSelObject.Add(gridTradeSummary);
                lstrSheetName.Add("Trade Summary");
            }
            if (loSelObject.Count == 0)
            {
                MessageHelper.Show("No Record to Export", "No Record Found");
                return false;
            }

            // The header holds the company's financial year.
            sRepHdr = "Buy-In Reversal Details for the Financial Year : " + CurrentCompany.FinancialYear;
            TalteTra.ExportToExcel.ExportDataGrids(loSelObject, "BuyInReversal", lstrSheetName, sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
            return true;
        }
        #endregion

        #region "Proxy"
        private void Systemproxy_getScriptCodeCompleted(object sender, getScriptCodeCompletedEventArgs e)
        {
            IsLoading = false;
            Systemproxy.getScriptCodeCompleted -= new EventHandler<getScriptCodeCompletedEventArgs>(Systemproxy_getScriptCodeCompleted);
            var MsgMode = string.Empty;
            // The list is used only when the error check passes and the result unpacks into the
            // container list.
            if (DeCompressor.ErrorHandle(e.Error, MsgMode) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
            {
                // The first container holds the book types; when there are any, the first is
                // selected.
                lstScript = DeCompressor.Execute<List<ExchSpanMarginSC>>(mListContainer[0].ListItem, MsgMode);
                if (lstScript != null && lstScript.Count > 0)
                {
                    ccboBookType.DisplayMember = "CSCRIPNAME";
                    ccboBookType.ValueMember = "CSCRIPCODE";
                    ccboBookType.ItemsSource = lstScript;
                    ccboBookType.SelectedIndex = 0;
                }
                // The second container holds the saved settings and may be absent or empty, in
                // which case the screen keeps its defaults.
                if (mListContainer != null && mListContainer.Count > 1 && mListContainer[1] != null && mListContainer[1].ListItem != null)
                {
                    IDictionary<string, string> loDic = ServerSerialization.Client.Deserialize(mListContainer[1].ListItem) as Dictionary<string, string>;

                    if (loDic != null)
                    {
                        // A reply to the date lost-focus request, or any reply after that event,
                        // restores only the reversal date; the initial load applies every saved
                        // setting.
                        if ((Convert.ToString(e.UserState) == "LostFocus") || islostfocus)
                            setDefDate(loDic);
                        else
                            Assignsetting(loDic);
                    }
                }
            }
        }
        /// <summary>
        /// Example: a stored value "A|B" puts B into the reversal date; a value with no pipe splits
        /// into one part and leaves the date unchanged.
        /// </summary>
        private void setDefDate(IDictionary<string, string> loDic)
        {
            string[] laSplit = Helper.getDicVal(loDic, "DateSetting").Split('|');
            if (laSplit.Length >= 2)
                Helper.DateAssign(dtReversal, laSplit[1]);
        }

        private void _proxyday_getBuyInBookTypeCompleted(object sender, getBuyInBookTypeCompletedEventArgs e)
        {
            // The handler is unhooked from whichever client raised the event before the staleness
            // check, so an outdated client also drops its handler.
            DayToDayServiceClient loClient = sender as DayToDayServiceClient;
            if (loClient != null)
                loClient.getBuyInBookTypeCompleted -= new EventHandler<getBuyInBookTypeCompletedEventArgs>(_proxyday_getBuyInBookTypeCompleted);
            // Replies from clients other than the newest are ignored, and the loading state is
            // left for the newest reply to clear.
            if (sender != _proxyday) return;
            IsLoading = false;
            try
            {
                var MsgMode = string.Empty;
                if (DeCompressor.ErrorHandle(e.Error, MsgMode) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
                {
                    // Index 0 of the reply is the breakup list and index 1 the trade summary.
                    listBuyinRev = DeCompressor.Execute<List<Model.BuyInReversal>>(mListContainer[0].ListItem, MsgMode);
                    listBuyinTradesummary = DeCompressor.Execute<List<BuyinTradeSummary>>(mListContainer[1].ListItem, MsgMode);
                    // The first tab is selected so the breakup grid is shown after each refresh.
                    tabControl.SelectedIndex = 0;
                    // An empty list binds null, so Save and Excel treat that grid as having no
                    // data.
                    if (listBuyinRev.Count > 0)
                        gridBuyer.ItemsSource = listBuyinRev;
                    else
                        gridBuyer.ItemsSource = null;

                    if (listBuyinTradesummary.Count > 0)
                        gridTradeSummary.ItemsSource = listBuyinTradesummary;
                    else
                        gridTradeSummary.ItemsSource = null;
                }
                else
                {
                    // On an error or a result that does not unpack, both grids are emptied rather
                    // than left with old rows.
                    gridBuyer.ItemsSource = null;
                    gridTradeSummary.ItemsSource = null;
                }
            }
            catch (Exception ex)
            {
                // Exceptions are only logged; the grids keep whatever was bound before the
                // failure.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void _proxyday_SaveBuyinReversalCompleted(object sender, SaveBuyinReversalCompletedEventArgs e)
        {
            IsLoading = false;
            // Unhooks from the current field, which is the client that started the save unless a
            // later refresh or save has replaced it.
            _proxyday.SaveBuyinReversalCompleted -= new EventHandler<SaveBuyinReversalCompletedEventArgs>(_proxyday_SaveBuyinReversalCompleted);
            try
            {
                var MsgMode = string.Empty;
                if (DeCompressor.ErrorHandle(e.Error, MsgMode))
                {
                    // Only a result whose first two characters are "99" shows the success message
                    // and clears the data; any other result shows nothing here.
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        MessageHelper.Show("Auction-Reversal details successfully updated to Sql Server", "Successful");
                        // The list and grid are cleared together, so a second Save reports no
                        // record instead of sending the same rows again.
                        listBuyinRev.Clear();
                        gridBuyer.ItemsSource = null;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Auction-Reversal";
        }

        /// <summary>
        /// Focus starts on the transaction date.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtTran; }
        }

        /// <summary>
        /// Unhooks handlers, aborts the service clients and drops references to the lists, grids
        /// and editors.
        /// </summary>
        public void Dispose()
        {
            if (chkrevTime != null) chkrevTime.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkrevTime_EditValueChanged);
            if (chkAvg != null) chkAvg.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkAvg_EditValueChanged);
            if (chkInterExchgbuy != null) chkInterExchgbuy.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkInterExchgbuy_EditValueChanged);
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            // The client is aborted before its handler is removed.
            if (Systemproxy != null)
            {
                Systemproxy.Abort();
                Systemproxy.getScriptCodeCompleted -= new EventHandler<getScriptCodeCompletedEventArgs>(Systemproxy_getScriptCodeCompleted);
            }
            Systemproxy = null;

            if (_proxyday != null)
            {
                _proxyday.Abort();
                _proxyday.getBuyInBookTypeCompleted -= new EventHandler<getBuyInBookTypeCompletedEventArgs>(_proxyday_getBuyInBookTypeCompleted);
                _proxyday.SaveBuyinReversalCompleted -= new EventHandler<SaveBuyinReversalCompletedEventArgs>(_proxyday_SaveBuyinReversalCompleted);
            }
            _proxyday = null;

            msg = null;
            listBuyinRev.Clear();
            listBuyinRev = null;
            lstScript.Clear();
            lstScript = null;
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            if (gridBuyer.ItemsSource != null)
            {
                gridBuyer.Columns.Clear();
                gridBuyer.DataContext = null;
                gridBuyer.ItemsSource = null;
            }
            gridBuyer = null;
            if (viewBuyer != null)
            {
                viewBuyer.Grid.ItemsSource = null;
                viewBuyer.DataContext = null;
            }
            viewBuyer = null;
            // The search box is created as a field and released here.
            grdcolumnGenerate.DataContext = null; grdcolumnGenerate = null;

            // Clearing this flag lets InitializeComponent load the XAML again if it is called
            // later.
            _contentLoaded = false;
            sRepHdr = null;

            dtTran.DataContext = null; dtTran = null;
            dtReversal.DataContext = null; dtReversal = null;
            chkrevTime.DataContext = null; chkrevTime = null;
            txtsttime.DataContext = null; txtsttime = null;
            txtendtime.DataContext = null; txtendtime = null;
            txtBuyInCode.DataContext = null; txtBuyInCode = null;
            ccboBookType.DataContext = null; ccboBookType = null;
            txtterminal.DataContext = null; txtterminal = null;
            txtmarkper.DataContext = null; txtmarkper = null;
            chkAvg.DataContext = null; chkAvg = null;
            crud.DataContext = null; crud = null;

            if (gridTradeSummary != null)
            {
                gridTradeSummary.DataContext = null;
                gridTradeSummary.Columns.Clear();
                gridTradeSummary.ItemsSource = null;
            }
            gridTradeSummary = null;
            if (viewTradeSummary != null)
            {
                viewTradeSummary.DataContext = null;
                viewTradeSummary.Grid.Columns.Clear();
                viewTradeSummary.Grid.ItemsSource = null;
            }
            viewTradeSummary = null;

            tabControl.Items.Clear();
            tabControl.DataContext = null;
            tabControl = null;
            TabSelection.DataContext = null;
            TabSelection = null;
            TabSelection2.DataContext = null;
            TabSelection2 = null;

            // Setting param writes LayoutRoot.DataContext, so this must come before LayoutRoot is
            // set to null, or it would fail.
            param = new BuyInReversalparam();
            this.DataContext = null;
            this.Content = null;
            LayoutRoot.DataContext = null; LayoutRoot = null;
        }

        #endregion

        /// <summary>
        /// Runs only when validation was triggered by losing focus.
        /// </summary>
        private void dtTran_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                islostfocus = true;
                // A new client is created for each lost-focus event and assigned to the shared
                // field.
                Systemproxy = ServiceFactory.CreateSystemSupportClient();
                Systemproxy.getScriptCodeCompleted += new EventHandler<getScriptCodeCompletedEventArgs>(Systemproxy_getScriptCodeCompleted);
                // The "LostFocus" state makes the reply reload the book types for the new
                // transaction date and restore only the saved reversal date.
                Systemproxy.getScriptCodeAsync("InternalMa1145", dtTran.DateTime, "LostFocus");
            }
        }
    }

}
