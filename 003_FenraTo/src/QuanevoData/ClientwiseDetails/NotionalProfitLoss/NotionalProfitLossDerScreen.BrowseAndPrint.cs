/*
 * Handles the browse, print, account-code lookup, drill-down, PDF export progress and title logic
 * of the notional profit/loss screen. tcOptionType drives almost every branch: the demat options
 * "brClientWise218" and "brScripWiseD273" load share I/O data and have no transaction drill-down,
 * while the other options load notional profit/loss rows. Browse opens a SearchBox, builds its
 * columns, then starts the same load that Refresh uses, but with the true flag. Double-clicking a
 * browse or grid row, or pressing F9 on the grid, opens a NotionalTxnPopup tab for the selected
 * entity with the shared objNotPrfLossFilterCriteria. Lookups and PDF generation are asynchronous
 * service calls; their completion handlers update loading state, lists and the export status grid.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.QueryDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss;
using Model;
using FenraTo.CustomControl;
using Serialization;
using DevExpress.Xpf.Bars;
using System.Windows.Resources;
using FenraTo.AddonProxy;
using System.IO;
using System.Xml.Serialization;
using System.Windows.Markup;
using FenraTo.ReportProgressDuplexProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Data.Filtering;


namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss {
    /// <summary>
    /// Interaction logic for NotionalProfitLossDerScreen.xaml
    /// </summary>
    public partial class NotionalProfitLossDerScreen : BaseControl, IBaseControl {
        /// <summary>
        /// Open a searchbox Form upon theclick of the browse button on the actioncontrol
        /// Searchbox returns a list of the entities in the grid with filtering capabilites
        /// </summary>
        private void BrowseClick() {
            // The browse flag is set and the print flag cleared before any load starts, so the two
            // modes are never both set from this path.
            IsBrowseClick = true;
            IsPrintClick = false;
            // A new SearchBox is created on every browse, and the double-click subscription is
            // attached to that fresh instance only.
            mSearchBox = new SearchBox();
            // subscrubed to the event that the grid double clicked
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            // This must run after mSearchBox is created, because Generate builds the columns into
            // mSearchBox.GridControl. The column templates set further down depend on those
            // columns existing.
            CreateBrowseWindow();
            mSearchBox.Open(true);
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            mSearchBox.VerticalAlignment = System.Windows.VerticalAlignment.Center;
            // The demat report codes are assigned before their load call. The notional codes
            // further down are assigned only after CallNotaionalDetailsForClient has been invoked.
            if (tcOptionType == "brClientWise218") mSearchBox.GridView.ReportCode = "487";
            if (tcOptionType == "brScripWiseD273") mSearchBox.GridView.ReportCode = "798";
            // The demat options load share I/O data into the browse grid. Every other option loads
            // notional details and then replaces the display templates of the Optiontype and
            // StrikePrice columns with resources from this control.
            if (tcOptionType == "brClientWise218" || tcOptionType == "brScripWiseD273")
                CallShareIODemat(true);
            else {
                CallNotaionalDetailsForClient(true);
            
                mSearchBox.GridControl.Columns["Optiontype"].DisplayTemplate = Resources["OpnTypColumnTemplate2"] as ControlTemplate;
                mSearchBox.GridControl.Columns["StrikePrice"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            }
            if (tcOptionType == "brStockExcha165") mSearchBox.GridView.ReportCode = "462";
            if (tcOptionType == "brScripWiseD264") mSearchBox.GridView.ReportCode = "766";
            if (tcOptionType == "brClientWise211") mSearchBox.GridView.ReportCode = "750";
            
            

        }

        /// <summary>
        /// Titles the browse window and builds its columns from the layout GridColumnGenerator chose
        /// for the screen's grid.
        /// </summary>
        private void CreateBrowseWindow()
        {
            mSearchBox.SearchTitle = string.Format("{0} - Browse Window", this.TitleHint);
            mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, string.Empty, false);
        }

        private void PrintClick() {

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Each of the five option codes writes its own print entry to the option history
            // service; any other option code writes no entry. The call is asynchronous and its
            // result is not awaited.
            switch (tcOptionType) {
                case "brClientWise211":

                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Client Wise Details - Notional Profit / Loss - Print Click", 211, null);
                    break;
                case "brStockExcha165":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Exchange Wise Details - Notional Profit / Loss - Print Click", 165, null);
                    break;
                case "brScripWiseD264":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Scrip Wise Details - Notional Profit / Loss - Print Click", 264, null);
                    break;
                case "brClientWise218":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Client Wise Details - Share I/O (Demat) - Print Click", 218, null);
                    break;
                case "brScripWiseD273":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Scrip Wise Details - Share I/O (Demat) - Print Click", 273, null);
                    break;
            }
            // dxNetPrint popup opened in ShowPrintDialog()
            IsPrintClick = true;
            if (listClients.Count >= 0 || lZoomOp) {
                ShowPrintDialog();
            } else {
                getClientList();
            }
        }

        private void ShowPrintDialog() {
            // The print options control receives this screen, and its navCrud becomes the dialog's
            // action control so the dialog's shortcut buttons act on the print options.
            usrPrintOption = new NotionalProfitLossClientFile(this);
            dxNetPrint = new BaseDXWindow();
            dxNetPrint._CurrActionControl = usrPrintOption.navCrud;
            dxNetPrint.Title = _Title;
            dxNetPrint.Content = usrPrintOption;
            // ShowDialog is modal and returns only after the window has been closed.
            dxNetPrint.ShowDialog();
            dxNetPrint.Closed += new EventHandler(dxNetPrint_Closed);
        }

        /// <summary>
        /// DxNetPrint is set to null when the dx window is closedd
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void dxNetPrint_Closed(object sender, EventArgs e) {
            dxNetPrint = null;
        }


        /// <summary>
        /// Enables or disables the six filter inputs as a group. OkClick passes false while a
        /// client list is loading, and validation failure passes true so the user can correct the
        /// input.
        /// </summary>
        private void EnableControls(bool IsTrue) {
            cboOutputCriteria.IsEnabled = cboExchangeBooktype.IsEnabled = dtTransaction.IsEnabled = cboSorting.IsEnabled
            = txtAccCode.IsEnabled = txtAccName.IsEnabled = IsTrue;
        }

        private void CheckRole() {
            // An existing service client is reused; one is created only when none exists yet.
            if (objQuanevo == null)
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();

            // Only option 264 asks for role details, under the "NOTIONALDELVIEW" key; every other
            // option makes no role request.
            if (tcOptionType == "brScripWiseD264") {
                objQuanevo.GetRolesDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.GetRolesDetailsCompletedEventArgs>(objQuanevo_GetRolesDetailsCompleted);
                objQuanevo.GetRolesDetailsAsync("NOTIONALDELVIEW", string.Empty, string.Empty); // Notinal P & L (Delv) - Scrip Wise view
            }
        }

        /// <summary>
        /// When the email form is cosed thii funcition is don and ok event is raised
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void objSendMailForm_ClickedOK(object sender, BasicButtonArgs e) {
            MessageHelper.Show("E-Mail Sent Successfully.", "E-Mail Sent", txtAccCode);
        }

        private void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e) {
            try {
                // LostFocus also fires when focus moves between parts inside the lookup, so the
                // work runs only once keyboard focus has left the control entirely.
                if (!ctxtAccCode.IsKeyboardFocusWithin) {
                    // The demat options look up the scrip master by owner code, filtering on
                    // Ldfibs for the client option and on Company for the scrip option. The second
                    // argument names the kind of lookup.
                    if (tcOptionType == "brClientWise218" || tcOptionType == "brScripWiseD273") {
                        if (!string.IsNullOrEmpty(ctxtAccCode.Text)) {

                            IsLoading = true;
                            objQuanevo = ServiceFactory.CreateQuanevoDataClient();

                            if (tcOptionType == "brClientWise218") {
                                // Single quotes are doubled so the typed code stays inside the SQL
                                // literal; for example the input O'K becomes 'O''K'.
                                lcMainString = String.Format(" and Ldfibs.Oowncode ='{0}' ", ctxtAccCode.Text.Replace("'", "''"));
                                objQuanevo.getScripMasterCompleted += new EventHandler<getScripMasterCompletedEventArgs>(objQuanevo_getScripMasterCompleted);
                                objQuanevo.getScripMasterAsync(lcMainString, "Client");
                            } else {
                                lcMainString = String.Format(" and Company.Oowncode ='{0}' ", ctxtAccCode.Text.Replace("'", "''"));
                                objQuanevo.getScripMasterCompleted += new EventHandler<getScripMasterCompletedEventArgs>(objQuanevo_getScripMasterCompleted);
                                objQuanevo.getScripMasterAsync(lcMainString, "Scrip");
                            }
                        }
                    }
                    else {

                        // The notional options need an exchange/booktype selection first. Without
                        // one, the user is warned and no lookup is sent.
                        if (!string.IsNullOrEmpty(cboExchangeBooktype.Text)) {
                            if (!string.IsNullOrEmpty(ctxtAccCode.Text)) {

                                IsLoading = true;

                                lcMainString = string.Format(" and Ldfibs.OOWNCODE ='{0}' ", ctxtAccCode.Text.Replace("'", "''"));
                                // The client-wise form fetches matching accounts through the main
                                // report proxy. The stock-wise and exchange-wise forms go through
                                // getClientList with filter strings narrowed to the typed code.
                                if (FormType == Model.FormTypeName.ClientWise) {
                                    _MainReportProxy = ServiceFactory.CreateMainReportsClient();
                                    _MainReportProxy.getClientlisttableCompleted += new EventHandler<FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs>(_MainReportProxy_getClientlisttableCompleted);
                                    _MainReportProxy.getClientlisttableAsync(50, 0, string.Empty, "FIBSACCT", lcMainString, string.Empty, "Oracle");
                                }
                                else if (FormType == Model.FormTypeName.StockWise || FormType == Model.FormTypeName.ExchangeWise) {
                                    // Stock-wise filters the cash and FO settlement fragments on
                                    // Company.Oowncode and asks for list kind 3. Exchange-wise
                                    // uses the ex-prefixed aliases with Ldfibs.Oowncode and list
                                    // kind 2.
                                    if (FormType == Model.FormTypeName.StockWise) {

                                        objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda") + " and Company.Oowncode='" + ctxtAccCode.Text.Replace("'", "''") + "'";
                                        objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("fosauda") + " and Company.Oowncode='" + ctxtAccCode.Text.Replace("'", "''") + "'";
                                        objNotPrfLossFilterCriteria.ClientListAngleSelection = 3;
                                    }
                                    else {
                                        objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("exSauda") + " and Ldfibs.Oowncode='" + ctxtAccCode.Text.Replace("'", "''") + "'";
                                        objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Foexsauda") + " and Ldfibs.Oowncode='" + ctxtAccCode.Text.Replace("'", "''") + "'";
                                        objNotPrfLossFilterCriteria.ClientListAngleSelection = 2;
                                    }
                                    objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                                    objQuanevo.getClientListCompleted += new EventHandler<getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);
                                    // The last argument is the async user state. "LostFocus"
                                    // reaches the completion event as its UserState, whereas
                                    // getClientList passes null.
                                    objQuanevo.getClientListAsync(objNotPrfLossFilterCriteria.ClientListAngleSelection, objNotPrfLossFilterCriteria.SortingBy, objNotPrfLossFilterCriteria.CashString, objNotPrfLossFilterCriteria.FoString, objNotPrfLossFilterCriteria.tcStartclientcode, objNotPrfLossFilterCriteria.tcEndclientcode, objNotPrfLossFilterCriteria.tcStartclientname, objNotPrfLossFilterCriteria.tcEndclientname, objNotPrfLossFilterCriteria.tcClientfilter, objNotPrfLossFilterCriteria.tnPrintbouncedContract, objNotPrfLossFilterCriteria.tnOnlyFailure, 0, default(DateTime), "LostFocus");
                                }
                            }
                        }
                        else {
                            MessageHelper.Show("Exchange / Booktype can not be left Empty.", "Invalid Data", cboExchangeBooktype);
                            return;
                        }
                    }
                }
            } catch (Exception ex) {
                // IsLoading is cleared on any exception so the screen does not stay busy, and the
                // error is logged under this method's name.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Simple Double Click Event on the grid that is open in the searchbox
        /// The grid's SelectedItem is gtabd and cast into NotionalProfitLossDerEntity
        /// The NotionalTxnPopup is created with this entity as a parameter
        /// 
        /// </summary>
        /// <param name="SelectedRecordNo"></param>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo) {
            // Demat rows have no transaction drill-down, so a double-click on them does nothing.
            if (tcOptionType != "brClientWise218" && tcOptionType != "brScripWiseD273") {

                var _objNot = (NotionalProfitLossDerEntity)mSearchBox.GridControl.SelectedItem;

                NotionalTxnPopup _objNtnTxnPopup = new NotionalTxnPopup(_objNot, objNotPrfLossFilterCriteria, objNotPrfLossFilterCriteria.FormType);
                // Tabs opened from the browse window and from F9 carry the TitleHint prefix; tabs
                // opened by a row double-click on the main grid are titled only "Client
                // Transactions".
                AddTabItem(_objNtnTxnPopup, string.Format("{0} - Client Transactions", TitleHint));

                _objNtnTxnPopup = null;
                _objNot = null;
            }
        }

        private void txtAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e) {
            try {

                CheckEnteredCode();

            } catch (Exception ex) {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void cboOutputCriteria_SelectedIndexChanged(object sender, RoutedEventArgs e) {
            // The ProductCode column is shown only at "Product Level" output. The browse grid is
            // updated only when a SearchBox exists and its columns have already been generated.
            if (objNotPrfLossFilterCriteria.OperatorCriteria == "Product Level") {
                gridNationalProfitLossDer.Columns["ProductCode"].Visible = true;

                if (mSearchBox != null && mSearchBox.GridControl.Columns.Count > 0)
                
                    mSearchBox.GridControl.Columns["ProductCode"].Visible = true;
                
                
            }
            else { gridNationalProfitLossDer.Columns["ProductCode"].Visible = false;
            if (mSearchBox != null && mSearchBox.GridControl.Columns.Count > 0)
                
                mSearchBox.GridControl.Columns["ProductCode"].Visible = false;
            
            }

        }

        /// <summary>
        /// // Row Double click to Open Client Details
        /// </summary>
        ///  
        private void dgvNationalProfitLossDer_RowDoubleClick(object sender, RowDoubleClickEventArgs e) {
            if (tcOptionType != "brClientWise218" && tcOptionType != "brScripWiseD273") {
                // A valid focused row handle is required first, so an empty grid or a focus on no
                // data row opens nothing.
                if (gridNationalProfitLossDer.IsValidRowHandle(dgvNationalProfitLossDer.FocusedRowHandle)) {
                    var _objNot = (NotionalProfitLossDerEntity)gridNationalProfitLossDer.SelectedItem;

                    NotionalTxnPopup _objNtnTxnPopup = new NotionalTxnPopup(_objNot, objNotPrfLossFilterCriteria, objNotPrfLossFilterCriteria.FormType);
                    AddTabItem(_objNtnTxnPopup, "Client Transactions");
                    _objNot = null;
                    _objNtnTxnPopup = null;
                }
            }
        }


        private void gridNationalProfitLossDer_KeyUp(object sender, KeyEventArgs e) {
            // F9 on the grid gives the same drill-down as a row double-click, handled on key
            // release.
            if (e.Key.Equals(Key.F9)) {
                if (tcOptionType != "brClientWise218" && tcOptionType != "brScripWiseD273") {
                    if (gridNationalProfitLossDer.IsValidRowHandle(dgvNationalProfitLossDer.FocusedRowHandle)) {
                        var _objNot = (NotionalProfitLossDerEntity)gridNationalProfitLossDer.SelectedItem;

                        NotionalTxnPopup _objNtnTxnPopup = new NotionalTxnPopup(_objNot, objNotPrfLossFilterCriteria, objNotPrfLossFilterCriteria.FormType);
                        AddTabItem(_objNtnTxnPopup, string.Format("{0} - Client Transactions", TitleHint));
                        _objNot = null;
                        _objNtnTxnPopup = null;
                    }
                }
            }
        }

        private void ActionControl_PagerIndexChanged(object sender, int e) {
            // The pager index is treated as a client SRNO. SetControlAccCounter selects the client
            // with that number and refreshes the data.
            SetControlAccCounter(e);
        }

        private void cboSorting1_KeyDown(object sender, KeyEventArgs e) {
            // The space bar toggles the sorting dropdown open or closed.
            if (e.Key == Key.Space)
                if (cboSorting.IsPopupOpen)
                    cboSorting.IsPopupOpen = false;
                else
                    cboSorting.IsPopupOpen = true;
        }

        private void DateSearchClick_Click(object sender, RoutedEventArgs e) {
            try {
                int l_count;

                // The settlement list is fetched again when it has never been filled, or when no
                // NM, NN or RN settlement both opens and closes on the selected date. For example,
                // an NM row whose OP_DATE and CL_DATE both equal the chosen date gives a count of
                // 1, so no reload happens. The cast assumes ItemsSource holds a
                // List<getSettlementMaster>.
                if (cboExchangeBooktype.ItemsSource != null) {
                    _ListFilled = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                    if (_ListFilled.Count > 0) {
                        l_count = _ListFilled.Where(p => p.OP_DATE.Equals(dtTransaction.DateTime.Date) && p.CL_DATE.Equals(dtTransaction.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                        if (l_count == 0)
                            CallSettlementDetails();
                    }
                }
                else
                    CallSettlementDetails();

            } catch (Exception ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e) {
            FormatComboString();
        }

        private void chkpickup_Checked(object sender, RoutedEventArgs e) {
            // Only an explicit checked or unchecked state changes the market date label; a null
            // state leaves it unchanged.
            if (chkpickup.IsChecked == false) {
                lblMktDate.IsEnabled = true;
            } else if (chkpickup.IsChecked == true) {
                lblMktDate.IsEnabled = false;
            }
        }

        private void chkIncludebf_Checked(object sender, RoutedEventArgs e) {
            // tlIncludebf mirrors the checkbox, and the checked and unchecked handlers each set
            // one value.
            objNotPrfLossFilterCriteria.tlIncludebf = true;
        }
        private void chkIncludebf_Unchecked(object sender, RoutedEventArgs e) {
            objNotPrfLossFilterCriteria.tlIncludebf = false;
        }

        public void GenIndividualPDF(ModTurnoverSC _objSpecParam, List<EmailLogGrid> _objPDFClient, clsZipFile _ClientDet, string tcClFileName, NotionalPrfLossFilterCriteria _objNotPrfLoss) {
            // Opens the Export Status tab and starts its timer before the request is sent, so
            // progress can be shown as soon as it arrives.
            AddTabItem(DuplexExpStatus, "Export Status");
            DuplexExpStatus.myFlipper.StartTimer();

            // The per-client list is kept so progress messages can update each row's Status by
            // account code.
            _EmailLogStatus = _objPDFClient;
            DuplexExpStatus.IntializeGrid(_objPDFClient); //Create a Grid for each Client

            _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
            _ReportProgressDuplexProxy.getNotionalProfitLossPDFCompleted += new EventHandler<AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_getNotionalProfitLossPDFCompleted);
            _ReportProgressDuplexProxy.getNotionalProfitLossPDFAsync(tcClFileName, _objNotPrfLoss);
            // ServiceFactory raises progress counts through a static event. The handler is removed
            // when the status view reports PDFCompleted; removal with a new delegate works because
            // delegates compare equal by target and method.
            ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
            //duplex detail event in DuplexExportStatus.xaml.cs
            DuplexExpStatus.PDFCompleted += delegate (object s1, EventArgs e1) {
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
                DuplexExpStatus.myFlipper.StopTimer();
            };
        }
        void _ReportProgressDuplexProxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e) {
            ReportStatusByre l_ReportStatusn = e.ReportStatusn;
            // Each progress message carries a serialized list of ReportStatus entries, which is
            // deserialized and applied item by item.
            List<ReportStatus> lstReportStatus = (List<ReportStatus>)Server.Deserialize(l_ReportStatusn.ClientDetails);

            foreach (ReportStatus item in lstReportStatus) {
                // Every EmailLogGrid row whose picode equals the item's AccountCode receives that
                // status, so duplicate codes are all updated. The status view is then refreshed
                // once per item.
                _EmailLogStatus.Where(x => x.picode == item.AccountCode).ToList<EmailLogGrid>().Select(Y => Y).ToList<EmailLogGrid>().ForEach(t => t.Status = item.Status);
                DuplexExpStatus.StatusUpdate(_EmailLogStatus, item.Status, "PDF File Generation Completed");
            }
        }

        private void _ReportProgressDuplexProxy_getNotionalProfitLossPDFCompleted(object sender, AsyncCompletedEventArgs e) {
            // Completion only clears the loading flag; the event's error and cancel state are not
            // examined here.
            IsLoading = false;
        }

        /// <summary>
        /// Returns the screen title and relabels the first tab according to FormType. Demat options
        /// are titled "Shares IO (Demat)" and all others "Notional Profit Loss", while the
        /// exchange-wise form always uses the notional title. For any other FormType the result is
        /// empty and the tab header is left unchanged.
        /// </summary>
        public string GetTitle() {
            _Title = string.Empty;
            if (FormType == Model.FormTypeName.ClientWise) {
                if (tcOptionType == "brClientWise218") {
                    _Title = "Shares IO (Demat)";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Client Wise";
                }
                else {
                    _Title = "Notional Profit Loss";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Client Wise";
                }
            }
            if (FormType == Model.FormTypeName.StockWise) {
                if (tcOptionType == "brScripWiseD273") {
                    _Title = "Shares IO (Demat)";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Scrip Wise";
                }
                else {
                    _Title = "Notional Profit Loss";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Scrip Wise";
                }
            }

            if (FormType == Model.FormTypeName.ExchangeWise) {
                _Title = "Notional Profit Loss";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Stock Exchange Wise";
            }
            return _Title;
        }

        public System.Windows.Controls.Control DefaultFocusableControl {
            get {
                // The demat options start focus on the start date of their range; the other
                // options start on the transaction date.
                if (tcOptionType == "brClientWise218" || tcOptionType == "brScripWiseD273")
                    return dtxtStartDate;
                else
                    return dtTransaction;
            }
        }
    }
}
