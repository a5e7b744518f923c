/*
 * Builds a screen that gathers a depository, an exchange, an execution date, a slip serial range
 * and output options, then asks a report service for actual demat data and shows it as a report
 * preview or as a printed, previewed or saved text file. The constructor starts one exchange
 * request whose reply fills the exchange and DP lookups and caches slip books, and it starts a
 * separate rights check that enables or disables OK. Selection handlers store Depository,
 * Operation and Address, which later requests send on. OK validates input, and CallFunc starts the
 * data request. Its completion handler binds the grid and, except for Window Preview, chains a
 * second request for the file output. Every async handler removes itself once it runs.
 */
using System;
using System.Windows;
using System.Collections.Generic;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.XtraReports.UI;
using Model;
using System.Management;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo;
using System.Windows.Threading;
using System.Linq;
using System.Windows.Input;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Grid;
using FenraTo.Web.Reports;


namespace FenraTo.QuanevoData.DpPool_Details.Delivery_Out_Instruction
{
    public partial class ActualDataDemat : BaseControl, IBaseControl
    {
        QuanevoDataServiceClient mclient = null;
        MyServiceClient mobject = null;

        private AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Book type of the selected DP, set in leDpDetails_SelectedIndexChanged; it filters slip
        /// books and is sent with both report requests.
        /// </summary>
        string Depository = string.Empty;
        /// <summary>
        /// Operation of the selected exchange, taken from the second part of the joined string
        /// built in ccboExchange_SelectedIndexChanged.
        /// </summary>
        string Operation = string.Empty;
        /// <summary>
        /// Zip name returned by the demat data request; it names the downloaded preview file and is
        /// passed to the file request.
        /// </summary>
        string listFileName = string.Empty;
        /// <summary>
        /// Pipe-joined DP address built on DP selection and passed as is to the report and the file
        /// request.
        /// </summary>
        string Address = string.Empty;
        string lestring = string.Empty;
        /// <summary>
        /// These six strings are filled and cleared inside GridColumnGenerator only; they are
        /// fields rather than locals.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Slip book masters cached from the exchange reply and kept for the life of the screen,
        /// because leaving the DP lookup reads them each time.
        /// </summary>
        List<getSlipBookMaster> _listSlip = null;
        List<getSlipBookMaster> _listtemp = null;
        List<tbllds> lstShortcutInfo = null;
        List<ListContainer> _listContainer = null;
        List<GetInterSettlementTransfer> _listInterSettle = null;
        List<ListContainer> _listExchanges = null;
        List<ExchangeMaster> _list = null;
        /// <summary>
        /// DP list from the second container of the exchange reply, bound to leDpDetails and
        /// released after binding.
        /// </summary>
        List<GetInterSettlementTransfer> _listSerachDepository = null;
        SearchBox grdColumnGenerate = null;
        DevExpress.Xpf.Printing.DocumentPreview docDetails = null;

        public ActualDataDemat()
        {
            InitializeComponent();
            // Crud must be the current action control before CrudCall attaches the OK and Info
            // delegates to it.
            _CurrActionControl = Crud;
            CrudCall();
            dtExecutionDate.DateTime = DateTime.Now;
            // Starts with the whole serial range selected, so the From and To boxes begin empty
            // and are sent as 0 unless the user unchecks it.
            chkEntireSerial.IsChecked = true;
            mclient = ServiceFactory.CreateQuanevoDataClient();
            mclient.GetExchangesCompleted += new EventHandler<FenraTo.QueryDataProxy.GetExchangesCompletedEventArgs>(mclient_GetExchangesCompleted);
            // One call returns exchanges, DPs and slip books together; the lookups stay empty
            // until mclient_GetExchangesCompleted runs.
            mclient.GetExchangesAsync();
            ShortCutBind();
            // The OK button state is set later, when the rights reply arrives.
            CheckRole();
        }

        private void chkEntireSerial_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            CheckEdit chkentire = (CheckEdit)sender;
            // Both bounds are cleared on every toggle, so a range typed earlier never survives a
            // switch back and forth.
            ctxtSerialNoFrom.Text = ctxtSerialNoTo.Text = string.Empty;
            if (chkentire.IsChecked.Value)
            {
                ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = false;
            }
            else
            {
                ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = true;
            }
        }

        private void cboSlctOtput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Copies reset to 1 for each output choice; any option text other than the four tested
            // leaves the enabled state as it was.
            spnNosCopy.Text = "1";
            if (cboSlctOtput.Text.Equals("Printer") || cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("Window Preview"))
            {
                // Printer and the two previews ignore file name and copy count, so both are
                // locked.
                ctxtFileName.IsEnabled = spnNosCopy.IsEnabled = false;
                ctxtFileName.IsReadOnly = spnNosCopy.IsReadOnly = true;
            }
            else if (cboSlctOtput.Text.Equals("File"))
            {
                ctxtFileName.IsEnabled = spnNosCopy.IsEnabled = true;
                ctxtFileName.IsReadOnly = spnNosCopy.IsReadOnly = false;
            }
        }

        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            GetInterSettlementTransfer selectedobj = leDpDetails.SelectedItem as GetInterSettlementTransfer;
            // Clearing the lookup gives no selected item; the stored Depository and Address then
            // keep their last values.
            if (selectedobj == null)
                return;
            leDpDetails.Text = selectedobj.CDPCODE;
            ctxtDPName.Text = selectedobj.DepositoryName;
            Depository = selectedobj.CDepository;
            // Six parts joined with pipes, e.g. "12 Main Rd|Floor 2||Pune|MH|411001"; an empty
            // part still keeps its pipe, so positions stay fixed.
            Address = selectedobj.Address1 + "|" + selectedobj.Address2 + "|" + selectedobj.Address3 + "|" + selectedobj.City + "|" + selectedobj.State + "|" + selectedobj.PinCode;
            selectedobj = null;
        }

        private void leDpDetails_LostFocus(object sender, RoutedEventArgs e)
        {
            // Leaving the DP lookup recomputes the next free slip for the current DP book type and
            // exchange.
            if (leDpDetails.Text != string.Empty)
            {
                _listtemp = new List<getSlipBookMaster>();
                // Keeps only "DO" slip books whose book type matches Depository and whose exchange
                // matches the exchange box text.
                _listtemp = _listSlip.Where(p => p.CBOOKTYPE.Equals(Depository) & p.CSLIPBOOK.Equals("DO") & p.CEXCHCODE.Equals(ccboExchange.Text)).ToList();
                int nUsed = 0;
                long nextInternalSerialNo = 0;

                // The first book that still has a free slip wins; if none has, the box shows 0.
                for (int i = 0; i < _listtemp.Count; i++)
                {
                    // Next slip is start plus used; e.g. start 1000, used 25, end 1099 gives 1025,
                    // which is within 1099, so 1025 is shown.
                    long sltno = Convert.ToInt64(_listtemp[i].NUSED) + Convert.ToInt64(_listtemp[i].NSTARTSLIPNUMBER);

                    if (sltno <= Convert.ToInt64(_listtemp[i].NENDSLIPNUMBER))
                    {
                        nUsed = Convert.ToInt32(_listtemp[i].NUSED);
                        nextInternalSerialNo = _listtemp[i].NSTARTSLIPNUMBER + nUsed;
                        break;
                    }
                }
                ctxtLastSlip.Text = Convert.ToString(nextInternalSerialNo);
                _listtemp = null;
            }
        }
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the exchange drop-down and Return closes it, so the list can be used
            // from the keyboard.
            if (e.Key == Key.Space)
                ccboExchange.IsPopupOpen = true;

            if (e.Key == Key.Return)
                ccboExchange.IsPopupOpen = false;


        }

        private void ccboExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            // A read-only exchange box closes any popup at once.
            if (ccboExchange.IsReadOnly)
                ccboExchange.IsPopupOpen = false;
            else
                ccboExchange.IsPopupOpen = true;
        }

        private void ccboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboExchange.SelectedItem != null)
            {
                // Code and operation are joined with "~" and split back: the box text becomes the
                // code and Operation the second part.
                lestring = (ccboExchange.SelectedItem as ExchangeMaster).CODE + "~" + (ccboExchange.SelectedItem as ExchangeMaster).OPERATION;
                string[] LeArr = lestring.Split('~');
                ccboExchange.Text = LeArr[0];
                Operation = LeArr[1];
                lestring = null;
                LeArr = null;
            }
        }

        private void cmbOrderDataBy_KeyDown(object sender, KeyEventArgs e)
        {
            // Same keyboard rule as the exchange box: Space opens, Return closes.
            if (e.Key == Key.Space)
                cmbOrderDataBy.IsPopupOpen = true;

            if (e.Key == Key.Return)
                cmbOrderDataBy.IsPopupOpen = false;
        }

        private void cmbOrderDataBy_PopupOpened(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// Get roles for this screen
        /// </summary>
        private void CheckRole()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // Rights are asked for the screen key "ACTUALDEMATDATA", the same key the shortcut
            // list uses.
            _AddonProxy.GetRolesDetailsAsync("ACTUALDEMATDATA", "", "");

        }

        private void OkClick()
        {
            // The loading flag is set first and cleared on each path that stops here; CallFunc
            // sets it again.
            IsLoading = true;
            if (string.IsNullOrWhiteSpace(ctxtFileName.Text))
            {
                MessageHelper.Show("Text File Name cannot be null");
                IsLoading = false;
            }
            else
            {
                // The range is checked only when both bounds are filled; equal bounds pass, while
                // From 10 with To 5 is rejected.
                if (!string.IsNullOrEmpty(ctxtSerialNoFrom.Text) && !string.IsNullOrEmpty(ctxtSerialNoTo.Text))
                {
                    if (Convert.ToInt64(ctxtSerialNoFrom.Text) > Convert.ToInt64(ctxtSerialNoTo.Text))
                    {
                        MessageHelper.Show("Start Serial Number cannot be greater than To Serial Number.");
                        IsLoading = false;
                    }
                    else
                        CallFunc();
                }
                else
                    CallFunc();
            }
        }

        private void CallFunc()
        {
            IsLoading = true;
            // The last slip comes from leDpDetails_LostFocus or from typing; a blank box stops the
            // request.
            if (string.IsNullOrWhiteSpace(ctxtLastSlip.Text))
            {
                MessageHelper.Show("Last Slip Number cannot be left Empty.");
                IsLoading = false;
            }
            else
            {
                long LastSlip = string.IsNullOrWhiteSpace(ctxtLastSlip.Text) ? 0 : Convert.ToInt64(ctxtLastSlip.Text);
                // A new report client is made for each run and its completion handler is attached
                // before the async call starts.
                mobject = ServiceFactory.CreateMyReportsClient();
                mobject.GetActualDematDataCompleted +=new EventHandler<GetActualDematDataCompletedEventArgs>(mobject_GetActualDematDataCompleted);
                // Checkbox states go as 1 or 0, and blank serial bounds go as 0, so with the
                // entire-serial box checked both bounds are 0.
                mobject.GetActualDematDataAsync(LastSlip, "", leDpDetails.Text, Depository, 1, ccboExchange.Text, dtExecutionDate.DateTime, Convert.ToInt32(chkEntireSerial.IsChecked),
                string.IsNullOrWhiteSpace(ctxtSerialNoFrom.Text) ? 0 : Convert.ToInt64(ctxtSerialNoFrom.Text),
                string.IsNullOrWhiteSpace(ctxtSerialNoTo.Text) ? 0 : Convert.ToInt64(ctxtSerialNoTo.Text), " ", Operation, Convert.ToInt32(chkReinitializeSlip.IsChecked), Convert.ToInt32(chkClubCommonISIN.IsChecked), cmbOrderDataBy.Text);
            }
        }

        private void GridColumnGenerator()
        {
            try
            {
                // The loading panel covers the grid while its columns are rebuilt.
                gcInterSettlement.ShowLoadingPanel = true;
                grdColumnGenerate = new SearchBox();

                // The six pipe strings are parallel, twelve entries each; entry i in every string
                // describes column i, so a new column needs one entry in all six.
                lcFieldHeader = "Exchange|DP Code|DP ID|Book Type|Settlement|Scrip Code|Scrip Name|Quantity|Serial #|ISIN Code|Give Depository|Prefix";
                lnColumnWidth = "90|100|100|100|90|100|200|100|90|100|100|100";
                lcDataType = "C|C|C|C|NF|C|C|NI|NF|C|C|C";
                lcFieldName = "Exchcode|CDPCODE|CDPID|CBookType|Vallan|Compcode|Shortscrip|Givqty|InterSerial|Isincode|Givdepository|ICPREFIX";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth,
            lcDataType, lcColumnSummary, gcInterSettlement, "", false, "", "");
                gcInterSettlement.ShowLoadingPanel = false;

                grdColumnGenerate = null;

                // Column strings and the generator are dropped once the columns exist; the next
                // run builds them again.
                lcFieldHeader = lnColumnWidth = lcDataType = lcFieldName = lcColumnVisible = lcColumnSummary = null;
            }
            catch (Exception ex)
            {
                // Errors are written to the error log and not rethrown, so the completion handler
                // goes on to bind the rows.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void CrudCall()
        {
            // Both delegates always return true once their work is started; the outcome of the
            // request reaches the user through the async handlers.
            Crud.OkFunc = () =>
            {
                OkClick();
                return true; 
            };

            Crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // One shortcut row: Alt + O runs OK on this screen.
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "ACTUALDEMATDATA" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }

        #region "Events"

        private void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // The handler removes itself, so one reply sets the button once.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);

            // The first result entry, read as a boolean, enables or disables OK; false also shows
            // a message.
            Crud.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));

            if (!Convert.ToBoolean(e.Result[0]))
            {
                MessageHelper.Show("You do not have rights to access this option");
            }

        }

        void mobject_GetActualDematDataCompleted(object sender, GetActualDematDataCompletedEventArgs e1)
        {
            // The execution date is read here, before any wait on the download, and is sent with
            // the file request.
            DateTime ExecutionDate = dtExecutionDate.DateTime;
            mobject.GetActualDematDataCompleted -= new EventHandler<GetActualDematDataCompletedEventArgs>(mobject_GetActualDematDataCompleted);
            _listContainer = new List<ListContainer>();
            // Both the error check and the decompression must succeed; otherwise only the loading
            // flag is cleared and nothing is bound.
            if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute(e1.Result, out _listContainer))
            {
                listFileName = e1.Result.ZipName;
                GridColumnGenerator();
                // The first container holds the rows shown in the grid and used for the report
                // serial number.
                _listInterSettle = DeCompressor.Execute<List<GetInterSettlementTransfer>>(_listContainer[0].ListItem);
                gcInterSettlement.ItemsSource = _listInterSettle;
                if (cboSlctOtput.Text.Equals("Window Preview"))
                {
                    // Window Preview hides the details tab, because the report preview takes its
                    // place.
                    TabDetails.Visibility = Visibility.Collapsed;
                   
                    if (!(string.IsNullOrWhiteSpace(listFileName)))
                    {
                        // The download runs on this thread through the same client, so the file is
                        // on disk before the report is built.
                        clsZipFile obj = mobject.DownloadFile(listFileName);
                        if (obj != null)
                        {
                            DeCompressor.UnZipFile(obj, ".txt");
                            // The downloaded zip-named file in the download folder is renamed to
                            // the zip name from the result, which is also passed to the report as
                            // ListFileName.
                            System.IO.File.Move(bllBase.getDownloadPath() + obj.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + listFileName);
                        }
                    }
                    IsLoading = false;
                    ActualDematDataRpt report = new ActualDematDataRpt();
                    report.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                    // Date goes as dd/MM/yyyy text; e.g. 5 March gives "05/03/2024"-style text,
                    // not a DateTime.
                    report.Parameters["ExecutionDate"].Value = dtExecutionDate.DateTime.ToString("dd/MM/yyyy");

                    // The serial number printed is the one on the first returned row.
                    report.Parameters["SerialNo"].Value = _listInterSettle[0].InterSerial.ToString();
                    report.Parameters["CDPCODE"].Value = leDpDetails.Text;
                    report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    report.Parameters["lcFirmName"].Value = CurrentCompany.Telnofen;
                    report.Parameters["Address"].Value = Address;
                    report.Parameters["ListFileName"].Value = listFileName;
                    report.Parameters["BlankLine"].Value = Convert.ToString(chkExtraBlankLine.IsChecked);
                    // The report model gets the filled report and this control; the instance is
                    // not kept here.
                    ReportModel objmodel = new ReportModel(report, this, null, true);
                }
                else
                {
                    // Every other output needs a second request, made on a new client that
                    // replaces mobject, so Dispose aborts only this newer one.
                    mobject = ServiceFactory.CreateMyReportsClient();
                    mobject.getActualDematDataDosFileCompleted += new EventHandler<getActualDematDataDosFileCompletedEventArgs>(mobject_getActualDematDataDosFileCompleted);
                    // The blank-line choice is sent twice, once as "True"/"False" text and once as
                    // a bool, with the copy count parsed from the spin box.
                    mobject.getActualDematDataDosFileAsync(listFileName, Depository, leDpDetails.Text, Operation, chkExtraBlankLine.IsChecked.ToString(), ExecutionDate, Address, ctxtFileName.Text, Convert.ToInt32(spnNosCopy.Text), ctxtDPName.Text, cboSlctOtput.Text.ToString(), chkExtraBlankLine.IsChecked.Value);
                }
            }
            else
            {
                IsLoading = false;
            }
            _listContainer = null;
        }

        void mobject_getActualDematDataDosFileCompleted(object sender, getActualDematDataDosFileCompletedEventArgs e2)
        {
            // Removed first, so a repeat OK gets only one file reply per request.
            mobject.getActualDematDataDosFileCompleted -= new EventHandler<getActualDematDataDosFileCompletedEventArgs>(mobject_getActualDematDataDosFileCompleted);
            // Only Dos Preview, File and Printer lead to printing; any other output just clears
            // the loading flag.
            if (cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("File") || cboSlctOtput.Text.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e2.Error))
                {
                    // File maps to 2, Printer to 1, and Dos Preview falls through to 4.
                    int printType = cboSlctOtput.Text.Equals("File") ? 2 : cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e2.Result.ZipName, e2.Result.ZipStream, printType, null, true);
                }
            }
            IsLoading = false;
        }

        void mclient_GetExchangesCompleted(object sender, FenraTo.QueryDataProxy.GetExchangesCompletedEventArgs e)
        {
            // The exchange reply is awaited once; the handler unsubscribes before using the
            // result.
            mclient.GetExchangesCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetExchangesCompletedEventArgs>(mclient_GetExchangesCompleted);

            _listExchanges = new List<ListContainer>();
            _listSlip = new List<getSlipBookMaster>();
            _listSerachDepository = new List<GetInterSettlementTransfer>();
            _list = new List<ExchangeMaster>();
            // Containers come in a fixed order: exchanges at 0, DPs at 1, slip books at 2.
            if (DeCompressor.ErrorHandle(e.Error,"", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listExchanges, true  , "" , ""))
            {
                _list = DeCompressor.Execute<List<ExchangeMaster>>(_listExchanges[0].ListItem, "");
                ccboExchange.DisplayMember = "CODE";
                ccboExchange.ValueMember = "CODE";
                ccboExchange.ItemsSource = _list;
                // Selecting the first entry lets the selection handler fill Operation and the box
                // text without user input.
                ccboExchange.SelectedIndex = 0;

                _listSerachDepository = DeCompressor.Execute<List<GetInterSettlementTransfer>>(_listExchanges[1].ListItem, "");
                leDpDetails.DisplayMember = "CDPCODE";
                leDpDetails.ValueMember = "CDPCODE";
                leDpDetails.ItemsSource = _listSerachDepository;
                // Likewise, selecting the first DP fills DP name, Depository and Address straight
                // away.
                leDpDetails.SelectedIndex = 0;

                // Slip books stay cached; leDpDetails_LostFocus filters them each time focus
                // leaves the DP lookup.
                _listSlip = DeCompressor.Execute<List<getSlipBookMaster>>(_listExchanges[2].ListItem, "");

                // Focus moves through the dispatcher so it happens after the lookups finish
                // binding.
                this.Dispatcher.BeginInvoke(() =>
                {
                    cboSlctOtput.Focus();
                });

                // Exchange and DP lists are dropped here; the bound controls still hold their
                // sources.
                _listExchanges = null;
                _list = null;
                _listSerachDepository = null;
            }
        }
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            // Title shown for this screen.
            return "Actual Demat Data";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The output selector receives focus first, as the exchange handler also does after
            // loading.
            get { return cboSlctOtput; }
        }

        #endregion

        public void Dispose()
        {
            // Each client is aborted before its handlers are removed and its field cleared, so no
            // late reply reaches a half-disposed screen.
            if ((mclient) != null)
            {
                mclient.Abort();
                mclient.GetExchangesCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetExchangesCompletedEventArgs>(mclient_GetExchangesCompleted);
                mclient = null;
            }

            if ((mobject) != null)
            {
                mobject.Abort();
                mobject.GetActualDematDataCompleted -= new EventHandler<GetActualDematDataCompletedEventArgs>(mobject_GetActualDematDataCompleted);
                mobject.getActualDematDataDosFileCompleted -= new EventHandler<getActualDematDataDosFileCompletedEventArgs>(mobject_getActualDematDataDosFileCompleted);
                mobject = null;
            }

            if ((_AddonProxy) != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }

            // Cached strings and lists are cleared so nothing keeps the data alive after the
            // screen closes.
            Address = null;
            Depository = null;
            Operation = null;
            listFileName = null;
            lestring = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            _listSlip = null;
            _listtemp = null;
            lstShortcutInfo = null;
            _listContainer = null;
            _listInterSettle = null;
            _listExchanges = null;
            _list = null;
            _listSerachDepository = null;

            // Grid and lookup sources are detached before the controls themselves are released.
            grInterSettlement.DataContext = null;
            gcInterSettlement.ItemsSource = null;
            gcInterSettlement.DataContext = null;
            ccboExchange.ItemsSource = null;
            cboSlctOtput.ItemsSource = null;
            leDpDetails.ItemsSource = null;
            cmbOrderDataBy.ItemsSource = null;
            cboSlctOtput.ItemsSource = null;

            // Handlers are removed while the controls are still referenced; the two checks guard
            // the controls that might already be null.
            ccboExchange.KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
            ccboExchange.PopupOpened -= new RoutedEventHandler(ccboExchange_PopupOpened);
            ccboExchange.SelectedIndexChanged -= new RoutedEventHandler(ccboExchange_SelectedIndexChanged);
            cmbOrderDataBy.KeyDown -= new KeyEventHandler(cmbOrderDataBy_KeyDown);
            cmbOrderDataBy.PopupOpened -= new RoutedEventHandler(cmbOrderDataBy_PopupOpened);
            leDpDetails.LostFocus -= new RoutedEventHandler(leDpDetails_LostFocus);
            leDpDetails.SelectedIndexChanged -= new RoutedEventHandler(leDpDetails_SelectedIndexChanged);
            if (chkEntireSerial != null) chkEntireSerial.EditValueChanged -= new EditValueChangedEventHandler(chkEntireSerial_EditValueChanged);
            if (cboSlctOtput != null) cboSlctOtput.SelectedIndexChanged -= new RoutedEventHandler(cboSlctOtput_SelectedIndexChanged);

            // All named elements, the Crud bar and the content are released last, after nothing
            // can touch them any more.
            grdColumnGenerate = null;
            docDetails = null;
            tabControl = null;
            TabSelection = null;
            biPrintPropertiesView = null;
            Layout = null;
            lytRepSlctn = null;
            cboSlctOtput = null;
            ctxtFileName = null;
            lytNosCopy = null;
            spnNosCopy = null;
            ccboExchange = null;
            leDpDetails = null;
            ctxtDPName = null;
            chkReinitializeSlip = null;
            ctxtLastSlip = null;
            chkEntireSerial = null;
            ctxtSerialNoFrom = null;
            ctxtSerialNoTo = null;
            chkClubCommonISIN = null;
            chkExtraBlankLine = null;
            cmbOrderDataBy = null;
            dtExecutionDate = null;
            Crud = null;
            TabDetails = null;
            TabLdDetails = null;
            gcInterSettlement = null;
            grInterSettlement = null;
            Depository = null;
            Operation = null;
            _listSlip = null;
            listFileName = null;
            DataContext = null;
            this.Content = null;
            Layout = null;
        }
    }
}
