/*
 * Screen that builds automatic cash/bank payment vouchers. It loads lookup lists from the
 * day-to-day service and lets the user choose series, banks, branches, settlements and selection
 * criteria. It then fetches candidate voucher rows into a grid and posts the rows the user marks.
 * Construction wires the toolbar callbacks, builds the grid columns and requests the lookup data;
 * the handlers for series, cash bank, grid edits, the Space key and bulk marking are attached in
 * code only once that data has arrived. Refresh uploads the selected branches as a file and then
 * calls payautoAsync; Save uploads the marked rows and bank defaults and then calls
 * payautoSaveAsync. Each service completion handler detaches itself and clears IsLoading, and
 * Dispose detaches the rest and aborts the clients.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Threading;
using AppControls;
using DevExpress.Mvvm.DataAnnotations;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.Import;
using Model;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.DayToDay.HoldingTransactionCharges;

namespace FenraTo.DayToDay.CBPayment
{
    /// <summary>
    /// Interaction logic for AutoPayVoucher.xaml
    /// </summary>
    public partial class AutoPayVoucher : BaseControl, IBaseControl, IComponentConnector
    {
        #region "Private Variable"

        /// <summary>
        /// Report client for the settlement list; CallSettlement replaces it with a new client on
        /// every request and Dispose aborts whichever one is current.
        /// </summary>
        MainReportProxy.MainReportsServiceClient _MainReportProxy = null;
        /// <summary>
        /// Client for the last cheque number lookup; a new one is created each time the cash/bank
        /// selection changes.
        /// </summary>
        MISReportProxy.MISReportsServiceClient proxyMis = null;
        /// <summary>
        /// Single day-to-day client created in FillDetails and reused for the lookup load,
        /// payautoAsync and payautoSaveAsync; the refresh callback skips its service call while
        /// this is null.
        /// </summary>
        DayToDayServiceClient _DayToDayProxy = null;

        /// <summary>
        /// Bound as the DataContext of layoutItems; CommandRefresh reads its chkSettSel value as
        /// the settlement-selection flag sent to the service.
        /// </summary>
        AutoPayVoucherEntity _AutoPayVoucherEntity = null;
        /// <summary>
        /// Holds the most recent upload; Refresh and Save each replace it, and
        /// objUploader_UploadError detaches from whichever uploader is current at that moment.
        /// </summary>
        Uploader objUploader = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Application object; its lcLicVal decides, together with Helper.MyCondition, whether the
        /// approved ad hoc zoom tab is shown after a refresh.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Zoom tab listing rows with an approved ad hoc amount, built in
        /// _DayToDayProxy_payautoCompleted.
        /// </summary>
        HoldingTra2476 DpChargesZoom = null;
        /// <summary>
        /// Import tab opened on the zip stream returned by a successful save.
        /// </summary>
        PaymentImport pymentImport = null;

        #endregion

        #region "Constructor"

        public AutoPayVoucher()
        {
            InitializeComponent();
            AllowMultipleInstance = false;
            ShortCutBind();
            PageLoad();
        }

        #endregion

        #region "Page Level Events"

        /// <summary>
        /// GridColumnGenerator runs before the lookup request, so grAutoVouch already has its named
        /// columns when rows arrive and _DayToDayProxy_payautoCompleted addresses them by field
        /// name.
        /// </summary>
        private void PageLoad()
        {
            _AutoPayVoucherEntity = new AutoPayVoucherEntity();
            layoutItems.DataContext = _AutoPayVoucherEntity;
            CrudAction();
            GridColumnGenerator();
            FillDetails();
        }

        #endregion

        #region "Fill Details"

        private void FillDetails()
        {
            // Each Criteria text is later matched with Contains against the criteria editor's text
            // in CommandRefresh and CommandSave, so these literals must stay identical to the ones
            // tested there, including the &amp; in the first entry.
            List<GetMarRiskMonitor> litem = new List<GetMarRiskMonitor>();
            litem.Add(new GetMarRiskMonitor() { Criteria = "Include F &amp; O Balance" });
            litem.Add(new GetMarRiskMonitor() { Criteria = "Include Margin A/c DR" });
            litem.Add(new GetMarRiskMonitor() { Criteria = "Clear Financial Balance" });
            litem.Add(new GetMarRiskMonitor() { Criteria = "Generate Cheque No for RTGS" });
            litem.Add(new GetMarRiskMonitor() { Criteria = "Auto Bank Pickup" });
            litem.Add(new GetMarRiskMonitor() { Criteria = "Ignore Adhoc Amount" });
            litem.Add(new GetMarRiskMonitor() { Criteria = "Product Breakup" });
            litem.Add(new GetMarRiskMonitor() { Criteria = "Ignore NRI Client" });
            litem.Add(new GetMarRiskMonitor() { Criteria = "NRI Logic" });
            cboSelectionCriteria.ItemsSource = litem;

            // The client is kept in _DayToDayProxy for the later refresh and save calls; IsLoading
            // stays true until _DayToDayProxy_AutoPayVoucherDetailsCompleted clears it.
            _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
            IsLoading = true;
            _DayToDayProxy.AutoPayVoucherDetailsCompleted += new EventHandler<AutoPayVoucherDetailsCompletedEventArgs>(_DayToDayProxy_AutoPayVoucherDetailsCompleted);
            _DayToDayProxy.AutoPayVoucherDetailsAsync(null);
        }

        #endregion

        #region "Grid And Lookup Events"

        /// <summary>
        /// Bulk marking: after a Yes, choosing "All Clear" sets RowState "I", the mark CommandSave
        /// collects, on every row with a non-zero voucher amount; any other choice blanks RowState
        /// on those rows. Rows with a zero amount are left untouched either way.
        /// </summary>
        private void cboClear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result result = MessageHelper.Show("Would you like to Mark " + cboClear.Text + " the Rows", "Mark Details", MsgBoxBtnType.YesNo);
            if (result == ErrorWindow.Result.Yes)
            {
                string rowState = cboClear.Text == "All Clear" ? "I" : "";
                var lstAutoPay = grAutoVouch.ItemsSource as List<ModAutoPayVoucher>;
                foreach (ModAutoPayVoucher item in lstAutoPay.Where(x => x.NVOUAMOUNT != 0))
                    item.RowState = rowState;
                // Clearing and reassigning ItemsSource makes the grid rebind to the same list so
                // the changed RowState values are shown.
                grAutoVouch.ItemsSource = null;
                grAutoVouch.ItemsSource = lstAutoPay;
            }
        }

        /// <summary>
        /// Space toggles the focused row's mark: a row with a non-zero amount and blank RowState
        /// becomes "I", and any other row, including every zero-amount row, is set to blank. For
        /// example, a row with amount 1500 and blank state becomes "I", and pressing Space again
        /// clears it.
        /// </summary>
        private void grVwAutoVouch_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            if (e.KeyEventArgs.Key == Key.Space)
            {
                var item = grAutoVouch.CurrentItem as ModAutoPayVoucher;
                if (item == null)
                    return;
                // The focused row handle is captured before the rebind below and restored
                // afterwards, so the cursor stays on the same row.
                int rowHandle = grVwAutoVouch.FocusedRowHandle;
                if (item.NVOUAMOUNT != 0 && string.IsNullOrWhiteSpace(item.RowState))
                    item.RowState = "I";
                else
                    item.RowState = "";
                var lstAutoPay = grAutoVouch.ItemsSource as List<ModAutoPayVoucher>;
                grAutoVouch.ItemsSource = null;
                grAutoVouch.ItemsSource = lstAutoPay;
                grVwAutoVouch.FocusedRowHandle = rowHandle;
            }
        }

        /// <summary>
        /// Limits an edited voucher amount by magnitude to the row's NVOUAMOUNTACTUAL, so the sign
        /// is ignored. With an actual of -5000, entering 6000 (|6000| &gt; |-5000|) shows the
        /// message and resets the value to -5000, while entering -3000 is kept.
        /// </summary>
        private void grVwAutoVouch_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "NVOUAMOUNT")
            {
                var item = grAutoVouch.CurrentItem as ModAutoPayVoucher;
                if (Math.Abs(item.NVOUAMOUNT) > Math.Abs(item.NVOUAMOUNTACTUAL))
                {
                    MessageHelper.Show("Voucher Amount cannot be greater than Rs. " + item.NVOUAMOUNTACTUAL);
                    item.NVOUAMOUNT = item.NVOUAMOUNTACTUAL;
                }
            }
        }

        /// <summary>
        /// Each cash/bank change creates a fresh MIS client and asks for the last cheque number
        /// using the bank type and code, the selected series code and the current voucher number.
        /// txtvoucher must hold an integer, or Convert.ToInt32 throws before the call is made.
        /// </summary>
        private void leCashBank_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            proxyMis = ServiceFactory.CreateMISReportsClient();
            proxyMis.lastchequenoAndShowCashCompleted += new EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs>(proxyMis_lastchequenoAndShowCashCompleted);
            proxyMis.lastchequenoAndShowCashAsync(((getClientlisttable)leCashBank.SelectedItem).FIBSTYPE, ((getClientlisttable)leCashBank.SelectedItem).OOWNCODE, ((getSeriesmaster)leSeries.SelectedItem).SERIESCODE, Convert.ToInt32(txtvoucher.Text));
            IsLoading = true;
        }

        /// <summary>
        /// Detaches itself first, then, when DeCompressor.ErrorHandle accepts the result, puts the
        /// first returned string into the cheque/DD box; the result is expected to hold at least
        /// one entry.
        /// </summary>
        private void proxyMis_lastchequenoAndShowCashCompleted(object sender, FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs e)
        {
            IsLoading = false;
            proxyMis.lastchequenoAndShowCashCompleted -= new EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs>(proxyMis_lastchequenoAndShowCashCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                string[] lstCheque = e.Result.ToArray();
                txtCheqDD.Text = lstCheque[0];
                leCashBank.Focus();
            }
        }

        /// <summary>
        /// Proposes the next voucher number as the series' LASTSERIESNO plus one, e.g. a last
        /// number of 125 gives 126.
        /// </summary>
        private void leSeries_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            txtvoucher.Text = Convert.ToString(Convert.ToInt32(((getSeriesmaster)leSeries.SelectedItem).LASTSERIESNO) + 1);
        }

        #endregion

        #region "Voucher Date"

        /// <summary>
        /// Handles the voucher date editor's Validate event (Dispose detaches it from
        /// dtpVchrDt.Validate). Checks run only when validation comes from a data context change: a
        /// blank date shows a message, otherwise the date must lie within the company's financial
        /// start and end dates. Exceptions are written to the error log and the loading state is
        /// cleared.
        /// </summary>
        private void dtpVchrDt_LostFocus(object sender, ValidationEventArgs e)
        {
            try
            {

                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DataContextChanged)
                {
                    DateEdit dtp = sender as DateEdit;

                    if (dtp.EditValue == null)
                    {
                        MessageHelper.Show("Voucher Date cannot be blank ", "Voucher Date Problem", dtpVchrDt);
                        return;
                    }

                    // Takes the first ten characters of the DateTime's string form and parses them
                    // as dd/MM/yyyy, so this relies on the current culture printing the date first
                    // in that day/month/year layout; any other layout makes ParseExact throw into
                    // the catch below.
                    DateTime vchrDate = DateTime.ParseExact(Convert.ToString(dtpVchrDt.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                    if (vchrDate < Convert.ToDateTime(CurrentCompany.FinStartdate) || vchrDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
                    {
                        MessageHelper.Show("Voucher Date should fall between the Dates Specified in Setup Parameter", "Voucher Date Problem", dtpVchrDt);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
       }

        #endregion

        #region "Settlement Transaction Date"

        /// <summary>
        /// A blank transaction date is replaced with the current date. When Helper.DateCheck
        /// accepts it against the company start and end dates, the settlement list is fetched if
        /// none is loaded yet, or if the loaded list has no row on that date with group code NM, NN
        /// or RN; otherwise the loaded list is kept.
        /// </summary>
        private void dtpTranDate_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                 DateEdit dtp = sender as DateEdit;

                if (dtp.EditValue == null)
                    dtp.DateTime = DateTime.Now;

                if (Helper.DateCheck(dtpTranDate, CurrentCompany.Startdate, CurrentCompany.Enddate))
                {
                    if (leExchBookType.ItemsSource == null)
                        CallSettlement();
                    else
                    {
                        var lstSett = (List<getSettlementMaster>)leExchBookType.ItemsSource;
                        int cnt = lstSett.Where(p => p.OP_DATE.Equals(dtpTranDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                        if (cnt == 0)
                            CallSettlement();
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region "Generate Grid Columns"

        /// <summary>
        /// Builds the grid columns from six pipe-separated strings that SearchBox.Generate reads
        /// position by position. The n-th entry of each string belongs to the same column, so all
        /// six must keep the same 28 entries in the same order when a column is added, removed or
        /// moved. Exceptions are only logged.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox s = new SearchBox();
                string GridColumn = "Client Code|Client Name|Br Code|Product|Product Desc|Bill Number|Ex Dr-Cr|First Ex Bal|Second Ex Bal|Finance Dr Cr|Multi Company|Bill Amount|Voucher Amt|Adhoc Charges|Description - 1|Description - 2|Description - 3|Description - 4|Family|Terminal Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Voucher#|Status|Approved Adhoc";
                string ColumnWidth = "90|150|60|60|120|80|90|90|90|90|90|90|90|90|150|150|150|150|80|80|80|80|80|80|80|100|200|100";
                string ColumnType = "C|C|C|N|C|C|N2|N2|N2|N2|N2|N2|N2|NM|C|C|C|C|C|C|C|C|C|C|C|C|C|N2";
                string FieldName = "CCLIENTCODE|CCLIENTNAME|CBRCODE|NPRODUCTCODE|CPRODUCTDESCRIPTION|CBILLNUMBER|NEXDRCR|NFIREXBAL|NSECEXBAL|NFINDRCR|NFINACROSS|NBILLCAMOUNT|NVOUAMOUNT|NADHOCAMT|CNARRAT1|CNARRAT2|CNARRAT3|CNARRAT4|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CVOUCHERNO|CSTATUS|NAPPROVEDADHOC";
                string IsReadOnly = "Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|N";
                string IsReadOnlyCol = "N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                s.Generate(GridColumn, FieldName, IsReadOnly, ColumnWidth, ColumnType, IsReadOnlyCol, grAutoVouch);
                // One shared edit setting goes to the four narration columns: the RegEx mask
                // accepts 1 to 45 characters drawn from upper-case letters, digits, space and the
                // listed punctuation, and MaxLength matches that 45 limit.
                TextEditSettings tSettings = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
                tSettings.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                tSettings.Mask = @"[A-Z 0-9'~!@#$%^*()_\-+={}:;./?]{1,45}";
                tSettings.MaxLength = 45;

                grAutoVouch.Columns["CNARRAT4"].EditSettings = grAutoVouch.Columns["CNARRAT3"].EditSettings = grAutoVouch.Columns["CNARRAT2"].EditSettings = grAutoVouch.Columns["CNARRAT1"].EditSettings = tSettings;

          }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region "Calll Settlement"

        /// <summary>
        /// Creates a new report client for each request and asks for the settlement master on the
        /// transaction date; the completion handler is attached right after the asynchronous call
        /// starts and detaches itself when it runs.
        /// </summary>
        private void CallSettlement()
        {
            IsLoading = true;
            _MainReportProxy = ServiceFactory.CreateMainReportsClient();

            _MainReportProxy.getSettlementmasterAsync(9, "", "", 0, dtpTranDate.DateTime);
            _MainReportProxy.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);

        }

        /// <summary>
        /// DeCompressor.Execute unpacks e.Result into the list; getSettlement runs only if both the
        /// error check and the unpacking succeed.
        /// </summary>
        private void loWebSrv_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            _MainReportProxy.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            IsLoading = false;
            List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out lstStlemntMstr, true))
                    getSettlement(lstStlemntMstr);
        }

        /// <summary>
        /// An empty list leaves leExchBookType bound to whatever it had before. Otherwise rows
        /// whose group code is one of NM, C, NW, NN, TM, O, TW or TN are preselected through
        /// NSelect before binding, then ExchDetail runs and focus moves to the lookup.
        /// </summary>
        private void getSettlement(List<getSettlementMaster> lstStlemntMstr)
        {
            if (lstStlemntMstr.Count > 0)
            {
                lstStlemntMstr.ForEach(x => { if (x.GROUPCODE == "NM" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "NN" || x.GROUPCODE == "TM" || x.GROUPCODE == "O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TN") x.NSelect = true; });
                leExchBookType.ItemsSource = lstStlemntMstr;
                ExchDetail();
                leExchBookType.Focus();
            }
        }
        #endregion

        #region "Button Enable"

        /// <summary>
        /// Maps the three flags by position to the toolbar: the first to Save, the second to Delete
        /// and the third to Excel.
        /// </summary>
        private void ButtonEnable(bool Add, bool Refresh, bool Excel)
        {
            crud.SetEnable(ButtonType.Save, Add);
            crud.SetEnable(ButtonType.Delete, Refresh);
            crud.SetEnable(ButtonType.Excel, Excel);
        }

        #endregion

        #region "Crud Enable"

        /// <summary>
        /// Registers this screen's toolbar callbacks. Save returns false when no row is marked,
        /// Refresh and Excel return true once their work has started, and Cancel empties the grid
        /// and leaves Save disabled with Delete and Excel enabled.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.SaveFunc = () =>
            {
                return CommandSave();
            };
            crud.RefreshFunc = () =>
            {
                return CommandRefresh();
            };
            crud.ExcelFunc = () =>
            {
                return CommandExcel();
            };
            crud.CancelFunc = () =>
            {
                grAutoVouch.ItemsSource = null;
                ButtonEnable(false, true, true);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }
        #endregion

        #region "Info Click"

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #endregion

        #region "Shortcut Bind"

        /// <summary>
        /// Rows shown in the shortcut help grid; only the Save row carries an STr4 value.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lsttbllds = new List<tbllds>();
            lsttbllds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "AUTOVOUCHERS" });
            lsttbllds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lsttbllds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lsttbllds.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(lsttbllds);
        }

        #endregion

        #region "Command Save"

        /// <summary>
        /// Saving takes two asynchronous steps: the marked rows are packed and uploaded as a zip,
        /// and only when the upload completes is payautoSaveAsync called with the uploaded file's
        /// name and the form values. The method returns true as soon as the upload starts; the
        /// outcome arrives in _DayToDayProxy_payautoSaveCompleted.
        /// </summary>
        private bool CommandSave()
        {
            List<ModAutoPayVoucher> lo = null;
            List<ListContainer> lstCon;
            lstCon = new List<ListContainer>();
            // Only rows whose RowState is "I", set by Space or the bulk-mark combo, are saved;
            // with none, a message is shown and the save reports false.
            lo = ((List<ModAutoPayVoucher>)grAutoVouch.ItemsSource).Where(x => x.RowState == "I").ToList();
            if (lo == null || lo.Count == 0)
            {
                MessageHelper.Show("Record not selected for Save");
                return false;
            }
            // The container order is fixed: marked rows first, then the items of leBankDef, then
            // the two rows of leBankNEFT. Each list is compressed on its own, the container list
            // is serialized, and the whole is compressed again.
            lstCon.Add(new ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte(lo) });
            lstCon.Add(new ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte((List<DefaultBankDetails>)leBankDef.ItemsSource) });
            lstCon.Add(new ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte((List<DefaultBankDetails>)leBankNEFT.ItemsSource) });
            byte[] data = ServerSerialization.Client.Serialize(lstCon);

            byte[] byteArr = DeCompressor.GetCompressedByteArray(data);

            // A new GUID in the file name keeps each upload distinct.
            string strGUID = "PayAutoSave_" + Guid.NewGuid().ToString() + ".zip";

            this.objUploader = new Uploader(strGUID, byteArr);
            this.objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            this.objUploader.StartUpload();
            // The form values below are read when the upload finishes, not when Save was pressed,
            // so edits made in between are what the service receives.
            this.objUploader.FileUploadCompleted += (srv, e) =>
            {
                string lcSeries = ((getSeriesmaster)leSeries.SelectedItem).SERIESCODE;
                string lcSeriesTag = ((getSeriesmaster)leSeries.SelectedItem).SERIESTAG;
                int lnCorrelate = ((getSeriesmaster)leSeries.SelectedItem).NCORRELATE == "Y" ? 1 : 0;
                string lcBookType = string.Empty, lcBookCode = string.Empty;
                int lnSettlement = 0;
                // When Helper.ExchBookSettle yields no book type from the settlement selection,
                // the code of the selected posting exchange is used instead.
                Helper.ExchBookSettle(leExchBookType, out lcBookType, out lcBookCode, out lnSettlement);
                if (string.IsNullOrWhiteSpace(lcBookType))
                    lcBookType = ((getExchangemaster)cboPostExch.SelectedItem).CODE;
                string lcCashBank = ((getClientlisttable)leCashBank.SelectedItem).OOWNCODE;
                string lc1 = ((getNarrationmaster)leNarration.SelectedItem).NARRATION1;
                string lc2 = ((getNarrationmaster)leNarration.SelectedItem).NARRATION2;
                string lc3 = ((getNarrationmaster)leNarration.SelectedItem).NARRATION3;
                string lc4 = ((getNarrationmaster)leNarration.SelectedItem).NARRATION4;
                // Criteria flags come from the multi-select editor's text via Contains, matching
                // the literals listed in FillDetails.
                bool lcbankpickup = ((TextEdit)cboSelectionCriteria).Text.Contains("Auto Bank Pickup");
                int lccheqRtgs = ((TextEdit)cboSelectionCriteria).Text.Contains("Generate Cheque No for RTGS") == true ? 1 : 0;
                int lnproductbreakup = ((TextEdit)cboSelectionCriteria).Text.Contains("Product Breakup") == true ? 1 : 0;
                int purpose = ((Purposecode)lePurpose.SelectedItem).NCODE;
                string EntityTypeRefID = "";
                IsLoading = true;
                _DayToDayProxy.payautoSaveCompleted += new EventHandler<payautoSaveCompletedEventArgs>(_DayToDayProxy_payautoSaveCompleted);
                // e.ItemInfo.Name is the uploaded file's name and points the service at the packed
                // rows; the cheque/DD box must hold an integer for Convert.ToInt32.
                _DayToDayProxy.payautoSaveAsync(dtpVchrDt.DateTime, dtpEffecDt.DateTime, e.ItemInfo.Name, lcSeries, lcSeriesTag, lc1, lc2, lc3, lc4, lcCashBank, lcBookType, Convert.ToInt32(txtCheqDD.Text), lcbankpickup, lccheqRtgs, EntityTypeRefID, lnproductbreakup, purpose);

                lo = null;
            };
            return true;
        }

        /// <summary>
        /// Detaches itself, then, when the call succeeded and returned a non-empty ZipStream, opens
        /// a PaymentImport tab on that zip; a null or empty stream opens nothing.
        /// </summary>
        private void _DayToDayProxy_payautoSaveCompleted(object sender, payautoSaveCompletedEventArgs e)
        {
            IsLoading = false;
            _DayToDayProxy.payautoSaveCompleted -= new EventHandler<payautoSaveCompletedEventArgs>(_DayToDayProxy_payautoSaveCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                byte[] zipStream = e.Result.ZipStream;
                if (zipStream != null && zipStream.Length > 0)
                {
                    pymentImport = new PaymentImport(zipStream, "SEBICOMP", false, null);
                    pymentImport.importSaved += new EventHandler(pymentImport_importSaved);
                    AddTabItem(pymentImport, "Payment Import");
                }
            }
        }

        private void pymentImport_importSaved(object sender, EventArgs e)
        {
        }
        private void leBankNEFT_PopupClosed(object sender, ClosePopupEventArgs e)
        {
        }
        #endregion

        #region "Command Refresh"
        /// <summary>
        /// Refresh gathers every filter value from the form first, uploads the selected branches as
        /// a file, and calls payautoAsync from the upload-completed callback with that file name.
        /// The returned rows arrive in _DayToDayProxy_payautoCompleted. Because values are captured
        /// before the upload, unlike in Save, later edits do not reach this request.
        /// </summary>
        private bool CommandRefresh()
        {
            // Formatting as dd/MM/yyyy and converting back drops the time part, and relies on
            // Convert.ToDateTime reading that layout under the current culture.
            DateTime tdVoucherdate = dtpVchrDt.DateTime, tdEffectivedate = Convert.ToDateTime(dtpEffecDt.DateTime.ToString("dd/MM/yyyy")),
                tdLastdate = Convert.ToDateTime(dtpFinUptoDt.DateTime.ToString("dd/MM/yyyy"));
            // The data session id is fixed at 0; txtAmount must contain an integer, or
            // Convert.ToInt32 throws.
            int tnDatasessionid = 0, tnIgnoreamount = Convert.ToInt32(txtAmount.Text);
            string tcSeriescode = ((getSeriesmaster)leSeries.SelectedItem).SERIESCODE, tcBackend = "Oracle",
                tcBooktype = "";
            int tnSeriescorrelate = ((getSeriesmaster)leSeries.SelectedItem).NCORRELATE == "Y" ? 1 : 0,
                tnSettleselect = _AutoPayVoucherEntity.chkSettSel,
                tnVoucherno = Convert.ToInt32(txtvoucher.Text);

            // With the all-clients box ticked the category filter is sent empty; otherwise the
            // client combo's text is sent.
            String tcCqddno = txtCheqDD.Text,
                tcClientcategory = chkClient.IsChecked == true ? "" : cboClient.Text, tcBankcode = ((getClientlisttable)leCashBank.SelectedItem).OOWNCODE;
            int tnIncludefobal = ((TextEdit)cboSelectionCriteria).Text.Contains("Include F &amp; O Balance") == true ? 1 : 0,
                tnClearbalance = ((TextEdit)cboSelectionCriteria).Text.Contains("Clear Financial Balance") == true ? 1 : 0,
                tnIncludemargin = ((TextEdit)cboSelectionCriteria).Text.Contains("Include Margin A/c DR") == true ? 1 : 0,
                tnEntirebank = chkBank.IsChecked.Value ? 1 : 0,
                tnIgnoreAdhoc = ((TextEdit)cboSelectionCriteria).Text.Contains("Ignore Adhoc Amount") == true ? 1 : 0,
                tnProducbreakup = ((TextEdit)cboSelectionCriteria).Text.Contains("Product Breakup") == true ? 1 : 0,
                tnIgnoreNriclient = ((TextEdit)cboSelectionCriteria).Text.Contains("Ignore NRI Client") == true ? 1 : 0,
                tnNRILogic = ((TextEdit)cboSelectionCriteria).Text.Contains("NRI Logic") == true ? 1 : 0;

            string tcClientbankcode = ((getClientlisttable)leBank.SelectedItem).OOWNCODE,
                tcNarrationline1 = ((getNarrationmaster)leNarration.SelectedItem).NARRATION1,
                tcNarrationline2 = ((getNarrationmaster)leNarration.SelectedItem).NARRATION2,
                tcNarrationline3 = ((getNarrationmaster)leNarration.SelectedItem).NARRATION3,
                tcNarrationline4 = ((getNarrationmaster)leNarration.SelectedItem).NARRATION4;

            string tcExchangecode = string.Empty, tcBooktypecode = string.Empty;
            int tnSettlement = 0;
            // Helper.ExchBookSettle returns the cash settlement filter and supplies the exchange
            // code, book type code and settlement number through its out parameters.
            string tcCashsettlementfilter = Helper.ExchBookSettle(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnSettlement);
            // FoSauda must be replaced before Sauda, because the reverse order would turn FoSauda
            // into FoBillsum. For example, FoSauda becomes Billsum in the first step and is
            // untouched by the second, while a plain Sauda becomes Billsum in the second.
            if (!string.IsNullOrWhiteSpace(tcCashsettlementfilter))
                tcCashsettlementfilter = tcCashsettlementfilter.Replace("FoSauda", "Billsum");
            tcCashsettlementfilter = tcCashsettlementfilter.Replace("Sauda", "Billsum");
            int tnEntireOperation = chkOper.IsChecked.Value ? 1 : 0;
            string tcOperationcode = ((TextEdit)cboExchange).Text;
            // Same fallback as in Save: without an exchange code from the settlement selection,
            // the posting exchange's code is sent.
            if (string.IsNullOrWhiteSpace(tcExchangecode)) tcExchangecode = ((getExchangemaster)cboPostExch.SelectedItem).CODE;

            // Only branches with NSelect set are uploaded; the service gets the file name and
            // reads the branch list from that upload.
            List<GetBranchMaster> lstBranch = ((List<GetBranchMaster>)leBranch.ItemsSource).Where(x => x.NSelect == true).ToList();
            byte[] data = DeCompressor.ExecuteCompressInByte(lstBranch);
            string filename = "BrHold_" + Guid.NewGuid().ToString() + ".txt";
            this.objUploader = new Uploader(filename, data);
            this.objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            this.objUploader.StartUpload();
            this.objUploader.FileUploadCompleted += (srv, e) =>
            {
                if (_DayToDayProxy != null)
                {
                    IsLoading = true;
                    _DayToDayProxy.payautoCompleted += new EventHandler<payautoCompletedEventArgs>(_DayToDayProxy_payautoCompleted);
                    _DayToDayProxy.payautoAsync(tdVoucherdate, tdEffectivedate, tdLastdate, tnDatasessionid, tnIgnoreamount, tcSeriescode, tcBackend, tnSeriescorrelate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tnSettleselect, tnVoucherno, tcCqddno, tcClientcategory, tcBankcode, tnIncludefobal, filename, tnClearbalance, tnIncludemargin, tnEntirebank, tcClientbankcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcCashsettlementfilter, tnEntireOperation, tcOperationcode, tnIgnoreAdhoc, tnProducbreakup, tnIgnoreNriclient, tnNRILogic);
                }
            };
            return true;
        }

        /// <summary>
        /// The transaction date and the settlement lookup are editable only while the
        /// settlement-selection box is checked.
        /// </summary>
        private void chkSettSel_Checked(object sender, RoutedEventArgs e)
        {
            dtpTranDate.IsEnabled = leExchBookType.IsEnabled = chkSettSel.IsChecked.Value;
        }

        /// <summary>
        /// Runs ExchDetail each time the settlement popup closes, passing the current selection
        /// through Helper.ExchBookSettle.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            ExchDetail();
        }

        private void ExchDetail()
        {
            string lcExchangeCode = string.Empty, lcBookType = string.Empty;
            int lnSettlementno = 0;
            Helper.ExchBookSettle(leExchBookType, out lcExchangeCode, out lcBookType, out lnSettlementno);
        }

        /// <summary>
        /// An upload failure clears the loading state, detaches this handler from the current
        /// uploader and shows the uploader's message.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            this.objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Detaches itself. When the result unpacks, the rows are bound, Save, Delete and Excel
        /// become enabled, the bulk-mark combo is enabled, and the two balance columns take their
        /// headers from lcFirstex and lcSecondex returned by the service.
        /// </summary>
        private void _DayToDayProxy_payautoCompleted(object sender, payautoCompletedEventArgs e)
        {
            IsLoading = false;
            _DayToDayProxy.payautoCompleted -= new EventHandler<payautoCompletedEventArgs>(_DayToDayProxy_payautoCompleted);
            List<ModAutoPayVoucher> lstAdack = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<ModAutoPayVoucher>>(e.Result, out lstAdack, true))
                {
                    ButtonEnable(true, true, true);
                    cboClear.IsEnabled = true;
                    grAutoVouch.ItemsSource = lstAdack;

                    // Overrides the column flags from GridColumnGenerator so the voucher amount
                    // and the four narration columns can be edited once rows are loaded.
                    grAutoVouch.Columns["NVOUAMOUNT"].AllowEditing = grAutoVouch.Columns["CNARRAT1"].AllowEditing = grAutoVouch.Columns["CNARRAT2"].AllowEditing = grAutoVouch.Columns["CNARRAT3"].AllowEditing = grAutoVouch.Columns["CNARRAT4"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grAutoVouch.Columns["NFIREXBAL"].Header = e.lcFirstex;
                    grAutoVouch.Columns["NSECEXBAL"].Header = e.lcSecondex;

                    // When app.lcLicVal equals the literal shown or Helper.MyCondition() holds,
                    // rows with an approved ad hoc amount above zero are also shown in a separate
                    // zoom tab, stamped with the voucher date.
                    if (app.lcLicVal == "SSL-000001" || Helper.MyCondition())
                    {
                        List<ModAutoPayVoucher> lstAutoPay = (from p in lstAdack where p.NAPPROVEDADHOC > 0 select p).ToList();
                        if (lstAutoPay.Count > 0)
                        {
                            DpChargesZoom = new HoldingTra2476("AutopayZoom", lstAutoPay);
                            DpChargesZoom.dtEntryDt.EditValue = dtpVchrDt.DateTime;

                            // If a DP Charges tab is already open, every tab other than this
                            // screen's own, whose header equals the GetTitle text, is removed
                            // before the new zoom tab is added, so at most one zoom tab remains;
                            // this also closes other tabs such as Payment Import.
                            if (ContainsTab("DP Charges"))
                            {
                                var lsttabitem = from x in TabControl.Items.Cast<DXTabItem>() where !x.Header.Equals("Auto Payment Voucher Generation") select x;
                                foreach (var item in lsttabitem.ToList())
                                    TabControl.Items.Remove(item);
                            }

                            AddTabItem(DpChargesZoom, "DP Charges");
                        }
                    }
                }
            }

        }
        /// <summary>
        /// Shows a fixed message and reports success without calling any service.
        /// </summary>
        private bool CommandImport()
        {
            MessageHelper.Show("Option under development");
            return true;
        }

        #endregion

        #region "Command Excel"

        /// <summary>
        /// Records an option-history entry with the addon service, whose completion handler only
        /// detaches itself, then exports the grid with a heading that includes the financial year;
        /// a non-empty result string from the export is shown to the user.
        /// </summary>
        private bool CommandExcel()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("Day To Day", "Day To Day - Cash Bank Payments - Auto Voucher - Excel Click", 153);

            string header = "AUTO PAYMENT VOUCHER GENERATION FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear;
            string result = ExportToExcel.ExportDataGrid(grAutoVouch, "AutoVouch", "AutoVouch", header, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
            if (!string.IsNullOrWhiteSpace(result))
                MessageHelper.Show(result, "Export Done");

            return true;
        }

        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        #endregion

        #region "Get Title"

        /// <summary>
        /// The same text is used in _DayToDayProxy_payautoCompleted to recognise this screen's own
        /// tab, so changing one means changing the other.
        /// </summary>
        public string GetTitle()
        {
            return "Auto Payment Voucher Generation";
        }

        #endregion

        #region "Auto Payment Voucher Details Completed"

        /// <summary>
        /// Unpacks the lookup payload: e.Result is a list of ListContainer with fixed positions.
        /// These are 0 series, 1 branches, 2 cash/bank accounts, 3 narrations, 4 exchanges for
        /// cboExchange, 5 client banks, 6 posting exchanges, 7 default bank details and 8 purpose
        /// codes, so at least nine entries are required.
        /// </summary>
        private void _DayToDayProxy_AutoPayVoucherDetailsCompleted(object sender, AutoPayVoucherDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> lc = null;
            _DayToDayProxy.AutoPayVoucherDetailsCompleted -= new EventHandler<AutoPayVoucherDetailsCompletedEventArgs>(_DayToDayProxy_AutoPayVoucherDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out lc, true))
                {
                    List<getSeriesmaster> lstSeries = new List<getSeriesmaster>();
                    leSeries.ItemsSource = lstSeries = DeCompressor.Execute<List<getSeriesmaster>>(lc[0].ListItem);
                    leSeries.SelectedIndex = 0;
                    leBranch.ItemsSource = DeCompressor.Execute<List<GetBranchMaster>>(lc[1].ListItem);
                    leNarration.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(lc[3].ListItem);
                    leNarration.SelectedIndex = 0;
                    cboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(lc[4].ListItem);
                    cboExchange.SelectedIndex = 0;
                    leBank.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(lc[5].ListItem);
                    leBank.SelectedIndex = 0;
                    cboPostExch.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(lc[6].ListItem);
                    cboPostExch.SelectedIndex = 0;
                    leCashBank.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(lc[2].ListItem);
                    leCashBank.SelectedIndex = 0;
                    leBankDef.ItemsSource = DeCompressor.Execute<List<DefaultBankDetails>>(lc[7].ListItem);
                    leBankDef.SelectedIndex = 0;
                    lePurpose.ItemsSource = DeCompressor.Execute<List<Purposecode>>(lc[8].ListItem);
                    lePurpose.SelectedIndex = 0;

                    // Builds the two fixed rows of leBankNEFT, each starting with the first
                    // series' code; this needs at least one series row.
                    var lstbank = new List<DefaultBankDetails>();
                    lstbank.Add(new DefaultBankDetails() { BankName = "NEFT/RTGS Bank", SERIESCODE = lstSeries[0].SERIESCODE });
                    lstbank.Add(new DefaultBankDetails() { BankName = "Cheque Bank", SERIESCODE = lstSeries[0].SERIESCODE });

                    // The series list is also set as the source of the CollSeries collection view
                    // resource just below.
                    leBankNEFT.ItemsSource = lstbank;

                    (Resources["CollSeries"] as CollectionViewSource).Source = lstSeries;
                    // The financial up-to date arrives as a dd/MM/yyyy string and is parsed with
                    // the en-GB culture.
                    dtpFinUptoDt.DateTime = DateTime.ParseExact(e.FinUptoDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    // Focus is queued on the dispatcher so it happens after the current binding
                    // updates have run.
                    Dispatcher.BeginInvoke(() =>
                    {
                        leSeries.Focus();
                    });


                    // These handlers are attached only after the lists are filled and their
                    // SelectedIndex set, so the initial selections above do not trigger the cheque
                    // lookup or the voucher-number update through them; Dispose detaches them
                    // again.
                    leSeries.SelectedIndexChanged += new RoutedEventHandler(leSeries_SelectedIndexChanged);
                    leCashBank.SelectedIndexChanged += new RoutedEventHandler(leCashBank_SelectedIndexChanged);

                    grVwAutoVouch.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwAutoVouch_CellValueChanged);
                    grVwAutoVouch.PreviewKeyPressed += new EventHandler<AppControls.PreviewKeyPressedArgs>(grVwAutoVouch_PreviewKeyPressed);
                    cboClear.SelectedIndexChanged += new RoutedEventHandler(cboClear_SelectedIndexChanged);
                }
            }
        }

        #endregion

        #region "Left 3 Dot"

        /// <summary>
        /// Control that receives focus by default: the series lookup.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return leSeries;
            }
        }

        #endregion

        #region "Dispose"

        /// <summary>
        /// Releases the screen: detaches the event handlers listed below, aborts any live service
        /// clients, clears converter resources and data sources, and nulls the controls and fields
        /// so the form no longer holds them.
        /// </summary>
        public void Dispose()
        {
            leSeries.SelectedIndexChanged -= new RoutedEventHandler(leSeries_SelectedIndexChanged);
            leCashBank.SelectedIndexChanged -= new RoutedEventHandler(leCashBank_SelectedIndexChanged);
            grVwAutoVouch.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwAutoVouch_CellValueChanged);
            grVwAutoVouch.PreviewKeyPressed -= new EventHandler<AppControls.PreviewKeyPressedArgs>(grVwAutoVouch_PreviewKeyPressed);
            cboClear.SelectedIndexChanged -= new RoutedEventHandler(cboClear_SelectedIndexChanged);
            dtpVchrDt.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtpVchrDt_LostFocus);

            if (objUploader != null)
            {
                this.objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader = null;
            }
            // Each proxy is aborted and its completion handlers removed only if it was ever
            // created, since these fields start null.
            if (_MainReportProxy != null)
            {
                _MainReportProxy.Abort();
                _MainReportProxy.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
                _MainReportProxy = null;
            }

            if (proxyMis != null)
            {
                proxyMis.lastchequenoAndShowCashCompleted -= new EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs>(proxyMis_lastchequenoAndShowCashCompleted);
                proxyMis.Abort();
                proxyMis = null;
            }

            _AutoPayVoucherEntity = null;
            if (_DayToDayProxy != null)
            {
                _DayToDayProxy.AutoPayVoucherDetailsCompleted -= new EventHandler<AutoPayVoucherDetailsCompletedEventArgs>(_DayToDayProxy_AutoPayVoucherDetailsCompleted);
                _DayToDayProxy.payautoCompleted -= new EventHandler<payautoCompletedEventArgs>(_DayToDayProxy_payautoCompleted);
                _DayToDayProxy.payautoSaveCompleted -= new EventHandler<payautoSaveCompletedEventArgs>(_DayToDayProxy_payautoSaveCompleted);
                _DayToDayProxy.Abort();
                _DayToDayProxy = null;
            }
            dtpTranDate.LostFocus -= new RoutedEventHandler(dtpTranDate_LostFocus);
            chkSettSel.Checked -= new RoutedEventHandler(chkSettSel_Checked);
            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);

            // The converter and row template resources are cleared before the grid's columns and
            // source are released.
            this.Resources["BooleanToIntConverter"] = null;
            this.Resources["GridRunTimeStatusConverter"] = null;
            this.Resources["greenBackgroundTemplateRow"] = null;

            cboClient.ItemsSource = null;
            grAutoVouch.ItemsSource = null;
            grAutoVouch.Columns.Clear();
            grAutoVouch = null;
            grVwAutoVouch = null;
            DpChargesZoom = null;
            if (lePurpose != null)
            {
                lePurpose.ItemsSource = null;
                lePurpose = null;
            }
            pymentImport = null;
            layoutItems = null;
            DataContext = null;
        }

        #endregion

        /// <summary>
        /// Sets the proposed voucher number when the series editor validates after a data context
        /// change, using the same last-number-plus-one rule as leSeries_SelectedIndexChanged.
        /// </summary>
        private void leSeries_Validate(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DataContextChanged)
            {
                txtvoucher.Text = Convert.ToString(Convert.ToInt32(((getSeriesmaster)leSeries.SelectedItem).LASTSERIESNO) + 1);
            }
        }
    }
}
