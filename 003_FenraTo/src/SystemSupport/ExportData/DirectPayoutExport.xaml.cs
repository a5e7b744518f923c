/*
 * Lets a user choose a transaction date, load that date's cash-segment settlements into a
 * multi-select combo, and request a direct payout export from the system support service. The date
 * search click starts the settlement lookup; its reply pre-ticks some group codes, fills the combo
 * and rebuilds the combo text, which closing the combo popup also rebuilds. Export turns the combo
 * text into a filter clause, stores it on the bound parameter object and sends that object. The
 * reply carries a zip and grid rows, and the user may save the zip. Each completion handler
 * detaches itself, and Dispose aborts any live client.
 */
using AppControls;
using TalteTra;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.SystemSupportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Threading;

namespace FenraTo.SystemSupport.ExportData
{
    public partial class DirectPayoutExport : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Private Variables

        /// <summary>
        /// Created fresh on each Export; kept in a field so the completion handler and Dispose can
        /// detach from it and abort it.
        /// </summary>
        SystemSupportServiceClient _proxySys = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Rows shown in the shortcut help grid, filled once by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Settlement rows from the last lookup, after the segment filter; FormatComboString reads
        /// their NSelect flags.
        /// </summary>
        List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        /// <summary>
        /// Filter clause built by PrepareExchangeOption; reset at the start of each call, so it
        /// never carries items from an earlier export.
        /// </summary>
        string strInnerQuery = string.Empty;
        /// <summary>
        /// Export reply payload: item 0 holds the zip, item 1 the grid rows.
        /// </summary>
        List<ListContainer> mListContainer = new List<ListContainer>();
        clsZipFile zipFile = new clsZipFile();
        MainReportsServiceClient loMainWebSrv = null;
        private List<getSettlementMaster> _listselected = new List<getSettlementMaster>();
        private string[] _Exchanges;
        private string exch = string.Empty;
        private int _settlement = 0;
        private List<getSettlementMaster> _ListFilled = new List<getSettlementMaster>();
        private int _TotalCount;
        #endregion

        #region  Constructor

        /// <summary>
        /// Sets the date to now, so a search can run without the user typing a date, and starts the
        /// grid with an empty list rather than null.
        /// </summary>
        public DirectPayoutExport()
        {
            InitializeComponent();
            
            _CurrActionControl = btnbasic;
            param = new modDirectPayoutparam { Trasdt = DateTime.Now };
            listexport = new List<DeliveryAlloc>();
            ShortCutBind();
            CrudNavigation();
        }

        #endregion

        #region Private Properties

        /// <summary>
        /// Stored as the layout root's DataContext, so controls bound to it and the object sent to
        /// the service are the same instance.
        /// </summary>
        private modDirectPayoutparam param
        {
            get { return LayoutRoot.DataContext as modDirectPayoutparam; }
            set { LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// Reads and writes the grid's ItemsSource directly; it returns null if the grid source was
        /// set to something that is not a List&lt;DeliveryAlloc&gt;.
        /// </summary>
        private List<DeliveryAlloc> listexport
        {
            get { return gridexport.ItemsSource as List<DeliveryAlloc>; }
            set { gridexport.ItemsSource = value; }
        }

        #endregion

        #region Events
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {
                // A null date would make the settlement lookup meaningless, so the user is stopped
                // and focus goes back to the date box.
                if (!param.Trasdt.HasValue)
                {
                    MessageHelper.Show("Date can not be left Empty", "Transaction Date problem", dttrasdate);
                    return;
                }

                // With no rows yet, the combo is always filled from the service.
                if (leExchBookType.ItemsSource == null)
                {
                    CallSettlement();
                    leExchBookType.EditValue = null;
                }
                else
                {
                    _ListFilled = (List<getSettlementMaster>)this.leExchBookType.ItemsSource;
                    // Counts loaded rows that match the chosen date and group NM, NN or RN. For
                    // example, rows loaded for yesterday give a count of 0 after the date changes
                    // to today, so the list is fetched again; otherwise the loaded rows are kept.
                    _TotalCount = this._ListFilled.Where<getSettlementMaster>((getSettlementMaster p) => (p.OP_DATE.Equals(this.dttrasdate.DateTime.Date) && ((p.GROUPCODE == "NM") || (p.GROUPCODE == "NN") || (p.GROUPCODE == "RN")))).Count<getSettlementMaster>();
                    if (_TotalCount == 0)
                    {
                        CallSettlement();
                        leExchBookType.EditValue = null;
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
        /// Rebuilds the combo text from the ticked rows whenever the dropdown closes.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            FormatComboString();
        }

        #endregion

        #region Methods

        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });

            // The false argument is passed through to the shortcut grid as is.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        private void CrudNavigation()
        {
            // Each toolbar action returns true after running.
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.ExportFunc = () => { Export(); return true; };
            btnbasic.ExportToExcelFunc = () => { Excel(); return true; };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void Export()
        {
            // The filter is built from the combo text, not from the row objects, so it follows
            // whatever text the combo shows.
            param.tcCashSettlementfilterExport = PrepareExchangeOption("tblExportdirectpayout");

            IsLoading = true;
            _proxySys = ServiceFactory.CreateSystemSupportClient();
            _proxySys.ExportDirectpayoutCompleted += new EventHandler<ExportDirectpayoutCompletedEventArgs>(_proxySys_ExportDirectpayoutCompleted);
            // The reply arrives on _proxySys_ExportDirectpayoutCompleted, which clears IsLoading.
            _proxySys.ExportDirectpayoutAsync(param, null);
        }
        /// <summary>
        /// Turns combo text such as "NSE-NM-12;BSE-FU-3" into an OR-joined clause. Each ';' item is
        /// split on '-' into exchange, book type and a number. Items with fewer than two parts add
        /// nothing.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            strInnerQuery = string.Empty;

            _Exchanges = this.leExchBookType.Text.Split(new char[] { ';' });
            if (_Exchanges.Length > 0)
            {
                string[] _ExchangeString = _Exchanges;
                int index = 0;
                while (true)
                {
                    if (index >= _ExchangeString.Length)
                    {
                        if (strInnerQuery.Length > 0)
                            strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));

                        break;
                    }
                    string _iteam = _ExchangeString[index];
                    string[] _arrayItems = _iteam.Split(new char[] { '-' });
                    if (_arrayItems.Length > 1)
                    {
                        if (_Alias.ToUpperInvariant() == "TBLEXPORTDIRECTPAYOUT")
                        {
                            // For this alias, book types FU, YF, YE and FB add no clause. In
                            // "NSE-NM-12;BSE-FU-3", only the NSE part is kept.
                            if ((_arrayItems[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU") & (_arrayItems[1].Trim().ToUpperInvariant() != "YF") & (_arrayItems[1].Trim().ToUpperInvariant() != "YE")
                                & (_arrayItems[1].Trim().ToUpperInvariant() != "FB"))
                            {
                                // Text parts go through SqlText and the number through SqlNumber
                                // before being placed into the clause.
                                this.strInnerQuery += string.Format(" ( {0}.CEXCHCODE = '{1}' and {2}.CBOOKTYPECODE = '{3}' and {4}.NVallan = {5} ) or", _Alias, SqlText(_arrayItems[0].Trim().ToUpperInvariant()), _Alias, SqlText(_arrayItems[1].Trim().ToUpperInvariant()), _Alias, SqlNumber(_arrayItems[2]));
                            }
                        }
                        else
                        {
                            if ((_arrayItems[1].Trim().ToUpperInvariant() != "FU") || (_arrayItems[1].Trim().ToUpperInvariant() != "YF") || (_arrayItems[1].Trim().ToUpperInvariant() != "YE"))
                            {
                                this.strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, SqlText(_arrayItems[0].Trim().ToUpperInvariant()), _Alias, SqlText(_arrayItems[1].Trim().ToUpperInvariant()), _Alias, SqlNumber(_arrayItems[2]));
                            }
                        }

                    }
                    index++;
                }
            }
            return strInnerQuery;
        }

        /// <summary>
        /// Doubles each single quote so the value stays inside its quoted literal, for example O'X
        /// becomes O''X. Null gives an empty string.
        /// </summary>
        private static string SqlText(string value)
        {
            return value == null ? string.Empty : value.Replace("'", "''");
        }

        /// <summary>
        /// Returns 0 when the text is null or does not parse. For example, " 12 " gives 12, and
        /// "12a" gives 0.
        /// </summary>
        private static long SqlNumber(string value)
        {
            long number;
            long.TryParse(value == null ? string.Empty : value.Trim(), out number);
            return number;
        }

        private void Excel()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Records the Excel action with the service; the reply is not awaited or checked.
            mOptionHistory.OptionHistoryAsync("System Support", "Export Data Files-Cash Segment-Direct Payout Export-Excel Click", 2408, null);

            // A null source means no export has filled the grid. An empty list still goes to the
            // Excel export.
            if (gridexport.ItemsSource != null)
            {
                Cursor = Cursors.Wait;

                string newheader = "Direct Payout Export Details for the Financial Year : " + CurrentCompany.FinancialYear;

                // A non-empty returned string is an error message, which is shown to the user.
                string error = ExportToExcel.ExportDataGrid(gridexport, "DirectPayoutExport", "DirectPayoutExport", newheader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                if (!String.IsNullOrWhiteSpace(error))
                    MessageHelper.Show(error, "Excel");

                Cursor = Cursors.Arrow;
            }
            else
                MessageHelper.Show("No Record to Export", "No Record Found");
        }

        private void CallSettlement()
        {
            IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
            // The numeric and empty arguments are fixed; only the date changes between calls. The
            // reply arrives on loMainWebSrv_getSettlementmasterCompleted.
            loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, Convert.ToDateTime(param.Trasdt), null);
        }

        private void FormatComboString()
        {
            // Only ticked rows count; if none are ticked, the combo text is cleared instead of
            // rebuilt.
            _listselected = lstStlemntMstr.Where<getSettlementMaster>(p => p.NSelect.Equals(true)).ToList<getSettlementMaster>();

            if (_listselected != null && _listselected.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;

                // The helper writes the combo's display string; the exchange and settlement
                // outputs land in exch and _settlement.
                Helper.ExchBookSettle(leExchBookType, out exch, out exch, out _settlement);
            }
            else
                leExchBookType.Text = string.Empty;
        }

        #endregion
        private void loMainWebSrv_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                // Detaching here means a later CallSettlement, which makes a new client and
                // attaches again, leaves no handler on this client.
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                IsLoading = false;

                // Both checks must pass: no service error, and a result that unpacks into
                // lstStlemntMstr.
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dttrasdate) && DeCompressor.Execute(e.Result, out lstStlemntMstr, true))
                {
                    if (lstStlemntMstr.Count > 0)
                    {
                        // Pre-ticks rows whose group code is in the fixed set, so they start
                        // selected in the combo.
                        lstStlemntMstr.ForEach((x) =>
                            {
                                if ((x.GROUPCODE == "NM") || (x.GROUPCODE == "C") || (x.GROUPCODE == "NW") || (x.GROUPCODE == "RN") || (x.GROUPCODE == "NN")
                                    || (x.GROUPCODE == "TM") || (x.GROUPCODE == "O") || (x.GROUPCODE == "TW") || (x.GROUPCODE == "TN"))
                                    x.NSelect = true;
                            });

                        // Keeps only cash-segment rows. The ticks set above stay on the kept
                        // objects, because the filter keeps the same instances.
                        lstStlemntMstr = lstStlemntMstr.Where<getSettlementMaster>(p => p.SEGMENTPERMITTED == "C").ToList<getSettlementMaster>();
                        leExchBookType.ItemsSource = lstStlemntMstr;
                        leExchBookType.IsEnabled = true;
                        this.leExchBookType.SelectedIndex = 0;
                        // Builds the combo text from the pre-ticked rows right away, so Export
                        // works without the user opening the dropdown.
                        FormatComboString();
                        leExchBookType.Focus();
                        // The export parameters take their from-date from the date used for the
                        // lookup.
                        param.FromDate = param.Trasdt;
                    }
                    else
                    {
                        leExchBookType.IsEnabled = false;
                        leExchBookType.ItemsSource = null;
                        leExchBookType.Text = String.Empty;
                        // Focus is deferred through the dispatcher so it is applied after the
                        // current event finishes.
                        Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                    }
                }
                else
                {
                    leExchBookType.IsEnabled = false;
                    leExchBookType.ItemsSource = null;
                    leExchBookType.Text = String.Empty;

                    Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// IsLoading is cleared and the handler detached before the try block, so this happens even
        /// when unpacking fails.
        /// </summary>
        private void _proxySys_ExportDirectpayoutCompleted(object sender, ExportDirectpayoutCompletedEventArgs e)
        {
            IsLoading = false;
            _proxySys.ExportDirectpayoutCompleted -= new EventHandler<ExportDirectpayoutCompletedEventArgs>(_proxySys_ExportDirectpayoutCompleted);

            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer, true))
                {
                    // Item 0 is the zip (name and bytes) and item 1 the grid rows; the grid
                    // updates even if the user declines the download.
                    zipFile = DeCompressor.Execute<clsZipFile>(mListContainer[0].ListItem);
                    listexport = DeCompressor.Execute<List<DeliveryAlloc>>(mListContainer[1].ListItem);
                    byte[] mSaveFileName = zipFile.ZipStream;

                    /*call download link*/
                    ErrorWindow.Result result = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.Yes | MsgBoxBtnType.No);

                    if (result == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog dlg = new SaveFileDialog();
                        dlg.DefaultExt = "*.zip";
                        dlg.Filter = "All files (*.Zip)|*.Zip";
                        dlg.DefaultFileName = zipFile.ZipName;
                        dlg.FilterIndex = 1;

                        if (dlg.ShowDialog() == true)
                        {
                            // Writes the raw zip bytes to the stream the save dialog opened for
                            // the chosen file.
                            BinaryWriter bw = new BinaryWriter(dlg.OpenFile());

                            bw.Write(mSaveFileName);
                            bw.Close();

                            ErrorWindow.Result fileResult = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);

                            // Only a Continue result from the message box opens the saved zip.
                            if (fileResult == ErrorWindow.Result.Continue)
                                DeCompressor.UnZipFileOpen(dlg.FileName);
                        }
                    }
                }
                else
                    gridexport.ItemsSource = null;


            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        #region IBaseControl
        public string GetTitle()
        {
            return "Direct Payout Export";
        }

        public Control DefaultFocusableControl { get { return dttrasdate; } }
        #endregion

        #region IDisposable Members


        /// <summary>
        /// Detaches the completion handlers and aborts each live client first, so a late reply
        /// cannot reach controls that are released below.
        /// </summary>
        public void Dispose()
        {
            if (_proxySys != null)
            {
                _proxySys.ExportDirectpayoutCompleted -= new EventHandler<ExportDirectpayoutCompletedEventArgs>(_proxySys_ExportDirectpayoutCompleted);
                _proxySys.Abort();
                _proxySys = null;
            }

            if (loMainWebSrv != null)
            {
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                loMainWebSrv.Abort();
                loMainWebSrv = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            dttrasdate.DataContext = null;
            dttrasdate = null;

            _Exchanges = null;
            _ListFilled.Clear();
            _ListFilled = null;
            _listselected.Clear();
            _listselected = null;
            _settlement = 0;
            _TotalCount = 0;
            btnbasic.DataContext = null;
            btnbasic = null;
            btntransdt.DataContext = null;
            btntransdt = null;
            exch = null;

            if (leExchBookType != null)
            {
                leExchBookType.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leExchBookType_PopupClosed);
                leExchBookType.DataContext = null;
                leExchBookType.DisplayMember = null;
                leExchBookType.Template = null;
            }
            leExchBookType = null;
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            lstStlemntMstr.Clear();
            lstStlemntMstr = null;
            mListContainer.Clear();
            lstStlemntMstr = null;
            strInnerQuery = null;
            TabSelection.DataContext = null;
            TabSelection = null;
            tabControl.Items.Clear();
            tabControl.DataContext = null;
            tabControl = null;
            zipFile.ZipStream = null;
            zipFile.ZipName = null;
            zipFile = null;
            // Goes through the listexport property, so the grid briefly gets an empty list before
            // its own cleanup runs.
            listexport = new List<DeliveryAlloc>();

            if (gridexport != null)
            {
                gridexport.Columns.Clear();
                gridexport.ItemsSource = null;
                gridexport.DataContext = null;
            }
            gridexport = null;
            viewdelalloc.DataContext = null;
            viewdelalloc = null;
            DataContext = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
        }

        #endregion
    }
}
