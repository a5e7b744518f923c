/*
 * Drives one screen that works in one of two modes, picked by the option string passed to the
 * constructor. In the delivery-out mode it fetches delivery-position rows, prints or previews them
 * and exports the rows with a pickup quantity. In the other mode it loads settlements and slip
 * books and fetches beneficiary rows into the main grid and DP rows into gcDPInfo. It then builds
 * instruction files, saves notional entries and uploads layout settings. Every service call is
 * asynchronous: a click creates a fresh proxy in a field, and the completion handler detaches
 * itself through that same field. Later steps read state that earlier callbacks stored
 * (_listBentpool, ListFileName, tcFilename, tcXmlfile), so data must be refreshed before export,
 * print or save can work.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using FenraTo.QuanevoData.DpPool_Details;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using Model;
using FenraTo.LDErrorWriter;
using System.Diagnostics;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo;
using FenraTo.Common;
using MyBusyIndicator = AppControls.MyBusyIndicator;

namespace FenraTo.QuanevoData.DpPool_Details
{
    public partial class BenificiaryToPool : AppControls.BaseControl, IBaseControl
    {
        #region Declaration

        /// <summary>
        /// Reason rows from slot 3 of the depository-list response.
        /// leDpDetails_SelectedIndexChanged filters them by the selected depository before binding
        /// them to leReasons.
        /// </summary>
        private List<GetBeneficiaryToPool> _listReasons = null;
        /// <summary>
        /// Alternates on each popup close whose text contains "Offer for Buy". The first such close
        /// sets it and opens the scrip picker, the next one resets it without opening, and the one
        /// after that opens the picker again.
        /// </summary>
        private Boolean lOffBuy = false;
        public Model.FormTypeName FormType { get; set; }
        /// <summary>
        /// Created only after a layout file upload finishes, to register the uploaded file through
        /// SaveLayoutGridAsync.
        /// </summary>
        MISReportProxy.MISReportsServiceClient _MISReportProxy = null;
        /// <summary>
        /// One search window shared by every scrip search. Its handlers are attached before each
        /// ShowDialog and removed again when a search finishes or the window closes.
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Filled by the scrip-list callback and read in mSearchBox_SearchDone, which turns the
        /// checked rows into tcScripfilter.
        /// </summary>
        private List<Model.Scriplistcheck> ScripDetails = null;
        /// <summary>
        /// Holds the most recent uploader. The upload handlers detach themselves through this
        /// field, so they act on whichever uploader was created last.
        /// </summary>
        private Uploader objUploader;
        /// <summary>
        /// Carries the form settings. CommandSaveSetting writes control values into it, the
        /// settlement and depository callbacks replace it with a deserialized saved copy, and
        /// Assignsetting copies it back onto the controls.
        /// </summary>
        private GetBeneficiaryToPool _BenToPool = new GetBeneficiaryToPool();
        /// <summary>
        /// Settlements that survive the segment filter in mclient_getSettlementDetailsCompleted.
        /// Each row's NSelect flag records whether the user picked it in cboExchangeBooktype, and
        /// Validation and the popup handlers read those flags.
        /// </summary>
        private List<getSettlementMaster> _listSettlementEntity = null;
        private List<GetBeneficiaryToPool> _listSelection = new List<GetBeneficiaryToPool>();
        /// <summary>
        /// _listBentpool holds the main grid rows from the latest refresh and is filtered in place
        /// before upload. _listStartSerial holds the slip-book ranges from slot 2 of the depository
        /// response; Validation reads its Count, so it must be loaded before Refresh is used.
        /// </summary>
        private List<GetBeneficiaryToPool> _listBentpool = null, _listStartSerial = null;
        /// <summary>
        /// Raw containers from the depository-list response. Slots 0, 1, 2, 3 and 5 are read by
        /// position, so the service must keep that order.
        /// </summary>
        private List<ListContainer> _listSearchDepository = null;
        /// <summary>
        /// Address is the selected DP's six address parts joined with '#', split back apart for the
        /// report. tcXmlfile is the name of the last uploaded export zip. tcScripfilter is the
        /// comma-joined list of scrip codes picked in the search window, sent with every refresh.
        /// </summary>
        private String Address = null, tcXmlfile, tcScripfilter;
        /// <summary>
        /// Receives each delivery-position response. _listDelPos is updated only when that response
        /// has rows, so an empty later result leaves the earlier export data in place.
        /// </summary>
        List<GetBeneficiaryToPool> _lstdelpos = new List<GetBeneficiaryToPool>();
        List<GetBeneficiaryToPool> _listDelPos = null;
        /// <summary>
        /// Role flags from the role check. Only index 1 is read, and the string "true" there
        /// enables Export.
        /// </summary>
        private List<string> RolesList = new List<string>();
        /// <summary>
        /// Zip name returned by the last refresh. It is passed to the export and DOS-file calls and
        /// downloaded for window preview.
        /// </summary>
        private string ListFileName = null;
        /// <summary>
        /// The three proxy fields are overwritten by each new request, so a completion handler
        /// always detaches from the newest client of its kind.
        /// </summary>
        QueryDataProxy.QuanevoDataServiceClient mclient = null;
        ReportDataProxy.MyServiceClient objService = null;
        DayToDayProxy.DayToDayServiceClient _DayToDayProxy = null;
        /// <summary>
        /// tcFilename keeps the instruction-table name from the refresh result and is passed to the
        /// notional save.
        /// </summary>
        string tcFilename = string.Empty, tcBentopoolFilename = string.Empty;
        /// <summary>
        /// OptionName is fixed in the constructor and selects the mode everywhere. lcFileName keeps
        /// the zip name of the last non-empty delivery-position result.
        /// </summary>
        string OptionName = string.Empty, lcFileName = string.Empty;
        Byte[] _Zipstream = null;
        /// <summary>
        /// 0/1 flags set from the criteria text when Export is clicked. The delivery-out upload
        /// handler reads them later, so they reflect the criteria as they stood at the click.
        /// </summary>
        int tnSpeedeformat = 0, tnDirectexport = 0, tnNsdledpm = 0, tnTransnet = 0;
        /// <summary>
        /// NSE XML file name from the refresh result, forwarded unchanged to the export call.
        /// </summary>
        string tcNseXmlfile = string.Empty;
        /// <summary>
        /// 0/1 value mirrored from chkprdbr and sent with the delivery-position request.
        /// </summary>
        int tnProdBreakup = 0;

        #endregion

        #region Constructor

        /// <summary>
        /// Builds the screen for the given mode. The toolbar callbacks are lambdas that call the
        /// click handlers with null arguments and return true, which works because those handlers
        /// never read sender or args.
        /// </summary>
        public BenificiaryToPool(string OptionType)
        {
            // Stored before anything else because GridColumnGenerator, GetDepositorSelection and
            // ShortCutBind all branch on it.
            OptionName = OptionType;
            InitializeComponent();
            this._CurrActionControl = navCrud;
            navCrud.RefreshFunc = () => { BasicButtons_RefreshClick(null, null); return true; };
            navCrud.ExportToExcelFunc = () => { BasicButtons_ExcelClick(null, null); return true; };
            navCrud.OkFunc = () => { btnbasic_OkClick(null, null); return true; };
            navCrud.ExportFunc = () => { btnbasic_ExportClick(null, null); return true; };
            navCrud.SaveFunc = () => { SaveClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.SettingsFunc = () => { CommandSaveSetting(); return true; };

            // Columns are generated before any data arrives, so later ItemsSource assignments bind
            // to known field names.
            GridColumnGenerator();
            // All four date pickers start at the current date and time.
            dtTransactionDate.DateTime = dtPledgeDate.DateTime = dtHoldingUpto.DateTime = dtExecutionDate.DateTime = System.DateTime.Now;
            // Save, Export, Info and NotionalSave stay off until a data callback turns them on,
            // for example the refresh callback for Save, Export and Info.
            navCrud.EnableButton(ButtonType.Save, false);
            navCrud.EnableButton(ButtonType.Export, false);
            navCrud.EnableButton(ButtonType.Info, false);
            navCrud.EnableButton(ButtonType.NotionalSave, false);
            leReasons.SelectedIndex = 0;
            // Starts the asynchronous depository load. Which callback fills the lookups depends on
            // the mode.
            GetDepositorSelection();
            ShortCutBind();

            // Delivery-out mode hides the client, grid, certificate, reason, holding and transfer
            // groups and shows the instruction-type and product-breakup groups.
            if (OptionName == "brDeliveryOu326")
            {
                lyClientCategory.Visibility = System.Windows.Visibility.Collapsed;
                lyGrid.Visibility = System.Windows.Visibility.Collapsed;
                lyCertificate.Visibility = System.Windows.Visibility.Collapsed;
                ly99Reason.Visibility = System.Windows.Visibility.Collapsed;
                lyholding.Visibility = lyTransfer.Visibility = lyTransferReason.Visibility = System.Windows.Visibility.Collapsed;
                lyInstructionType.Visibility = System.Windows.Visibility.Visible;
                TabBreakup.Visibility = System.Windows.Visibility.Collapsed;
                navCrud.ShowRefresh =navCrud.ShowSave= false;

                // Export is turned on here, but mclient_RoleCheckforDelPosCompleted sets it again
                // from the user's role, which overrides this value.
                navCrud.EnableButton(ButtonType.Export, true);
                navCrud.EnableButton(ButtonType.Ok, false);
                mainlg.Header = "Delivery-Out Instructions Printout (Del Position)";
                cbcInstruction.Width = 121;
                cboSelectionCriteria.Width = 331;
                // Queued on the dispatcher so the focus change runs after the current construction
                // work finishes.
                this.Dispatcher.BeginInvoke((Action)delegate
                {
                    dtTransactionDate.Focus();
                });
                lyProductBreakup.Visibility = System.Windows.Visibility.Visible;
                CheckRole();
            }
            else
            {
                // This variant also hides both result tabs, shows the pledge date, offers settings
                // and wires the scrip search window.
                if (OptionName == "brDpPoolDeta789")
                {
                    TabBreakup.Visibility = System.Windows.Visibility.Collapsed;
                    TabDetails.Visibility = System.Windows.Visibility.Collapsed;
                    layPledgeDt.Visibility = System.Windows.Visibility.Visible;
                    navCrud.ShowSettings = true;
                    mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                    mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
                }
                // The Offer for Buy popup check and the pickup-quantity check are wired only
                // outside delivery-out mode.
                cboSelectionCriteria.PopupClosed += new ClosePopupEventHandler(cboSelectionCriteria_PopupClosed);
                grBenToPool.CellValueChanged += new CellValueChangedEventHandler(grBenToPool_CellValueChanged);
            }


        }
        #endregion
        /// <summary>
        /// Keeps an edited pickup quantity within the stock available in the same row.
        /// </summary>
        void grBenToPool_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Acts only on NSTKPICKUP and only when the text of the value really changed. Because
            // & is used, both sides are always evaluated.
            if (e.Column.FieldName == "NSTKPICKUP" & e.OldValue.ToString() != e.Value.ToString())
            {
                // Minus signs are removed from both values, so only magnitudes are compared. For
                // example, available "-120.5" becomes 120.5 and a typed -150 becomes 150, which
                // exceeds it and is clamped.
                Double lnStkAvail = bllBase.Double(gcBenToPool.GetCellValue(e.RowHandle, gcBenToPool.Columns["NSTKAVAILABLE"]).ToString().Replace("-", ""));
                Double lnStkpickup = System.Convert.ToDouble(string.Format("{0:0.00}", e.Value.ToString().Replace("-", "")));
                // The row is taken from the grid's selected item, not from e.RowHandle.
                Model.GetBeneficiaryToPool _obj = gcBenToPool.SelectedItem as Model.GetBeneficiaryToPool;
                if (lnStkpickup > lnStkAvail)
                {
                    // Writes the available quantity back into the edited cell, which raises this
                    // handler again with a value that passes the check.
                    gcBenToPool.SetCellValue(e.RowHandle, gcBenToPool.Columns["NSTKPICKUP"], lnStkAvail);
                    ErrorWindow.Result _Check = MessageHelper.Show("Quantity cannot be greater than Stock Available Quantity");
                    // After the user confirms the message, focus returns to the same row and
                    // column so the value can be corrected.
                    if (_Check == AppControls.ErrorWindow.Result.OK)
                        this.Dispatcher.BeginInvoke((Action)delegate
                        {
                            gcBenToPool.Focus();
                            grBenToPool.FocusedRowHandle = e.RowHandle;
                            gcBenToPool.CurrentColumn = gcBenToPool.Columns["NSTKPICKUP"];
                        });

                }
                else
                {
                    // A valid quantity marks the selected row as chosen.
                    _obj.NSelect = true;
                }
            }
        }

        #region Events

        private void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Opens the scrip picker only when the flag is clear and Offer for Buy is among the
            // chosen criteria. Any other close clears the flag.
            if (!lOffBuy && cboSelectionCriteria.Text.Contains("Offer for Buy"))
            {
                lOffBuy = true;
                ScripUDS();
            }
            else
                lOffBuy = false;
        }

        /// <summary>
        /// Sets up the three search-window columns from pipe-separated specs. Entries line up by
        /// position: the first column is headed "Select", is bound to NSelect and is 70 wide.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                String ColumnHeader = "Select|Company Code|Company Name";
                String ColumnMapping = "NSelect|CSCRIPCODE|CSCRIPNAME";
                String ColumnVisible = "Y|Y|Y";
                String ColumnWidth = "70|100|250";
                String ColumnType = "K|C|C";
                String AllColHeader = "N|N|N";
                new SearchBox().Generate(ColumnHeader, ColumnMapping, ColumnVisible, ColumnWidth, ColumnType, AllColHeader, mSearchBox.GridControl, "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Shows the scrip search window modally with an empty list. Rows load only when the user
        /// picks one of its radio buttons.
        /// </summary>
        private void ScripUDS()
        {
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            // Removing the handler before adding it keeps exactly one RadioButtonChecked
            // subscription however often the window opens.
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// When the search completes, joins the trimmed codes of checked rows with commas. For
        /// example, checked codes " A01" and "B02" give "A01,B02". It then hides the window and
        /// detaches the radio handler.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    tcScripfilter = string.Join(",", ScripDetails.Where(x => x.NSelect).Select(y => y.CSCRIPCODE.Trim()));
                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.DataContext = null;
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                    return;
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// Hides the window and removes both the radio handler and this Closed handler, so the next
        /// ScripUDS call starts with a fresh subscription.
        /// </summary>
        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
        }

        /// <summary>
        /// Converts the radio button caption into an SQL fragment that GetCllistTableAsync appends
        /// to its query. The captions "Refresh" and "Confirm" do nothing.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            string filter = string.Empty;
            string startStr = ((ContentControl)sender).Content.ToString();
            if (startStr != "Refresh" && startStr != "Confirm")
            {
                // "All" means no filter. "0-9" keeps accounts whose first character code is below
                // 65 or above 90, that is, outside A–Z. Any other caption is used as a prefix, so
                // "A" gives " and Company.fibsacct like 'A%' ".
                if (startStr == "All")
                    filter = string.Empty;
                else if (startStr == "0-9")
                    filter = @" and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                else
                    filter = " and Company.fibsacct like '" + startStr.Replace("'", "''") + "%' ";

                mSearchBox.GridControl.ShowLoadingPanel = true;
                // A new client is made per click, and its Completed handler is removed in the
                // callback.
                _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                _DayToDayProxy.GetCllistTableCompleted += new EventHandler<DayToDayProxy.GetCllistTableCompletedEventArgs>(_DayToDayProxy_GetCllistTableCompleted);
                _DayToDayProxy.GetCllistTableAsync("", "", "CashScrip", filter);
            }
        }

        /// <summary>
        /// Replaces ScripDetails with the list from the first container of the response. An empty
        /// list shows a message and clears the grid; otherwise rows are shown sorted by scrip name.
        /// </summary>
        void _DayToDayProxy_GetCllistTableCompleted(object sender, DayToDayProxy.GetCllistTableCompletedEventArgs e)
        {
            _DayToDayProxy.GetCllistTableCompleted -= new EventHandler<DayToDayProxy.GetCllistTableCompletedEventArgs>(_DayToDayProxy_GetCllistTableCompleted);
            mSearchBox.GridControl.ShowLoadingPanel = false;
            ScripDetails = new List<Model.Scriplistcheck>();
            List<ListContainer> _listLayout = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listLayout))
            {
                ScripDetails = (DeCompressor.Execute<List<Model.Scriplistcheck>>(_listLayout[0].ListItem));
                if (ScripDetails.Count == 0)
                {
                    MessageHelper.Show("No data found for selection");
                    mSearchBox.ItemsSource = null;
                }
                else
                    mSearchBox.ItemsSource = ScripDetails.OrderBy(x => x.CSCRIPNAME);
            }
        }
        /// <summary>
        /// Asks the data service for the user's rights on "SLIPBOOKEDIT". The answer arrives in
        /// mclient_RoleCheckforDelPosCompleted.
        /// </summary>
        private void CheckRole()
        {
            mclient = ServiceFactory.CreateQuanevoDataClient();
            mclient.RoleCheckforDelPosCompleted += new EventHandler<QueryDataProxy.RoleCheckforDelPosCompletedEventArgs>(mclient_RoleCheckforDelPosCompleted);
            mclient.RoleCheckforDelPosAsync("", "SLIPBOOKEDIT", "");
        }

        void mclient_RoleCheckforDelPosCompleted(object sender, QueryDataProxy.RoleCheckforDelPosCompletedEventArgs e)
        {
            mclient.RoleCheckforDelPosCompleted -= new EventHandler<QueryDataProxy.RoleCheckforDelPosCompletedEventArgs>(mclient_RoleCheckforDelPosCompleted);
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    RolesList = e.RoleButton;
                    // Index 1 of the returned list decides Export access. Any value other than the
                    // exact string "true" disables Export and tells the user.
                    if (RolesList[1] == "true")
                    {
                        navCrud.EnableButton(ButtonType.Export, true);
                    }
                    else
                    {
                        navCrud.EnableButton(ButtonType.Export, false);
                        MessageHelper.Show("You do not have rights to access this form");
                    }
                }
                this.Dispatcher.BeginInvoke((Action)delegate
                {
                    dtTransactionDate.Focus();
                });
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports gcBenToPool to Excel with a title that depends on the mode. The grid filter is
        /// cleared first so the file holds every row, and the returned file text is shown only when
        /// it is non-blank.
        /// </summary>
        public void GenerateExcelFile()
        {
            String lcFirmname, lcExcelFile;
            String ReportTitle = string.Empty;
            if (gcBenToPool.ItemsSource != null)
            {
                this.Cursor = System.Windows.Input.Cursors.Wait;
                gcBenToPool.FilterString = null;
                if (OptionName == "brDeliveryOu326")
                {
                    ReportTitle = "Delivery Position Details for Financial Year : " + CurrentCompany.FinancialYear;
                    lcExcelFile = TalteTra.ExportToExcel.ExportDataGrid(gcBenToPool, "DeliveryPosition", "DeliveryPosition", ReportTitle, CurrentCompany.Telnofen, lcFirmname = "", "", AppResources.XLVersion, 0, null);
                }
                else
                {
                    ReportTitle = "Beneficiary To Pool Details for Financial Year : " + CurrentCompany.FinancialYear;
                    lcExcelFile = TalteTra.ExportToExcel.ExportDataGrid(gcBenToPool, "BeneficiaryToPool", "BeneficiaryToPool", ReportTitle, CurrentCompany.Telnofen, lcFirmname = "", "", AppResources.XLVersion, 0, null);
                }
                if (!string.IsNullOrWhiteSpace(lcExcelFile)) MessageHelper.Show(lcExcelFile, "Export Done");
                this.Cursor = System.Windows.Input.Cursors.Arrow;
                ReportTitle = null;
                lcExcelFile = null;
            }
        }

        /// <summary>
        /// Builds the exchange/book/settlement condition from the settlements selected in
        /// cboExchangeBooktype. The exchange, book type and settlement outputs are discarded here;
        /// callers only need the condition text, which uses the "Sauda." prefix.
        /// </summary>
        public string GetDetails()
        {
            string _exchcode = string.Empty, _booktype = string.Empty;
            int _vallan = 0;
            String _Conditions = string.Empty;
            _Conditions = Helper.ExchBookSettle(cboExchangeBooktype, out _exchcode, out _booktype, out _vallan);
            return _Conditions;
        }
        /// <summary>
        /// Sends the DP-info rows to the notional-entry service. NotionalSave is turned off at
        /// once; the callback turns it back on only if the call fails.
        /// </summary>
        void SaveClick()
        {
            IsLoading = true;
            // 1 when the chosen criteria contain "Notional Entries", otherwise 0.
            int tnNotional = cboSelectionCriteria.Text.Contains("Notional Entries") ? 1 : 0;
            string BentopoolXmlfile = "tcBentopoolXmlfile.xml";
            // gcDPInfo.ItemsSource must be the List<GetBeneficiaryToPool> bound by the refresh
            // callback, or this cast fails.
            List<GetBeneficiaryToPool> lstBeneficiary = (List<GetBeneficiaryToPool>)gcDPInfo.ItemsSource;
            // Every occurrence of "Sauda" is replaced, not only the table prefix, so
            // "Sauda.Exchcode" becomes "Bentopool.Exchcode".
            String Filter = GetDetails().Replace("Sauda", "Bentopool");
            objService = ServiceFactory.CreateMyReportsClient();
            objService.bentopoolnotionalCompleted += new EventHandler<ReportDataProxy.bentopoolnotionalCompletedEventArgs>(objService_bentopoolnotionalCompleted);
            objService.bentopoolnotionalAsync(tcFilename, tnNotional, BentopoolXmlfile, lstBeneficiary, dtTransactionDate.DateTime,
                                        "Oracle", dtExecutionDate.DateTime, ctxtDepository.Text, cmbTransferTo.Text, Filter);
            navCrud.EnableButton(ButtonType.NotionalSave, false);
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid for the current mode. STr4 carries a role name on the Ok
        /// row in delivery-out mode and on the Save row in the other mode.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstTbllds = new List<tbllds>();
            if (OptionName == "brDeliveryOu326")
            {
                lstTbllds.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "SLIPBOOKEDIT" });
                lstTbllds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstTbllds.Add(new tbllds { STr1 = "Export", STr2 = "Alt + U", STr3 = "Export" });
            }
            else
            {
                lstTbllds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstTbllds.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
                lstTbllds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstTbllds.Add(new tbllds { STr1 = "Export", STr2 = "Alt + U", STr3 = "Export" });
                lstTbllds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save", STr4 = "BENTOPOOL" });
            }
            ShortcutKeyInfo.FillGrid(lstTbllds, true);
        }

        /// <summary>
        /// Requests the depository data for the mode. Delivery-out mode asks only for DP names; the
        /// other mode asks for the full list whose callback also fills reasons, criteria, slip
        /// books and saved settings.
        /// </summary>
        public void GetDepositorSelection()
        {
            IsLoading = true;
            mclient = ServiceFactory.CreateQuanevoDataClient();
            if (OptionName == "brDeliveryOu326")
            {
                mclient.GetDpNameCompleted += new EventHandler<QueryDataProxy.GetDpNameCompletedEventArgs>(mclient_GetDpNameCompleted);
                mclient.GetDpNameAsync();
            }
            else
            {
                mclient.getDepositoryListCompleted += new EventHandler<QueryDataProxy.getDepositoryListCompletedEventArgs>(mclient_getDepositoryListCompleted);
                mclient.getDepositoryListAsync();
            }
        }

        /// <summary>
        /// Binds the DP lookup sorted by depository name, selects the first entry, then fills the
        /// instruction and criteria combos that delivery-out mode uses.
        /// </summary>
        void mclient_GetDpNameCompleted(object sender, QueryDataProxy.GetDpNameCompletedEventArgs e)
        {
            IsLoading = false;
            mclient.GetDpNameCompleted -= new EventHandler<QueryDataProxy.GetDpNameCompletedEventArgs>(mclient_GetDpNameCompleted);
            List<GetBeneficiaryToPool> _listbenpool = new List<GetBeneficiaryToPool>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetBeneficiaryToPool>>(e.Result, out _listbenpool))
            {
                leDpDetails.DisplayMember = "DPCode";
                leDpDetails.ValueMember = "DPCode";
                leDpDetails.ItemsSource = _listbenpool.OrderBy(i => i.DepositoryName).ToList();
                leDpDetails.SelectedIndex = 0;
                FillInstruction();  
                this.Dispatcher.BeginInvoke((Action)delegate
                {
                    dtTransactionDate.Focus();
                });
            }
        }

        /// <summary>
        /// Rebuilds the columns of gcBenToPool from pipe-separated specs for the current mode. It
        /// returns at once once the grid has been cleared by Dispose.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                string ColumnHeader = string.Empty;
                string AllColumnHeader = string.Empty;
                string ColumnMapping = string.Empty;
                string ColumnVisible = string.Empty;
                string ColumnWidth = string.Empty;
                string ColumnType = string.Empty;

                if (gcBenToPool == null) return;
                gcBenToPool.ShowLoadingPanel = true;

                SearchBox GridColGen = new SearchBox();
                if (OptionName == "brDeliveryOu326")
                {
                    // Delivery-out mode has 15 columns. The header, width, type, mapping, visible
                    // and all-column strings each hold 15 entries in the same order, and
                    // BookTypeCode and Operation are generated hidden. Any added column needs an
                    // entry in all six strings.
                    ColumnHeader = "Exchange|BookType|BookTypeCode|Settlement|Transaction Date|Scrip Code|Scrip Name|Operation|ISIN Code|Serial No.|Prefix|Give Depository|ExNet Qty.|Client Qty.|Pickup Qty.";
                    ColumnWidth = "60|90|80|60|100|60|150|80|100|80|80|80|80|80|80";
                    ColumnType = "C|C|C|N|DT|C|C|C|C|N|C|C|N|N|N";
                    ColumnMapping = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|DDTOFTRAN|CSCRIPCODE|CSCRIPNAME|COPERATION|CISINCODE|NSERIAL|CPREFIX|CDepository|NEXNETQTY|NCLINETQTY|NPICKUPQTY";
                    ColumnVisible = "Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y";
                    AllColumnHeader = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else
                {

                    // This mode has 53 headers bound by position to 53 mapping fields. Only the
                    // four quantity columns from Mismatch Quantity to Stock Pickup carry "Y" in
                    // the all-column string.
                    ColumnHeader = "Exchange|Book Type|Settlement|ISIN Code|Scrip Code|Scrip Name|Client Code|Client Name|Term Code|Branch Code|From Exch.|From Booktype|From Settlement|DP Id|DP Code|Mismatch Quantity|Total Shortage|Stock Available|Stock Pickup|Book Type Code|Operation|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Gross Stock|Pledge Qty|From Nsdl Booktypecode|DP Free Quantity|Cusa Stock Pickup|Error Balance|Other CMBP Id";
                    ColumnWidth = "60|70|60|80|60|150|60|150|60|65|70|110|80|75|75|80|80|80|75|70|50|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|100|100|80";
                    ColumnType = "C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|N3|N3|N3|N3|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|C|N0|N0|N0|C";
                    ColumnMapping = "CEXCHCODE|CBOOKTYPE|NVALLAN|CISINCODE|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|cFromexchcode|cFrombooktype|nFromSettlement|CDPID|CDPCODE|NMISMATCHQTY|NTOTALSHORTAGE|NSTKAVAILABLE|NSTKPICKUP|CBOOKTYPECODE|COPERATION|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname|nGrossStkavailable|nPledgeqty|CFROMNSDLBOOKTYPECODE|nFreeQuantity|nGrpStkPickup|nStkDifference|COTHERCMBPID";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N";
                    AllColumnHeader = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                GridColGen.Generate(ColumnHeader, ColumnMapping, ColumnVisible, ColumnWidth, ColumnType, AllColumnHeader, gcBenToPool, "");
                gcBenToPool.ShowLoadingPanel = false;

                // Only in this mode, any row whose nStkDifference is above zero is drawn in red.
                // For example, a difference of 5 colours the row and 0 does not.
                if (OptionName == "brDpPoolDeta789")
                {
                    ((TableView)grBenToPool).FormatConditions.Add(new DevExpress.Xpf.Grid.FormatCondition()
                    {
                        FieldName = "nStkDifference",
                        Expression = "[nStkDifference] > 0 ",
                        Format = new DevExpress.Xpf.Core.ConditionalFormatting.Format() { Foreground = System.Windows.Media.Brushes.Red },
                        ApplyToRow = true
                    });
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Decides whether a refresh may run. It fails with a deferred focus when no settlements
        /// are loaded, with a message when none is selected or no slip book exists, and silently
        /// when no slip book qualifies. _listStartSerial must be loaded before this is called.
        /// </summary>
        public bool Validation()
        {
            if (cboExchangeBooktype.ItemsSource == null)
            {
                this.Dispatcher.BeginInvoke((Action)delegate
                {
                    dtTransactionDate.Focus();
                });
                return false;
            }
            else if (_listStartSerial.Count > 0)
            {
                int _BkNo = 0;
                // Only settlements the user ticked take part in the slip-book match.
                List<getSettlementMaster> ls = ((List<getSettlementMaster>)cboExchangeBooktype.ItemsSource).Where(p => p.NSelect.Equals(true)).ToList();
                if (ls.Count > 0)
                {
                    for (int i = 0; i < _listStartSerial.Count; i++)
                    {
                        for (int j = 0; j < ls.Count; j++)
                        {
                            if (ls[j].NSelect)
                            {
                                // A slip book qualifies when its book-type code is NSDL or CDSL,
                                // its book is "BE" and its exchange equals the selected
                                // settlement's exchange, compared after trimming.
                                if ((_listStartSerial[i].CBOOKTYPECODE.Trim() == "NSDL" || _listStartSerial[i].CBOOKTYPECODE.Trim() == "CDSL") &&
                                (_listStartSerial[i].CDSLBOOK.Trim() == "BE") && _listStartSerial[i].EXCHCODE.Trim() == ls[j].EXCHCODE.Trim())
                                {
                                    // The book must still have pages. For example, start 1000,
                                    // used 5 and end 1049 gives 1005, which is at most 1049, so it
                                    // passes.
                                    if (_listStartSerial[i].StartSlipNumber + _listStartSerial[i].UsedPages <= _listStartSerial[i].EndSlipNumber)
                                    {
                                        // For the first qualifying book, starts the used-pages
                                        // update and returns true without waiting for it. The
                                        // update's callback only detaches itself.
                                        IsLoading = true;
                                        _BkNo = _listStartSerial[i].StartSlipNumber + _listStartSerial[i].UsedPages + 1;
                                        mclient = ServiceFactory.CreateQuanevoDataClient();
                                        mclient.UpdateSlipBookNumberUsedCompleted += new EventHandler<QueryDataProxy.UpdateSlipBookNumberUsedCompletedEventArgs>(mclient_UpdateSlipBookNumberUsedCompleted);
                                        mclient.UpdateSlipBookNumberUsedAsync(_listStartSerial[i].UsedPages, _listStartSerial[i].CBOOKTYPECODE, _listStartSerial[i].BookNumber, _listStartSerial[i].CDSLBOOK, _listStartSerial[i].EXCHCODE.Trim());
                                        return true;
                                    }
                                }
                            }
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("Settlement has not been Selected.");
                    return false;
                }
                // A selection exists but no slip book matched, so the refresh is refused without a
                // message.
                return false;
            }
            else
            {
                MessageHelper.Show("Slip Book does not exist for criteria selected by you.");
                return false;
            }
        }

        /// <summary>
        /// Requests the settlement list for the transaction date. The result arrives in
        /// mclient_getSettlementDetailsCompleted.
        /// </summary>
        private void CallSettlementDetails()
        {
            try
            {
                mclient = ServiceFactory.CreateQuanevoDataClient();
                mclient.getSettlementDetailsCompleted += new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(mclient_getSettlementDetailsCompleted);
                mclient.getSettlementDetailsAsync(0, 9, "BeneficiaryToPool", "", 0, dtTransactionDate.DateTime, "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the two combos used in delivery-out mode. The instruction combo starts on "Gross
        /// Instruction".
        /// </summary>
        private void FillInstruction()
        {
            List<tblld> lsInst = new List<tblld>();
            lsInst.Add(new tblld()
            {
                Str1 = "Gross Instruction"
            });

            lsInst.Add(new tblld()
            {
                Str1 = "Net Instruction"
            });

            lsInst.Add(new tblld()
            {
                Str1 = "Incremental"
            });
            cbcInstruction.ItemsSource = lsInst;
            cbcInstruction.DisplayMember = "Str1";
            cbcInstruction.ValueMember = "Str1";
            cbcInstruction.SelectedIndex = 0;

            List<tblld> lsCri = new List<tblld>();

            lsCri.Add(new tblld()
            {
                Str1 = "Extra Blank Line"
            });

            lsCri.Add(new tblld()
            {
                Str1 = "Direct NSDL-CDSL Export"
            });
            lsCri.Add(new tblld()
            {
                Str1 = "Speed-E Format"
            });

            lsCri.Add(new tblld()
            {
                Str1 = "TransNet Export"
            });

            lsCri.Add(new tblld()
            {
                Str1 = "NSDL E-DPM Version Enabled"
            });

            lsCri.Add(new tblld()
            {
                Str1 = "Encrypt File"
            });

            cboSelectionCriteria.ItemsSource = lsCri;
            cboSelectionCriteria.DisplayMember = "Str1";
            cboSelectionCriteria.ValueMember = "Str1";
            // Index 4 preselects "NSDL E-DPM Version Enabled", the fifth item added above.
            cboSelectionCriteria.SelectedIndex = 4;

            this.Dispatcher.BeginInvoke((Action)delegate
           {
               dtTransactionDate.Focus();
           });
        }

        /// <summary>
        /// Yes copies every non-blank control value into _BenToPool and uploads it as a layout
        /// file. No deletes the stored default setting. Cancel changes nothing. Returns true only
        /// for Yes.
        /// </summary>
        private bool CommandSaveSetting()
        {
            ErrorWindow.Result _Result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel, "");
            if (_Result == ErrorWindow.Result.Yes)
            {
                if (!string.IsNullOrWhiteSpace(cboSlctOtput.Text)) _BenToPool.cSendOutputto = cboSlctOtput.Text;
                if (!string.IsNullOrWhiteSpace(leDpDetails.Text)) _BenToPool.lnDpCode = leDpDetails.Text;
                if (!string.IsNullOrWhiteSpace(ctxtDPName.Text)) _BenToPool.cDpDesc = ctxtDPName.Text;
                if (!string.IsNullOrWhiteSpace(cmbClientCategory.Text)) _BenToPool.cClientCategory = cmbClientCategory.Text;
                if (!string.IsNullOrWhiteSpace(cmbTransferTo.Text)) _BenToPool.cTransferTo = cmbTransferTo.Text;
                if (!string.IsNullOrWhiteSpace(ctxtCertificate.Text)) _BenToPool.cCertSub = ctxtCertificate.Text;
                if (!string.IsNullOrWhiteSpace(cboSelectionCriteria.Text))
                {
                    // Each selected criterion is followed by a semicolon. For example, two picks
                    // give "Direct NSDL-CDSL Export;TransNet Export;".
                    _BenToPool.cSelectionCriteriaFinal = string.Empty;
                    for (int i = 0; i <= cboSelectionCriteria.SelectedItems.Count - 1; i++)
                        _BenToPool.cSelectionCriteriaFinal = _BenToPool.cSelectionCriteriaFinal + (cboSelectionCriteria.SelectedItems[i] as GetBeneficiaryToPool).Criteria.ToString() + ";";
                }
                if (!string.IsNullOrWhiteSpace(leReasons.Text)) _BenToPool.cTransferReason = leReasons.Text;
                if (!string.IsNullOrWhiteSpace(ctxtNintyReason.Text)) _BenToPool.cReason = ctxtNintyReason.Text;
                // The dates are joined with '|' in the order transaction, pledge, holding,
                // execution. Assignsetting restores only parts 1 to 3, so the transaction date is
                // never restored.
                _BenToPool.DateSetting = string.Format("{0}|{1}|{2}|{3}", Helper.DateFormat(dtTransactionDate), Helper.DateFormat(dtPledgeDate), Helper.DateFormat(dtHoldingUpto), Helper.DateFormat(dtExecutionDate));

                LayoutSC objLayout = new LayoutSC();
                objLayout.cSoftwaretype = "AS";
                objLayout.gcUserName = ((App)Application.Current).gcUserid;
                objLayout.NReportCode = 1;
                objLayout.LayoutName = "BeneficiaryToPool";
                objLayout.Status = "S";
                // The settings object is serialized into the layout record, which is then
                // serialized and compressed as a whole for the upload.
                objLayout.LayoutStream = ServerSerialization.Client.Serialize(_BenToPool);
                byte[] layoutBytes = ServerSerialization.Client.Serialize(objLayout);
                byte[] compressedBytes = DeCompressor.GetCompressedByteArray(layoutBytes);
                Random rnd = new Random();
                // The file name is a random number from 1 to 999999 followed by the digits of the
                // UTC time of day. For example, 4821 at 10:15:30.1234567 gives
                // "48211015301234567.txt".
                string layoutFileName = string.Format("{0}{1}", rnd.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                objUploader = new Uploader(layoutFileName, compressedBytes);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                // When the upload finishes, objUploader_FileUploadCompleted_1 registers the file
                // through SaveLayoutGridAsync.
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted_1);
                objUploader.StartUpload();
                return true;
            }
            else
            {
                if (_Result == ErrorWindow.Result.No) new CommonAsyncMethods().DeleteeDefSetting("BeneficiaryToPool");
                return false;
            }
        }

        /// <summary>
        /// Copies saved settings back onto the controls. Most values are applied only when
        /// non-null, but the transfer reason is always assigned.
        /// </summary>
        private void Assignsetting()
        {
            if (_BenToPool != null)
            {
                if (_BenToPool.cSendOutputto != null) cboSlctOtput.Text = _BenToPool.cSendOutputto;
                if (_BenToPool.lnDpCode != null) leDpDetails.Text = _BenToPool.lnDpCode;
                if (_BenToPool.cDpDesc != null) ctxtDPName.Text = _BenToPool.cDpDesc;
                if (_BenToPool.cClientCategory != null) cmbClientCategory.Text = _BenToPool.cClientCategory;
                if (_BenToPool.cTransferTo != null) cmbTransferTo.Text = _BenToPool.cTransferTo;
                if (_BenToPool.cCertSub != null) ctxtCertificate.Text = _BenToPool.cCertSub;
                if (_BenToPool.cSelectionCriteriaFinal != null)
                {
                    // "Offer for Buy" is removed from the stored criteria before restoring, so
                    // that criterion is never restored.
                    _BenToPool.cSelectionCriteriaFinal = _BenToPool.cSelectionCriteriaFinal.Replace("Offer for Buy", "");
                    foreach (char criteriaChar in _BenToPool.cSelectionCriteriaFinal)
                        cboSelectionCriteria.Text = _BenToPool.cSelectionCriteriaFinal + ";";
                }
                leReasons.Text = _BenToPool.cTransferReason;
                if (_BenToPool.cReason != null) ctxtNintyReason.Text = _BenToPool.cReason;
                // The split parts line up with CommandSaveSetting's order. Four or more parts are
                // needed before the pledge, holding and execution dates are applied.
                string[] dateSettings = _BenToPool.DateSetting.Split('|');
                if (dateSettings.Length > 3)
                {
                    Helper.DateAssign(dtPledgeDate, dateSettings[1]);
                    Helper.DateAssign(dtHoldingUpto, dateSettings[2]);
                    Helper.DateAssign(dtExecutionDate, dateSettings[3]);
                }
                // Disables controls according to the saved DisableCtrl value, with the listed
                // controls passed to DisableCtrl. The next line then makes the Ok button,
                // settlement combo, execution date and reasons usable again.
                BaseControl.DisableCtrl(this, _BenToPool.DisableCtrl, "brDpPoolDeta789", "dtTransactionDate,leDpDetails,ctxtDPName,cmbTransferTo,cboSelectionCriteria");
                navCrudOK.IsEnabled = cboExchangeBooktype.IsEnabled = dtExecutionDate.IsEnabled = leReasons.IsEnabled = true;
            }
        }

        /// <summary>
        /// Reloads settlements when none are loaded, or when no loaded settlement with group NM, NN
        /// or RN opens on the new transaction date. For example, a list loaded for the 10th and a
        /// date changed to the 11th gives a count of 0 and a reload.
        /// </summary>
        private void dtTransactionDate_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboExchangeBooktype.ItemsSource != null)
                {
                    List<getSettlementMaster> lstSettlement = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                    if (lstSettlement.Count > 0)
                    {
                        int lnCount = lstSettlement.Where(p => p.OP_DATE.Equals(dtTransactionDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                        if (lnCount == 0) CallSettlementDetails();
                    }
                }
                else
                    CallSettlementDetails();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Delivery-out mode checks the main grid for data, the other mode checks gcDPInfo, but
        /// both export gcBenToPool.
        /// </summary>
        private void BasicButtons_ExcelClick(object sender, BasicButtonArgs e)
        {
            if (OptionName == "brDeliveryOu326")
            {
                if (gcBenToPool.ItemsSource != null) GenerateExcelFile();
                else MessageHelper.Show("No Details exist for the Criteria Selected by You.");
            }
            else
            {
                if (gcDPInfo.ItemsSource != null) GenerateExcelFile();
                else MessageHelper.Show("No Details exist for the Criteria Selected by You.");
            }
        }

        /// <summary>
        /// Starts the main data fetch. Unless the client category includes "Normal Clients", the
        /// columns are rebuilt first and the hierarchy fields are removed from the column chooser.
        /// </summary>
        private void BasicButtons_RefreshClick(object sender, BasicButtonArgs e)
        {
            if (!cmbClientCategory.Text.Contains("Normal Clients"))
            {
                gcBenToPool.Columns.Clear();
                GridColumnGenerator();
                string[] hierarchyColumns = { "Cfamilyname", "Csubfamilyname", "Cdealername", "Cteamleadername", "Cintroducername", "Crelationshipname",
                                              "Cnationalheadcode", "Cnationalheadname", "Cregionalheadcode", "Cregionalheadname", "Cregionalmanagercode", "Cregionalmanagername",
                                              "Careamanagercode", "Careamanagername", "Cbranchmanagercode", "Cbranchmanagername", "Cclusterheadcode", "Cclusterheadname",
                                              "Cteammanagercode", "Cteammanagername", "Crocode", "Croname", "Czocode", "Czoname", "Cbranchname" };
                foreach (string fieldName in hierarchyColumns)
                    gcBenToPool.Columns[fieldName].ShowInColumnChooser = false;
            }
            IsLoading = true;
            // Validation may start an asynchronous slip-book update and return true before it
            // finishes. When it fails, the loading flag is cleared and nothing is sent.
            if (Validation())
            {
                TabBreakup.Content = null;
                // Rebinds the settlement list and selects the first item before the condition is
                // built from the ticked settlements.
                cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                cboExchangeBooktype.SelectedIndex = 0;
                string _exchcode = string.Empty, _booktype = string.Empty;
                int _vallan = 0;
                string _Conditions = Helper.ExchBookSettle(cboExchangeBooktype, out _exchcode, out _booktype, out _vallan);
                string SaudaFilter = _Conditions;
                // The Shrinout and Demat filters are taken from the plain condition before the
                // Sauda filter's column names are changed below, so they keep the original column
                // names.
                string ShrinoutFilter = _Conditions.Replace("Sauda.", "Shrinout.");
                string DematFilter = _Conditions.Replace("Sauda.", "Demat.");
                // Each criterion becomes a 0/1 flag by a text search of the combo's text. Renaming
                // a criterion in the service list turns its flag off.
                int tnProdHolding = cboSelectionCriteria.Text.Contains("Product Holding Pickup") ? 1 : 0;
                int tnNotional = cboSelectionCriteria.Text.Contains("Notional Entries") ? 1 : 0;
                int tnIgnoreSpan = cboSelectionCriteria.Text.Contains("Ignore Span Client") ? 1 : 0;
                int tnOfferBuy = cboSelectionCriteria.Text.Contains("Offer for Buy") ? 1 : 0;
                int tnIgnorePledge = cboSelectionCriteria.Text.Contains("Ignore Pledge Quantity") ? 1 : 0;
                int tnCusaAccount = cboSelectionCriteria.Text.Contains("Invoke CUSA Account") ? 1 : 0;
                int tnUccWise = cboSelectionCriteria.Text.Contains("UCC Wise Instruction") ? 1 : 0;
                objService = ServiceFactory.CreateMyReportsClient();
                objService.GetBeneficiaryToClientCompleted += new EventHandler<ReportDataProxy.GetBeneficiaryToClientCompletedEventArgs>(objService_GetBeneficiaryToClientCompleted);
                // Moves the Sauda filter onto the clearing columns. For example, "Sauda.Exchcode"
                // becomes "Sauda.cClearexchcode", while the Shrinout filter keeps
                // "Shrinout.Exchcode".
                SaudaFilter = SaudaFilter.Replace("Sauda.Exchcode", "Sauda.cClearexchcode");
                SaudaFilter = SaudaFilter.Replace("Sauda.Egroup", "Sauda.Cclearbooktypecode");
                SaudaFilter = SaudaFilter.Replace("Sauda.Vallan", "Sauda.nClearvallan");
                objService.GetBeneficiaryToClientAsync(0, SaudaFilter, ShrinoutFilter, DematFilter, dtHoldingUpto.DateTime, leDpDetails.Text, tnProdHolding, tnNotional,
                    ctxtDepository.Text, "", dtTransactionDate.DateTime, cmbTransferTo.Text, "Oracle", dtExecutionDate.DateTime, cmbClientCategory.Text,
                    tnIgnoreSpan, tnOfferBuy, tcScripfilter, _exchcode, _booktype, _vallan, tnIgnorePledge, dtPledgeDate.DateTime, tnCusaAccount, tnUccWise);
            }
            else
                IsLoading = false;
        }

        /// <summary>
        /// Rejects a selection that mixes FU, YF or YE groups with other groups. Otherwise it
        /// writes the picks into the combo text as "exchange,group,settlement" entries.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
            {
                List<getSettlementMaster> lstSelected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                if (lstSelected != null && lstSelected.Count > 0)
                {
                    int lnGroupCount = lstSelected.Where(p => p.GROUPCODE.Equals("FU") || p.GROUPCODE.Equals("YF") || p.GROUPCODE.Equals("YE")).Count();
                    // A mix is any count above zero but below the total. For example, 1 FU out of
                    // 3 picks is refused, while 3 FU out of 3 is allowed.
                    if (lnGroupCount > 0 && lnGroupCount < lstSelected.Count)
                    {
                        MessageHelper.Show("Different group Selected.");
                        return;
                    }
                    string str = string.Empty;
                    for (int i = 0; i < lstSelected.Count; i++)
                        str += string.Format("{0},{1},{2}; ", lstSelected[i].EXCHCODE, lstSelected[i].GROUPNAME, lstSelected[i].VALLAN);
                    // Removes the trailing "; ". For example, two picks give "E1,G1,12; E2,G2,7".
                    if (str.Length > 0) str = str.Substring(0, str.Length - 2);
                    cboExchangeBooktype.Text = str;
                }
                else
                {
                    MessageHelper.Show("Settlement has not been Selected.");
                }
            }
        }

        /// <summary>
        /// Space disables or re-enables a CheckEdit, or opens a combo's popup. Return closes the
        /// popup.
        /// </summary>
        private void cmbClientCategory_KeyDown(object sender, KeyEventArgs e)
        {
            Control ctrl = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (ctrl is CheckEdit)
                    ctrl.IsEnabled = !ctrl.IsEnabled;
                else if (ctrl is ComboBoxEdit)
                    ((ComboBoxEdit)ctrl).IsPopupOpen = true;
            }
            else if (e.Key == Key.Return)
            {
                if (ctrl is ComboBoxEdit)
                    ((ComboBoxEdit)ctrl).IsPopupOpen = false;
            }
        }

        /// <summary>
        /// When the details tab loads, the columns are rebuilt and the last refreshed rows are
        /// bound again.
        /// </summary>
        private void TabLdDetails_Loaded(object sender, RoutedEventArgs e)
        {
            GridColumnGenerator();
            gcBenToPool.ItemsSource = _listBentpool;
            gcBenToPool.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Uploads the rows as a compressed zip, then asks the service to build the export file.
        /// The flags are computed first because the upload-completed handler reads them later.
        /// </summary>
        private void btnbasic_ExportClick(object sender, BasicButtonArgs e)
        {
            try
            {
                tnSpeedeformat = (cboSelectionCriteria.Text.Contains("Speed-E Format") || cboSelectionCriteria.Text.Contains("Speed-E File Export")) ? 1 : 0;
                tnDirectexport = cboSelectionCriteria.Text.Contains("Direct NSDL-CDSL Export") ? 1 : 0;
                tnNsdledpm = cboSelectionCriteria.Text.Contains("NSDL E-DPM Version Enabled") ? 1 : 0;
                tnTransnet = cboSelectionCriteria.Text.Contains("TransNet Export") ? 1 : 0;
                if (OptionName == "brDeliveryOu326")
                {
                    if (gcBenToPool.ItemsSource != null)
                    {
                        // _listDelPos is set only by a non-empty delivery-position result, so Ok
                        // must return rows before this branch can run.
                        if (_listDelPos.Count > 0)
                        {
                            // Only rows with a non-zero pickup quantity are exported.
                            List<GetBeneficiaryToPool> lstExport = _listDelPos.Where(p => p.NPICKUPQTY != 0).ToList();
                            byte[] exportBytes = DeCompressor.ExecuteCompressInByte<List<GetBeneficiaryToPool>>(lstExport);
                            tcXmlfile = "DeliveryPosition" + bllBase.getFileName() + ".zip";
                            objUploader = new Uploader(tcXmlfile, exportBytes);
                            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Data does not exist to Export");
                    }
                }
                else
                {
                    if (gcBenToPool.ItemsSource != null && _listBentpool.Count > 0)
                    {
                        // For Offer for Buy, or when the first row's book type code is LB or SR,
                        // only rows with a positive pickup are uploaded. _listBentpool itself is
                        // replaced by the filtered list.
                        if (cboSelectionCriteria.Text.Contains("Offer for Buy") || _listBentpool[0]._CBOOKTYPECODE == "LB" || _listBentpool[0]._CBOOKTYPECODE == "SR")
                        {
                            _listBentpool = _listBentpool.Where(x => x.NSTKPICKUP > 0).ToList();
                        }
                        int tnCusaaccount = cboSelectionCriteria.Text.Contains("Invoke CUSA Account") ? 1 : 0;
                        byte[] exportBytes = DeCompressor.ExecuteCompressInByte<List<GetBeneficiaryToPool>>(_listBentpool);
                        tcXmlfile = "DeliveryPosition" + Guid.NewGuid() + ".zip";
                        objUploader = new Uploader(tcXmlfile, exportBytes);
                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.StartUpload();
                        objUploader.FileUploadCompleted += (s1, e1) =>
                        {
                            // Outside those cases the uploaded file name is cleared, so the export
                            // service receives no uploaded file.
                            if (!cboSelectionCriteria.Text.Contains("Offer for Buy") && _listBentpool[0]._CBOOKTYPECODE != "LB" && _listBentpool[0]._CBOOKTYPECODE != "SR")
                                tcXmlfile = string.Empty;
                            objService = ServiceFactory.CreateMyReportsClient();
                            int tnPhysicalBatch = cboSelectionCriteria.Text.Contains("Physical Batch Transfer") ? 1 : 0;
                            int tnPrefixTransfer = cboSelectionCriteria.Text.Contains("Prefix Transfer") ? 1 : 0;
                            string SerialMaxEntries = string.Empty;
                            // One entry per visible DP row: DP id and code joined, then start
                            // serial, max entries and prefix, ending in '#'. For example, id "D1",
                            // code "C1", start 0, max 20 and prefix "P" give "D1C1;0;20;P#".
                            for (int i = 0; i <= gcDPInfo.VisibleRowCount - 1; i++)
                            {
                                string CDPCODE = gcDPInfo.GetCellValue(i, "CDPID").ToString().Trim() + gcDPInfo.GetCellValue(i, "CDPCODE").ToString().Trim() + ";";
                                SerialMaxEntries += CDPCODE + gcDPInfo.GetCellValue(i, "StartSerial").ToString() + ";" + gcDPInfo.GetCellValue(i, "MaxEntries").ToString() + ";" + gcDPInfo.GetCellValue(i, "CPREFIX").ToString() + "#";
                            }
                            int tnOfferBuy = cboSelectionCriteria.Text.Contains("Offer for Buy") ? 1 : 0;
                            string ReasonCode = string.Empty;
                            int tnEasiFormat = cboSelectionCriteria.Text.Contains("EASI Format") ? 1 : 0;
                            // In the pool-details variant, "Beneficiary To Principal" sends an
                            // empty reason code. Every other case needs a selected reason.
                            if (OptionName == "brDpPoolDeta789")
                            {
                                if (cmbTransferTo.Text == "Beneficiary To Principal")
                                    ReasonCode = "";
                                else
                                    ReasonCode = Convert.ToString((leReasons.SelectedItem as GetBeneficiaryToPool).NReasonCode);
                            }
                            else
                                ReasonCode = Convert.ToString((leReasons.SelectedItem as GetBeneficiaryToPool).NReasonCode);
                            int tnUccWise = cboSelectionCriteria.Text.Contains("UCC Wise Instruction") ? 1 : 0;
                            int tnEarlyPayin = cboSelectionCriteria.Text.Contains("Block With Earlypayin") ? 1 : 0;
                            IsLoading = true;
                            objService.GetBenToPoolExportCompleted += new EventHandler<ReportDataProxy.GetBenToPoolExportCompletedEventArgs>(mclient_GetBenToPoolExportCompleted);
                            objService.GetBenToPoolExportAsync(ListFileName, tcXmlfile, SerialMaxEntries, ctxtCertificate.Text, leDpDetails.Text, tnDirectexport, 1, dtExecutionDate.DateTime, "",
                                cmbTransferTo.Text, tnNsdledpm, tnSpeedeformat, tnPrefixTransfer, ReasonCode, ctxtNintyReason.Text, tnPhysicalBatch, tnOfferBuy, tnCusaaccount,
                                tcNseXmlfile, tnEasiFormat, tnUccWise, tnEarlyPayin);
                        };
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Delivery-out mode fetches delivery-position details, using "Exsauda." for the second
        /// condition. The other mode builds the instruction files, first uploading filtered rows
        /// when they are needed.
        /// </summary>
        private void btnbasic_OkClick(object sender, BasicButtonArgs e)
        {
            IsLoading = true;
            objService = ServiceFactory.CreateMyReportsClient();
            if (OptionName == "brDeliveryOu326")
            {
                string _Conditions = GetDetails();
                objService.GetDeliveryPositinDetCompleted += new EventHandler<ReportDataProxy.GetDeliveryPositinDetCompletedEventArgs>(objService_GetDeliveryPositinDetCompleted);
                objService.GetDeliveryPositinDetAsync(string.Empty, leDpDetails.Text, ctxtDepository.Text, dtExecutionDate.DateTime, _Conditions, _Conditions.Replace("Sauda.", "Exsauda."),
                    string.Empty, cbcInstruction.Text, tnProdBreakup, dtTransactionDate.DateTime);
            }
            else
            {
                if (gcBenToPool.ItemsSource != null && _listBentpool.Count > 0)
                {
                    if (cboSelectionCriteria.Text.Contains("Offer for Buy") || _listBentpool[0]._CBOOKTYPECODE == "LB" || _listBentpool[0]._CBOOKTYPECODE == "SR")
                    {
                        _listBentpool = _listBentpool.Where(x => x.NSTKPICKUP > 0).ToList();
                        byte[] uploadBytes = DeCompressor.ExecuteCompressInByte<List<GetBeneficiaryToPool>>(_listBentpool);
                        string BenToPoolFile = "DeliveryPosition" + Guid.NewGuid() + ".zip";
                        objUploader = new Uploader(BenToPoolFile, uploadBytes);
                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.StartUpload();
                        // The instruction-file request starts only after the upload finishes, so
                        // it can refer to the uploaded file by name.
                        objUploader.FileUploadCompleted += (s1, e1) => CallBentoPoolDosFile(BenToPoolFile);
                    }
                    else
                        CallBentoPoolDosFile("");
                }
            }
            IsLoading = false;
        }

        /// <summary>
        /// Requests the details and breakup instruction files. It needs gcDPInfo to be loaded and
        /// builds the same serial and max-entries string as the export.
        /// </summary>
        private void CallBentoPoolDosFile(string BenToPoolFile = "")
        {
            if (gcDPInfo.ItemsSource != null)
            {
                string SerialMaxEntries = string.Empty;
                for (int i = 0; i <= gcDPInfo.VisibleRowCount - 1; i++)
                {
                    string CDPCODE = gcDPInfo.GetCellValue(i, "CDPID").ToString().Trim() + gcDPInfo.GetCellValue(i, "CDPCODE").ToString().Trim() + ";";
                    SerialMaxEntries += CDPCODE + gcDPInfo.GetCellValue(i, "StartSerial").ToString() + ";" + gcDPInfo.GetCellValue(i, "MaxEntries").ToString() + ";" + gcDPInfo.GetCellValue(i, "CPREFIX").ToString() + "#";
                }
                string _Conditions = GetDetails();
                string ShrinoutFilter = _Conditions.Replace("Sauda.", "Shrinout.");
                string DematFilter = _Conditions.Replace("Sauda.", "Demat.");
                int tnProdHolding = cboSelectionCriteria.Text.Contains("Product Holding Pickup") ? 1 : 0;
                int tnNotional = cboSelectionCriteria.Text.Contains("Notional Entries") ? 1 : 0;
                objService.getBenToPoolDosFileCompleted += new EventHandler<ReportDataProxy.getBenToPoolDosFileCompletedEventArgs>(objService_getBenToPoolDosFileCompleted);
                objService.getBenToPoolDosFileAsync("BENTOPOOLDETAILS.txt+BENTOPOOLBREAKUP.txt", BenToPoolFile, 1, ListFileName, cboSlctOtput.Text.ToString(), cmbTransferTo.SelectedItem.ToString(),
                    SerialMaxEntries, 0, _Conditions, ShrinoutFilter, DematFilter, dtHoldingUpto.DateTime, leDpDetails.Text, tnProdHolding, tnNotional, ctxtDepository.Text, "",
                    dtTransactionDate.DateTime, cmbTransferTo.Text, "Oracle", dtExecutionDate.DateTime, cmbClientCategory.Text);
            }
        }

        /// <summary>
        /// A read-only combo closes its popup as soon as it opens.
        /// </summary>
        private void cmbClientCategory_PopupOpened(object sender, RoutedEventArgs e)
        {
            ComboBoxEdit cbo = (ComboBoxEdit)sender;
            if (cbo.IsReadOnly)
                cbo.IsPopupOpen = false;
            else
                cbo.IsPopupOpen = true;
        }

        /// <summary>
        /// Copies the chosen DP's code, name and depository into the form and stores its address as
        /// six '#'-joined parts. NSDL fixes the transfer option to index 2 and locks it.
        /// </summary>
        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            GetBeneficiaryToPool obj = leDpDetails.SelectedItem as GetBeneficiaryToPool;
            leDpDetails.Text = obj.DPCode;
            ctxtDPName.Text = obj.DepositoryName;
            ctxtDepository.Text = obj.CDepository;
            Address = obj.Address1 + "#" + obj.Address2 + "#" + obj.Address3 + "#" + obj.CITY + "#" + obj.STATE + "#" + obj.PINCODE;
            if (obj.CDepository == "NSDL")
            {
                cmbTransferTo.SelectedIndex = 2;
                cmbTransferTo.IsEnabled = false;
            }
            else
                cmbTransferTo.IsEnabled = true;
            // Shows only the reasons for the chosen depository, and only once the reason list has
            // been loaded.
            if (_listReasons != null && _listReasons.Count > 0)
                leReasons.ItemsSource = _listReasons.Where(x => x.CDepository == obj.CDepository);
        }

        /// <summary>
        /// Same mixed-group check and combo text as the popup handler. It reads
        /// _listSettlementEntity without a null check, so settlements must be loaded first.
        /// </summary>
        private void cboExchangeBooktype_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            List<getSettlementMaster> lstSelected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (lstSelected.Count > 0)
            {
                int lnGroupCount = lstSelected.Where(p => p.GROUPCODE.Equals("FU") || p.GROUPCODE.Equals("YF") || p.GROUPCODE.Equals("YE")).Count();
                if (lnGroupCount > 0 && lnGroupCount < lstSelected.Count)
                {
                    MessageHelper.Show("Different group Selected.");
                    return;
                }
                string str = string.Empty;
                for (int i = 0; i < lstSelected.Count; i++)
                    str += string.Format("{0},{1},{2}; ", lstSelected[i].EXCHCODE, lstSelected[i].GROUPNAME, lstSelected[i].VALLAN);
                if (str.Length > 0) str = str.Substring(0, str.Length - 2);
                cboExchangeBooktype.Text = str;
            }
            else
            {
                MessageHelper.Show("Settlement has not been Selected.");
            }
        }

        /// <summary>
        /// The reason text is always cleared first. Only reason code 99 enables the free-text box
        /// and moves focus to it.
        /// </summary>
        private void leReasons_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            ctxtNintyReason.Text = string.Empty;
            GetBeneficiaryToPool _reason = leReasons.SelectedItem as GetBeneficiaryToPool;
            if (_reason != null && _reason.NReasonCode.Equals(99))
            {
                ctxtNintyReason.IsEnabled = true;
                ctxtNintyReason.Focus();
            }
            else
                ctxtNintyReason.IsEnabled = false;
        }

        private void chkprdbr_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (chkprdbr.IsChecked == true)
                tnProdBreakup = 1;
            else
                tnProdBreakup = 0;
        }

        #endregion

        #region CallBacks

        /// <summary>
        /// On success nothing further happens; the handler only detaches itself.
        /// </summary>
        void mclient_UpdateSlipBookNumberUsedCompleted(object sender, QueryDataProxy.UpdateSlipBookNumberUsedCompletedEventArgs e)
        {
            mclient.UpdateSlipBookNumberUsedCompleted -= new EventHandler<QueryDataProxy.UpdateSlipBookNumberUsedCompletedEventArgs>(mclient_UpdateSlipBookNumberUsedCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
            }
        }
        /// <summary>
        /// Replaces the settlement list with a fresh one and marks the default picks. An error
        /// shows its message and leaves the list empty.
        /// </summary>
        void mclient_getSettlementDetailsCompleted(object sender, QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            mclient.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(mclient_getSettlementDetailsCompleted);
            _listSettlementEntity = new List<getSettlementMaster>();
            try
            {
                if (e.Error != null)
                {
                    gcDPInfo.ShowLoadingPanel = false;
                    AppControls.MessageHelper.Show(e.Error.Message, "Message Box", dtTransactionDate);
                    return;
                }
                List<ListContainer> _listLayout = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listLayout))
                {
                    _listSettlementEntity = DeCompressor.Execute<List<getSettlementMaster>>(_listLayout[0].ListItem);
                    if (_listSettlementEntity.Count > 0)
                    {
                        // & binds tighter than ||, so a row stays when its segment is "C", or when
                        // its segment is "D" and its operation is "MS". For example, a "D" row
                        // with any other operation is dropped.
                        _listSettlementEntity = _listSettlementEntity.Where(p => p.SEGMENTPERMITTED.Equals("C") ||
                        p.SEGMENTPERMITTED.Equals("D") & p.OPERATION.Equals("MS")).ToList();
                        for (int j = 0; j < _listSettlementEntity.Count; j++)
                        {
                            string lcGroup = _listSettlementEntity[j].GROUPCODE;
                            // Rows in these groups start ticked, so the combo text and a later
                            // Validation include them without user input.
                            if (lcGroup == "NN" || lcGroup == "RM" || lcGroup == "NW" || lcGroup == "NM" || lcGroup == "C" || lcGroup == "AF" || lcGroup == "TN" || lcGroup == "TW" || lcGroup == "O")
                                _listSettlementEntity[j].NSelect = true;
                        }

                        cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                        String str = string.Empty;
                        List<getSettlementMaster> l = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                        for (int i = 0; i < l.Count; i++)
                            str += string.Format("{0},{1},{2}; ", l[i].EXCHCODE, l[i].GROUPNAME, l[i].VALLAN);
                        if (str.Length > 0) str = str.Substring(0, str.Length - 2);
                        cboExchangeBooktype.Text = str;
                    }
                    // The second container holds saved settings. When present they are
                    // deserialized, an empty object is used if that fails, and the settings are
                    // applied.
                    if (_listLayout[1].ListItem != null && _listLayout[1].ListItem.Length > 0)
                    {
                        _BenToPool = ServerSerialization.Client.Deserialize(_listLayout[1].ListItem) as GetBeneficiaryToPool;
                        if (_BenToPool == null) _BenToPool = new GetBeneficiaryToPool();
                        Assignsetting();
                    }
                }
                else
                {
                    cboExchangeBooktype.ItemsSource = null;
                    this.Dispatcher.BeginInvoke((Action)delegate
                    {
                        dtTransactionDate.Focus();
                    });
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Unpacks the depository response by slot: 3 holds reasons, 0 the DPs, 1 the criteria, 2
        /// the slip books and 5 the saved settings.
        /// </summary>
        void mclient_getDepositoryListCompleted(object sender, QueryDataProxy.getDepositoryListCompletedEventArgs e)
        {
            mclient.getDepositoryListCompleted -= new EventHandler<QueryDataProxy.getDepositoryListCompletedEventArgs>(mclient_getDepositoryListCompleted);
            _listSearchDepository = new List<ListContainer>();
            IsLoading = false;
            List<GetBeneficiaryToPool> _listbenpool = new List<GetBeneficiaryToPool>();
            _listReasons = new List<GetBeneficiaryToPool>();
            mclient.getDepositoryListCompleted -= new EventHandler<QueryDataProxy.getDepositoryListCompletedEventArgs>(mclient_getDepositoryListCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listSearchDepository))
            {
                _listReasons = DeCompressor.Execute<List<GetBeneficiaryToPool>>(_listSearchDepository[3].ListItem);
                // Reasons are bound before the DP index is set, so the DP change handler already
                // has the full reason list to filter.
                leReasons.ItemsSource = _listReasons;
                leReasons.ValueMember = "NReasonCode";
                leReasons.DisplayMember = "CReasonName";

                _listbenpool = DeCompressor.Execute<List<GetBeneficiaryToPool>>(_listSearchDepository[0].ListItem);
                leDpDetails.DisplayMember = "DPCode";
                leDpDetails.ValueMember = "DPCode";
                leDpDetails.ItemsSource = _listbenpool;
                leDpDetails.SelectedIndex = 0;

                _listSelection = DeCompressor.Execute<List<GetBeneficiaryToPool>>(_listSearchDepository[1].ListItem);
                cboSelectionCriteria.ValueMember = "Criteria";
                cboSelectionCriteria.DisplayMember = "Criteria";
                cboSelectionCriteria.ItemsSource = _listSelection;
                // Criteria at positions 2, 5 and 6 start ticked, and the combo text is set to
                // match.
                _listSelection[6].NSelect = _listSelection[5].NSelect = _listSelection[2].NSelect = true;
                cboSelectionCriteria.Text = "Direct NSDL-CDSL Export;Direct NSDL-CDSL Export;NSDL E-DPM Version Enabled;";

                _listStartSerial = DeCompressor.Execute<List<GetBeneficiaryToPool>>(_listSearchDepository[2].ListItem);
                // Saved settings are applied only after every lookup is bound, so the restored
                // text lands on filled controls.
                if (_listSearchDepository[5].ListItem != null && _listSearchDepository[5].ListItem.Length > 0)
                {
                    _BenToPool = ServerSerialization.Client.Deserialize(_listSearchDepository[5].ListItem) as GetBeneficiaryToPool;
                    Assignsetting();
                }
                this.Dispatcher.BeginInvoke((Action)delegate
                {
                    dtTransactionDate.Focus();
                });
            }
        }

        /// <summary>
        /// Binds refreshed data. Slot 0 fills the main grid and slot 2 the DP grid, and the
        /// instruction name, NSE file and zip name are kept for the later export and save steps. It
        /// stops early while the control is closing.
        /// </summary>
        void objService_GetBeneficiaryToClientCompleted(object sender, ReportDataProxy.GetBeneficiaryToClientCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (isClosing) return;
                List<ListContainer> _listLayout = new List<ListContainer>();
                if (e.Error != null)
                {
                    // Any service error clears both grids, so export and save cannot use stale
                    // rows.
                    gcBenToPool.ItemsSource = gcDPInfo.ItemsSource = null;
                    AppControls.MessageHelper.Show(e.Error.Message, "Message Box", dtTransactionDate);
                    return;
                }
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listLayout))
                {
                    tcFilename = e.tblInstruction;
                    tcNseXmlfile = e.tcNseXmlfile;
                    _listBentpool = new List<GetBeneficiaryToPool>();
                    ListFileName = e.Result.ZipName;
                    if (_listLayout != null && _listLayout.Count > 0)
                    {
                        _listBentpool = DeCompressor.Execute<List<GetBeneficiaryToPool>>(_listLayout[0].ListItem);
                        List<GetBeneficiaryToPool> _listDpInfo = DeCompressor.Execute<List<GetBeneficiaryToPool>>(_listLayout[2].ListItem);
                        // Every DP row starts at serial 0 with at most 20 entries. The user can
                        // change these in the grid before the serial string is built.
                        for (int i = 0; i < _listDpInfo.Count; i++)
                        {
                            _listDpInfo[i].StartSerial = 0;
                            _listDpInfo[i].MaxEntries = 20;
                        }
                        GridColumnGenerator();
                        gcDPInfo.ItemsSource = _listDpInfo;
                        gcBenToPool.ItemsSource = _listBentpool;
                        navCrud.EnableButton(ButtonType.Save, true);
                        navCrud.EnableButton(ButtonType.Export, true);
                        navCrud.EnableButton(ButtonType.Info, true);
                    }
                    if (cboSelectionCriteria.Text.Contains("Offer for Buy") || _listBentpool[0]._CBOOKTYPECODE == "LB" || _listBentpool[0]._CBOOKTYPECODE == "SR")
                    {
                        string lcBookType = _listBentpool[0]._CBOOKTYPECODE;
                        // The pickup column becomes editable, with a numeric mask showing three
                        // decimals, only for these book type codes. Edits then go through
                        // grBenToPool_CellValueChanged.
                        if (lcBookType == "OU" || lcBookType == "DE" || lcBookType == "TL" || lcBookType == "LB" || lcBookType == "SR")
                        {
                            gcBenToPool.Columns["NSTKPICKUP"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            TextEditSettings txtPickupSettings = new TextEditSettings();
                            txtPickupSettings.MaskType = MaskType.Numeric;
                            txtPickupSettings.Mask = "#,##,##,##,##0.000;";
                            txtPickupSettings.DisplayFormat = "n3";
                            gcBenToPool.Columns["NSTKPICKUP"].EditSettings = txtPickupSettings;
                        }
                    }
                }
                else
                    gcDPInfo.ItemsSource = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Success keeps NotionalSave off and confirms the save. Failure turns it back on so the
        /// user can retry.
        /// </summary>
        void objService_bentopoolnotionalCompleted(object sender, ReportDataProxy.bentopoolnotionalCompletedEventArgs e)
        {
            IsLoading = false;
            objService.bentopoolnotionalCompleted -= new EventHandler<ReportDataProxy.bentopoolnotionalCompletedEventArgs>(objService_bentopoolnotionalCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                navCrud.EnableButton(ButtonType.NotionalSave, false);
                MessageHelper.Show("Notional Entries Saved Successfully");
            }
            else
                navCrud.EnableButton(ButtonType.NotionalSave, true);
        }

        /// <summary>
        /// Acts only when the export returned a named zip with content. NotionalSave is offered
        /// only when "Notional Entries" was chosen, so SaveClick follows an export.
        /// </summary>
        void mclient_GetBenToPoolExportCompleted(object sender, ReportDataProxy.GetBenToPoolExportCompletedEventArgs e)
        {
            IsLoading = false;
            objService.GetBenToPoolExportCompleted -= new EventHandler<ReportDataProxy.GetBenToPoolExportCompletedEventArgs>(mclient_GetBenToPoolExportCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && !string.IsNullOrWhiteSpace(e.Result.ZipName) && e.Result.ZipStream != null)
            {
                if (cboSelectionCriteria.Text.Contains("Notional Entries")) navCrud.EnableButton(ButtonType.NotionalSave, true);
                else navCrud.EnableButton(ButtonType.NotionalSave, false);
                if (!string.IsNullOrWhiteSpace(e.WarningMsg)) MessageHelper.Show(e.WarningMsg);
                // With "Encrypt File", the zip is written through PrintFactory, and the folder is
                // the returned path with ".zip" replaced by a backslash.
                if (cboSelectionCriteria.Text.Contains("Encrypt File"))
                {
                    string path = PrintFactory.WriteTextFile(e.Result.ZipStream, e.Result.ZipName, true);
                    // Runs only when Encrypt.exe exists in the system directory. Each file whose
                    // path lacks "CLNTEPI" is passed to it, with a wait of up to 60 seconds per
                    // file.
                    if (File.Exists(Environment.SystemDirectory + "\\Encrypt.exe"))
                    {
                        string[] files = Directory.GetFiles(path.Replace(".zip", @"\") ?? "");
                        foreach (String f in files)
                        {
                            if (f.Contains("CLNTEPI"))
                            { }
                            else
                            {
                                ProcessStartInfo prInfo = new ProcessStartInfo(Environment.SystemDirectory + "\\Encrypt.exe");
                                string args = "\"" + f + "\"";
                                prInfo.Arguments = args;
                                var loProcess = Process.Start(prInfo);
                                loProcess.EnableRaisingEvents = true;
                                loProcess.WaitForExit(60000);
                                loProcess.Exited += (sender1, e1) => loProcess.Close();
                            }
                        }
                        // After encryption the user is told the folder and the folder is opened in
                        // the shell.
                        if (files != null && files.Length > 0)
                        {
                            MessageHelper.Show("Encrypted file save on this folder " + System.IO.Path.GetDirectoryName(files[0]));
                            Process.Start(System.IO.Path.GetDirectoryName(files[0]) ?? "");
                        }
                    }
                }
                // With a certificate the result goes to signing. Otherwise the user is asked
                // whether to save the zip, with a ".csv" in the suggested name replaced by ".zip".
                if (!string.IsNullOrWhiteSpace(ctxtCertificate.Text))
                {
                    Verysign obj = new Verysign();
                    obj.VerysignFiles(e.Result);
                }
                else
                {
                    ConfirmationWindow confirmWindow = new ConfirmationWindow("Would you Wish To Download the file ?", "Confirmation Window");
                    confirmWindow.WorkDone += (paraFlag) =>
                    {
                        if (paraFlag)
                        {
                            SaveFileDialog saveDialog = new SaveFileDialog();
                            saveDialog.DefaultExt = "*.Zip";
                            saveDialog.Filter = "All files (*.Zip)|*.Zip";
                            saveDialog.DefaultFileName = e.Result.ZipName.Replace(".csv", ".zip");
                            if (saveDialog.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(saveDialog.OpenFile());
                                writer.Write(e.Result.ZipStream);
                                writer.Close();
                                ErrorWindow.Result _Result = MessageHelper.Show("File Downloaded Successfully", "Download Data", MsgBoxBtnType.YesNo);
                                if (_Result == ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(saveDialog.FileName);
                            }
                        }
                    };
                    confirmWindow.Show();
                }
            }
        }

        /// <summary>
        /// Confirms a finished download and offers to open the file.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            ErrorWindow.Result _Result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.YesNo);
            if (_Result == ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Save is enabled on any successful response. Only a non-empty one stores the rows, zip
        /// and name, binds the grid and requests the printable file.
        /// </summary>
        void objService_GetDeliveryPositinDetCompleted(object sender, ReportDataProxy.GetDeliveryPositinDetCompletedEventArgs e)
        {
            IsLoading = false;
            objService.GetDeliveryPositinDetCompleted -= new EventHandler<ReportDataProxy.GetDeliveryPositinDetCompletedEventArgs>(objService_GetDeliveryPositinDetCompleted);
            _lstdelpos = new List<GetBeneficiaryToPool>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetBeneficiaryToPool>>(e.Result, out _lstdelpos))
            {
                navCrud.EnableButton(ButtonType.Save, true);
                if (_lstdelpos.Count > 0)
                {
                    _listDelPos = _lstdelpos;
                    _Zipstream = e.Result.ZipStream;
                    lcFileName = e.Result.ZipName;
                    gcBenToPool.ItemsSource = _lstdelpos;
                    navCrud.EnableButton(ButtonType.Info, true);
                    IsLoading = true;
                    // 1 when "Extra Blank Line" is in the selected text of the criteria combo.
                    int tnSlipBlank = cboSelectionCriteria.SelectedText.Contains("Extra Blank Line") ? 1 : 0;
                    objService.getDelPosDosFileCompleted += new EventHandler<ReportDataProxy.getDelPosDosFileCompletedEventArgs>(objService_getDelPosDosFileCompleted);
                    objService.getDelPosDosFileAsync("DelPos.txt+DelPosBreakup.txt", 1, lcFileName, cboSlctOtput.Text.ToString(),
                        cmbTransferTo.SelectedItem.ToString(), ctxtDPName.Text, dtExecutionDate.DateTime,
                        dtTransactionDate.DateTime, leDpDetails.Text, ctxtDepository.Text, Address, tnSlipBlank, cbcInstruction.Text);
                }
            }
        }

        void objService_getDelPosDosFileCompleted(object sender, ReportDataProxy.getDelPosDosFileCompletedEventArgs e)
        {
            IsLoading = false;
            objService.getDelPosDosFileCompleted -= new EventHandler<ReportDataProxy.getDelPosDosFileCompletedEventArgs>(objService_getDelPosDosFileCompleted);
            // File prints with mode 2, Printer with mode 1 and Dos Preview with mode 4. The file
            // name is the returned zip name with ".zip" changed to ".txt".
            if (cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("File") || cboSlctOtput.Text.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    int printOutput = cboSlctOtput.Text.Equals("File") ? 2 : cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName.Replace(".zip", ".txt"), e.Result.ZipStream, printOutput, null, true);
                }
            }
            else if (cboSlctOtput.Text.Equals("Window Preview"))
            {
                // Window Preview downloads the named file, unzips it and moves the zip to the
                // returned name in the download folder, then opens a report filled from the form.
                IsLoading = false;
                string StrFileName = e.Result.ZipName;
                if (!string.IsNullOrWhiteSpace(StrFileName))
                {
                    Model.clsZipFile opFile = objService.DownloadFile(StrFileName);
                    if (opFile != null)
                    {
                        DeCompressor.UnZipFile(opFile, ".txt", false);
                        File.Move(bllBase.getDownloadPath() + opFile.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + StrFileName);
                    }
                }

                SolvoRa.Report.Report.QueryData.Dp_Pool_Details.DeliveryOutInstruction.DeliveryPositionRPT rpt = new SolvoRa.Report.Report.QueryData.Dp_Pool_Details.DeliveryOutInstruction.DeliveryPositionRPT();
                rpt.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                rpt.Parameters["ExecutionDate"].Value = dtExecutionDate.DateTime.ToString("dd/MM/yyyy");
                rpt.Parameters["CDPCODE"].Value = leDpDetails.Text;
                rpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                rpt.Parameters["lcFirmName"].Value = CurrentCompany.Telnofen;
                rpt.Parameters["Address"].Value = Address;
                rpt.Parameters["ListFileName"].Value = e.Result.ZipName;
                rpt.Parameters["BlankLine"].Value = cboSelectionCriteria.Text.Contains("Extra Blank Line") ? true : false;
                 new ReportModel(rpt, this, null, true);
            }
        }

        /// <summary>
        /// Rebuilds the serial string from the DP grid, then either previews the results in two
        /// reports or sends each returned file to the printer path.
        /// </summary>
        void objService_getBenToPoolDosFileCompleted(object sender, ReportDataProxy.getBenToPoolDosFileCompletedEventArgs e)
        {
            IsLoading = false;
            string DetFile = string.Empty, SerialMaxEntries = string.Empty; ;
            for (int i = 0; i <= gcDPInfo.VisibleRowCount - 1; i++)
            {
                string CDPCODE = gcDPInfo.GetCellValue(i, "CDPID").ToString().Trim() + gcDPInfo.GetCellValue(i, "CDPCODE").ToString().Trim() + ";";
                SerialMaxEntries += CDPCODE + gcDPInfo.GetCellValue(i, "StartSerial").ToString() + ";" + gcDPInfo.GetCellValue(i, "MaxEntries").ToString() + ";" + gcDPInfo.GetCellValue(i, "CPREFIX").ToString() + "#";
            }

            if (cboSlctOtput.Text.Equals("Window Preview"))
            {
                navCrud.EnableButton(ButtonType.Export, false);
                // Only a result of exactly three files is used, and the third file's name becomes
                // the details file.
                if (e.Result != null && e.Result.Count == 3)
                {
                    int i = 0;
                    foreach (Model.clsZipFile ZipData in e.Result)
                    {
                        Model.clsZipFile opFile = ZipData;
                        if (i == 2)
                            DetFile = opFile.ZipName;
                        i++;
                    }
                }
                // The details file and the refresh zip are each downloaded, unzipped and moved to
                // their returned names in the download folder before the reports read them.
                if (!string.IsNullOrWhiteSpace(DetFile))
                {
                    Model.clsZipFile opFile = objService.DownloadFile(DetFile);
                    if (opFile != null)
                    {
                        DeCompressor.UnZipFile(opFile, ".txt", false);
                        File.Move(bllBase.getDownloadPath() + opFile.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + DetFile);
                    }
                }
                if (!string.IsNullOrWhiteSpace(ListFileName))
                {
                    Model.clsZipFile opFile = objService.DownloadFile(ListFileName);
                    if (opFile != null)
                    {
                        DeCompressor.UnZipFile(opFile, ".txt", false);
                        File.Move(bllBase.getDownloadPath() + opFile.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + ListFileName);
                    }
                }

                FenraTo.Web.Reports.QueryData.Dp_Pool_Details.BeneficiaryToPool rpt = new FenraTo.Web.Reports.QueryData.Dp_Pool_Details.BeneficiaryToPool();
                rpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                rpt.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                rpt.Parameters["lnCUSAAccount"].Value = cboSelectionCriteria.Text.Contains("Invoke CUSA Account") ? 1 : 0;
                // Part 0 of the address becomes Address1, or a space when blank. Parts 1 to 5 are
                // joined with spaces as Address2, so Address must keep its six '#'-separated
                // parts.
                string[] firmaddr = Address.Split('#');
                if (firmaddr.Length > 0)
                {
                    rpt.Parameters["Address1"].Value = string.IsNullOrWhiteSpace(firmaddr[0]) ? " " : firmaddr[0];
                    rpt.Parameters["Address2"].Value = firmaddr[1] + " " + firmaddr[2] + " " + firmaddr[3] + " " + firmaddr[4] + " " + firmaddr[5];
                }
                else
                {
                    rpt.Parameters["Address1"].Value = string.Empty;
                    rpt.Parameters["Address2"].Value = string.Empty;
                }
                // A blank value is replaced by a single space.
                rpt.Parameters["SerialMaxEntries"].Value = string.IsNullOrWhiteSpace(SerialMaxEntries) ? " " : SerialMaxEntries;
                rpt.Parameters["ExecutionDt"].Value = dtExecutionDate.DateTime.ToString("dd/MM/yyyy");
                rpt.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
                rpt.Parameters["FileName"].Value = ListFileName;
                rpt.Parameters["DtlsFileName"].Value = DetFile;
                new ReportModel(rpt, this, "Details", true);


                FenraTo.Web.Reports.QueryData.Dp_Pool_Details.BenToPoolBreakup rptB = new FenraTo.Web.Reports.QueryData.Dp_Pool_Details.BenToPoolBreakup();
                rptB.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                rptB.Parameters["TDate"].Value = dtTransactionDate.DateTime.ToString("dd/MM/yyyy");
                rptB.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                rptB.Parameters["FileName"].Value = ListFileName;
                new ReportModel(rptB, this, "BreakUp Details", true);

            }
            else if (cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("File") || cboSlctOtput.Text.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    int printOutput = cboSlctOtput.Text.Equals("File") ? 2 : cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                    foreach (Model.clsZipFile ZipData in e.Result)
                    {
                        Model.clsZipFile opFile = ZipData;
                        // File mode prints only the ".zip" entries. Printer and Dos Preview print
                        // only the entries without ".zip".
                        if (printOutput == 2)
                        {
                            if (opFile.ZipName.Contains(".zip")) PrintFactory.PrintData(opFile.ZipName, opFile.ZipStream, printOutput, null, true);
                        }
                        else
                        {
                            if (!opFile.ZipName.Contains(".zip")) PrintFactory.PrintData(opFile.ZipName, opFile.ZipStream, printOutput, null, true);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Handles the delivery-position export. A first file name containing "No Data Found" only
        /// shows a message.
        /// </summary>
        void mclient_ExportDeliveryPositionCompleted(object sender, QueryDataProxy.ExportDeliveryPositionCompletedEventArgs e)
        {
            IsLoading = false;
            mclient.ExportDeliveryPositionCompleted -= new EventHandler<QueryDataProxy.ExportDeliveryPositionCompletedEventArgs>(mclient_ExportDeliveryPositionCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {   
                    if (!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                    {
                        // With a certificate the first file is signed. Otherwise the user is
                        // offered a save dialog, followed by an option to open the saved zip.
                        if (!string.IsNullOrWhiteSpace(ctxtCertificate.Text))
                        {
                            Verysign obj = new Verysign();
                            obj.VerysignFiles(e.Result[0]);
                        }
                        else
                        {
                            ConfirmationWindow confirmWindow = new ConfirmationWindow("Would you Wish To Save the Delivery Position file ?", "Confirmation Window");
                            confirmWindow.WorkDone += (paraFlag) =>
                            {
                                if (paraFlag)
                                {
                                    SaveFileDialog saveDialog = new SaveFileDialog();
                                    saveDialog.DefaultExt = "*.Zip";
                                    saveDialog.Filter = "All files (*.Zip)|*.Zip";
                                    saveDialog.DefaultFileName = e.Result[0].ZipName;
                                    if (saveDialog.ShowDialog() == true)
                                    {
                                        BinaryWriter writer = new BinaryWriter(saveDialog.OpenFile());
                                        writer.Write(e.Result[0].ZipStream);
                                        writer.Close();
                                        ErrorWindow.Result _Result = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.YesNo);
                                        if (_Result == ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(saveDialog.FileName);
                                    }
                                }
                            };
                            confirmWindow.Show();
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No data found");
                    }
            }
        }

        /// <summary>
        /// Runs once per delivery-out upload. It detaches itself, then asks the service to export
        /// the uploaded file using the flags computed when Export was clicked.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                IsLoading = true;
                mclient = ServiceFactory.CreateQuanevoDataClient();
                mclient.ExportDeliveryPositionCompleted += new EventHandler<QueryDataProxy.ExportDeliveryPositionCompletedEventArgs>(mclient_ExportDeliveryPositionCompleted);
                mclient.ExportDeliveryPositionAsync(tcXmlfile, leDpDetails.Text, tnSpeedeformat, tnDirectexport, dtExecutionDate.DateTime, tnNsdledpm, ctxtDepository.Text, tnTransnet, string.Empty, dtTransactionDate.DateTime);
            }
            catch (Exception ex)
            {
                // A failure while starting the request clears the loading flag and only logs the
                // exception.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the upload error and detaches itself through the current uploader.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Registers the layout file only when the uploader reports the state "Uploaded". The file
        /// name is passed to SaveLayoutGridAsync.
        /// </summary>
        void objUploader_FileUploadCompleted_1(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);

                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<MISReportProxy.SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
                _MISReportProxy.SaveLayoutGridAsync(Convert.ToString(e.ItemInfo.Name));
            }
        }

        /// <summary>
        /// Shows the service's reply text once the layout is registered.
        /// </summary>
        private void _MISReportProxy_SaveLayoutGridCompleted(object sender, MISReportProxy.SaveLayoutGridCompletedEventArgs e)
        {
            _MISReportProxy.SaveLayoutGridCompleted -= new EventHandler<MISReportProxy.SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }
        #endregion

        #region Implemented Methods

        /// <summary>
        /// Title depends on the mode string, like the layout chosen in the constructor.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brDeliveryOu326") return "Delivery-Out Instructions Printout (Del Position)";
            else return "Beneficiary To Pool";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return this.dtTransactionDate; ;
            }
        }
        /// <summary>
        /// Aborts both proxies, detaches every completion and control handler, then releases lists
        /// and named controls. Most members use these controls, so nothing but
        /// GridColumnGenerator's null check guards calls made after this.
        /// </summary>
        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.UpdateSlipBookNumberUsedCompleted -= new EventHandler<QueryDataProxy.UpdateSlipBookNumberUsedCompletedEventArgs>(mclient_UpdateSlipBookNumberUsedCompleted);
                mclient.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(mclient_getSettlementDetailsCompleted);
                mclient.getDepositoryListCompleted -= new EventHandler<QueryDataProxy.getDepositoryListCompletedEventArgs>(mclient_getDepositoryListCompleted);
                mclient.ExportDeliveryPositionCompleted -= new EventHandler<QueryDataProxy.ExportDeliveryPositionCompletedEventArgs>(mclient_ExportDeliveryPositionCompleted);
                mclient.RoleCheckforDelPosCompleted -= new EventHandler<QueryDataProxy.RoleCheckforDelPosCompletedEventArgs>(mclient_RoleCheckforDelPosCompleted);
                mclient.GetDpNameCompleted -= new EventHandler<QueryDataProxy.GetDpNameCompletedEventArgs>(mclient_GetDpNameCompleted);
                mclient = null;

            }
            if (objService != null)
            {
                objService.Abort();
                objService.bentopoolnotionalCompleted -= new EventHandler<ReportDataProxy.bentopoolnotionalCompletedEventArgs>(objService_bentopoolnotionalCompleted);
                objService.GetBenToPoolExportCompleted -= new EventHandler<ReportDataProxy.GetBenToPoolExportCompletedEventArgs>(mclient_GetBenToPoolExportCompleted);
                objService.GetDeliveryPositinDetCompleted -= new EventHandler<ReportDataProxy.GetDeliveryPositinDetCompletedEventArgs>(objService_GetDeliveryPositinDetCompleted);
                objService.getDelPosDosFileCompleted -= new EventHandler<ReportDataProxy.getDelPosDosFileCompletedEventArgs>(objService_getDelPosDosFileCompleted);
                objService.getBenToPoolDosFileCompleted -= new EventHandler<ReportDataProxy.getBenToPoolDosFileCompletedEventArgs>(objService_getBenToPoolDosFileCompleted);
                objService = null;
            }

            // Control event handlers are removed before the controls are released.
            cboExchangeBooktype.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(cboExchangeBooktype_SelectedIndexChanged);
            cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
            cboExchangeBooktype.DataContext = null;
            cboExchangeBooktype.ItemsSource = null;

            leReasons.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(leReasons_SelectedIndexChanged);
            leDpDetails.ItemsSource = null;
            leDpDetails.DataContext = null;
            cboSelectionCriteria.ItemsSource = null;
            cmbClientCategory.ItemsSource = null;
            cmbClientCategory.DataContext = null;
            gcBenToPool.ItemsSource = null;
            gcBenToPool.DataContext = null;
            grBenToPool.DataContext = null;
            gcDPInfo.ItemsSource = null;
            gcDPInfo.DataContext = null;
            grDPInfo.DataContext = null;
            cboSlctOtput.ItemsSource = null;
            cboSlctOtput.DataContext = null;
            cmbClientCategory.KeyDown -= new System.Windows.Input.KeyEventHandler(cmbClientCategory_KeyDown);
            cmbClientCategory.PopupOpened -= new System.Windows.RoutedEventHandler(cmbClientCategory_PopupOpened);
            dtTransactionDate.LostFocus -= new System.Windows.RoutedEventHandler(dtTransactionDate_LostFocus);
            leDpDetails.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(leDpDetails_SelectedIndexChanged);
            TabLdDetails.Loaded -= new System.Windows.RoutedEventHandler(TabLdDetails_Loaded);

            // Lists, file names and flags are released or reset along with the controls.
            _listSettlementEntity = null;
            _listBentpool = null;
            _listSearchDepository = null;
            Address = null;
            ListFileName = null;
            LayoutCtrl = null;
            tabControl = null;
            TabSelection = null;
            biPrintPropertiesView = null;
            Layout = null;
            layoutGroupDate = null;
            dtTransactionDate = null;
            navCrudOK = null;
            cboSlctOtput = null;
            cboExchangeBooktype = null;
            leDpDetails = null;
            ctxtDPName = null;
            cmbClientCategory = null;
            ctxtDepository = null;
            dtHoldingUpto = null;
            dtExecutionDate = null;
            cmbTransferTo = null;
            ctxtCertificate = null;
            cboSelectionCriteria = null;
            gcDPInfo = null;
            colDPCode = null;
            ctxtGridDPCode = null;
            colDPID = null;
            ctxtGridDPID = null;
            colStartSerail = null;
            ctxtGridStartSerail = null;
            colMaxEntries = null;
            ctxtGridMaxEntries = null;
            colPrefix = null;
            ctxtGridPrefix = null;
            grDPInfo = null;
            leReasons = null;
            ctxtNintyReason = null;
            navCrud = null;
            TabLdDetails = null;
            gcBenToPool = null;
            grBenToPool = null;
            TabBreakup = null;
            this.DataContext = null;
            layPledgeDt = null;
            this.Content = null;
            _listReasons = null;
            _listStartSerial = null;
            _lstdelpos = null;
            cbcInstruction = null;
            chkprdbr = null;
            ctxtDpcode = null;
            dtPledgeDate = null;
            lgDpdetail = null;
            ly99Reason = null;
            lyCertificate = null;
            lyClientCategory = null;
            lyDpName = null;
            lyGrid = null;
            lyholding = null;
            lyInstructionType = null;
            lyProductBreakup = null;
            lyTransfer = null;
            lyTransferReason = null;
            mainlg = null;
            mSearchBox = null;
            OptionName = null;
            RolesList = null;
            tcBentopoolFilename = null;
            tcFilename = null;
            tcScripfilter = null;
            tcXmlfile = null;
            tnDirectexport = 0;
            tnNsdledpm = 0;
            tnProdBreakup = 0;
            tnSpeedeformat = 0;
            tnTransnet = 0;
            lcFileName = null;
        }
        #endregion

    }
}
