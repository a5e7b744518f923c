/*
 * Runs a report screen for client-wise delayed payment charge summaries and, from it, a journal
 * voucher export. On construction it lays out the grid columns, binds the shortcut list, wires the
 * toolbar callbacks and limits the date pickers to the range from the financial-year start to
 * today, then asks the MIS service for the exchange list. Refresh validates the filters and calls
 * the main report service asynchronously; the completion handler binds the rows and stores the zip
 * and CSV names that later drive the CSV download and the voucher export. Export loads series,
 * exchange, narration and account lists into a dialog, and Ok validates the series against the
 * voucher date before requesting the voucher zip. Every asynchronous call subscribes its
 * completion handler just before the call, and each handler unsubscribes itself, so repeated
 * clicks on fresh clients do not stack handlers.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Linq;
using AppControls;
using Model;

using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using FenraTo.AddonProxy;
using FenraTo.Common;
using System.ComponentModel;
using System.IO;
using FenraTo.LDErrorWriter;
using System.Reflection;
using System.Diagnostics;

using TalteTra;

namespace FenraTo.MainReport.DelayedPaymentCharges
{
    /// <summary>
    /// Interaction logic for ClientWiseDPCSummary.xaml
    /// </summary>
    public partial class ClientWiseDPCSummary : BaseControl, IBaseControl
    {
        /// <summary>
        /// Addon service client, replaced on every history log and on the offset-details request;
        /// the field holds only the most recently created client, which is the one Dispose aborts.
        /// </summary>
        AddonServiceClient mClient = null;
        /// <summary>
        /// Main reports client for report rows, the client list and the voucher request.
        /// RefreshClick, ExportClick and OkClick each create a new one, and completion handlers
        /// unsubscribe from whatever instance the field holds when they run.
        /// </summary>
        MainReportsServiceClient _mClient = null;
        /// <summary>
        /// MIS reports client, used for the exchange fill on load and for the CSV download.
        /// </summary>
        MISReportsServiceClient loWebSrv = null;

        /// <summary>
        /// Standalone combo editor whose popup AllLook_KeyDown toggles; Dispose clears its bindings
        /// before dropping it.
        /// </summary>
        DevExpress.Xpf.Editors.ComboBoxEdit objLookup = new DevExpress.Xpf.Editors.ComboBoxEdit();

        /// <summary>
        /// Window that hosts wndJvExport. It is rebuilt each time offset details arrive and is
        /// closed once the voucher result has been handled.
        /// </summary>
        private BaseDXWindow dxExport = null;

        /// <summary>
        /// Helper that turns the pipe-separated column specs below into grid columns; Dispose
        /// clears its grid through it.
        /// </summary>
        private SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Holds the most recent save dialog so that Dispose can clear its settings.
        /// </summary>
        SaveFileDialog objSFD = null;
        
        /// <summary>
        /// Zip name from the last successful report result, sent as CFileName in the voucher
        /// request, so Ok exports against the report currently shown.
        /// </summary>
        string vFileName = string.Empty;
        /// <summary>
        /// CSV name from the last successful report result; ExportToCSV refuses to run while it is
        /// empty.
        /// </summary>
        string CsvFileName = string.Empty;
        /// <summary>
        /// These six strings are parallel pipe-separated lists; entry i in each one describes the
        /// same grid column.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Comma-joined codes of the selected exchanges, rebuilt from empty on every refresh.
        /// </summary>
        string tcExchangecode = string.Empty;
        /// <summary>
        /// Scratch values that Criteria_Check fills to compare the chosen series with the voucher
        /// date.
        /// </summary>
        string cSeriesType = string.Empty, cSeriesMonth = string.Empty, Month = string.Empty, cSeriesDate = string.Empty, Date = string.Empty;
        string lcFileName = string.Empty, sRepHdr = string.Empty, lcFieldname = string.Empty, lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        string lcMenuName = string.Empty;

        List<Model.getSeriesmaster> Series = null;
        /// <summary>
        /// Narration rows used to look up the four narration lines for the code chosen in
        /// ccboNarrationcode.
        /// </summary>
        List<Model.getNarrationmaster> _Narration = null;
        /// <summary>
        /// Shortcut rows passed to ShortcutKeyInfo; each ShortCutBind call replaces the list.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Client rows bound to the credit account combo, whose OOWNCODE becomes cInterestAcc in
        /// the voucher request.
        /// </summary>
        List<getClientlisttable> _lolistTable = null;
        /// <summary>
        /// Decoded container list shared by both fill handlers. The exchange fill reads index 1,
        /// and the offset fill reads indexes 0, 1 and 3.
        /// </summary>
        List<ListContainer> mContainer = null;
        /// <summary>
        /// Report rows bound to grClDPCSumm; replaced with a new list each time a refresh
        /// completes.
        /// </summary>
        List<ClientWiseDPCSummarySC> mClientWiseDPCSummary = null;
        /// <summary>
        /// Narration item last picked in ccboNarrationcode, together with its matching _Narration
        /// row below.
        /// </summary>
        getNarrationmaster ccbonarratonselecteditem = null;
        getNarrationmaster mboj = null;

        /// <summary>
        /// InitializeComponent has to run first, because every later step touches named controls.
        /// Any exception is only logged, which leaves the control partly set up.
        /// </summary>
        public ClientWiseDPCSummary()
        {
            try
            {
                InitializeComponent();

                this._CurrActionControl = navCrud;
                GridColumnGenerator();
                // Together with the next call this binds the shortcut list twice; each call builds
                // a fresh three-entry list.
                RolesFlipInitalized();
                ShortCutBind();
                ButtonFuncCall();
                // Refresh and Export start enabled and Excel starts disabled; Excel turns on only
                // after a refresh returns rows.
                BtnEnableDisable(true, false, true);
                // Defaults the From date to the first day of the current month; on the 17th of a
                // month it shows the 1st of that month. Both pickers accept dates from the
                // financial-year start to today.
                dtpfromDate.EditValue = new DateTime(DateTime.Now.Year, DateTime.Now.Month, 1);
                dtpfromDate.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
                dtpfromDate.MaxValue = DateTime.Today;

                dtpToDate.EditValue = DateTime.Today;
                dtpToDate.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
                dtpToDate.MaxValue = DateTime.Today;

                // The voucher date in the export dialog defaults to today and is held to the same
                // range; Criteria_Check compares it with the selected series.
                dtxtVoucherDate.EditValue = DateTime.Today;
                dtxtVoucherDate.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
                dtxtVoucherDate.MaxValue = DateTime.Today;
               
                // Started last so the exchange combo is filled asynchronously once the controls it
                // binds to are ready.
                FillDetails();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only calls ShortCutBind; the constructor calls ShortCutBind again directly afterwards.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
           
        }
        

        #region Added

        /// <summary>
        /// Builds three shortcut rows, Alt+R, Alt+X and Alt+T, matching the three toolbar actions
        /// wired in ButtonFuncCall. Only the first row sets STr4, to the screen key.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data",STr4="CLIENTWISEDPCSUMMARY" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Export to Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion

        /// <summary>
        /// Each lambda returns true whatever happens in the action it runs. The Excel button of
        /// navCrud runs ExportToCSV, which downloads the server-built CSV zip; Ok and Info are on
        /// the second toolbar.
        /// </summary>
        private void ButtonFuncCall()
        {
            
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExportToCSV(); return true; };
            navCrud.ExportFunc = () => { ExportClick(); return true; };

            navCrud1.OkFunc = () => { OkClick(); return true; };
            navCrud1.InfoFunc = () => { InfoClick(); return true; };


        }

        /// <summary>
        /// The argument order is Refresh, Excel, Export, matching the three buttons navCrud exposes
        /// here.
        /// </summary>
        private void BtnEnableDisable(bool Refresh, bool Excel, bool Export)
        {
            
            navCrud.EnableButton(ButtonType.Refresh, Refresh);
            navCrud.EnableButton(ButtonType.ExcelExport, Excel);
            navCrud.EnableButton(ButtonType.Export, Export);

        }


        /// <summary>
        /// Each spec holds 20 entries. Entry 3, for example, is header "Normal DPC (A)", field
        /// NNORMALDPC, width 100, type N, visible Y, summary Y. Entries 3 to 13 are the numeric
        /// columns and the only ones with a summary.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                lcFieldHeader = string.Empty;
                lcFieldName = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;
                // Columns are cleared so the grid is empty before Generate receives the specs.
                grClDPCSumm.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = "Branch|Client Code|Normal DPC (A)|Normal DPC Rate|Span DPC (B)|Span DPC Rate|Total DPC (C=A+B)|Brokerage of the Month (D)|Capital Employed|Avg Span Utilization|Total Capital Employed|Total Revenue (A+D)|ROCE %|Category|Branch Type|" +
                                "Branch Name|Region Code|Region Name|Zone Code|Zone Name";
                lcFieldName = "CBRANCHCODE|CCLIENTCODE|NNORMALDPC|NDPCINTRATE|NSPANDPC|NSPANDPCRATE|NTOTALINT|NBROKERAGE|NCAPITALEMP"
                            +"|NSPANUTILIZED|NTOTALCAPEMP|NTOTALREVENUE|NROCE|CCATEGORY|CBRANCHTYPE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME";
                lnColumnWidth = "75|90|100|100|100|100|100|100|100|100|100|100|100|100|100|150|80|150|80|150";
                lcDataType = "C|C|N|N|N|N|N|N|N|N|N|N|N|C|C|C|C|C|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N";

                
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grClDPCSumm, "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region FillDetails

        /// <summary>
        /// IsLoading is set true here and cleared by the completion handler. The handler is
        /// attached before the call so the completion cannot be missed.
        /// </summary>
        private void FillDetails()
        {
            IsLoading = true;
            loWebSrv = ServiceFactory.CreateMISReportsClient();
            loWebSrv.SpanIntCalFillDetailsCompleted += new EventHandler<SpanIntCalFillDetailsCompletedEventArgs>(loWebSrv_SpanIntCalFillDetailsCompleted);
            loWebSrv.SpanIntCalFillDetailsAsync("brdelaypay2100");
        }

        #endregion

        #region ButtonFunctions

        /// <summary>
        /// Checks run in order: both dates present, From date not in the future, From not after To,
        /// charge threshold not negative, at least one exchange. The first failure shows a message
        /// and returns without calling the service.
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                // The grid is cleared up front, so a refresh that fails validation leaves it
                // empty.
                grClDPCSumm.ItemsSource = null;
                int lnDPCCharges = 0;

                if (dtpfromDate.DisplayText == "")
                { MessageHelper.Show("From date can not be left Empty", "Transaction Date problem"); return; }
                if (dtpToDate.DisplayText == "")
                { MessageHelper.Show("To date can not be left Empty", "Transaction Date problem"); return; }
                // TimeSpan.Days truncates, so this rejects only a From date that is at least 24
                // hours past the current moment.
                if ((dtpfromDate.DateTime - DateTime.Now).Days > 0)
                { ErrorWindow.Result ew = MessageHelper.Show("From date can not be greater than Today's date", "Transaction Date problem"); return; }

                // Compare is positive only when From is later than To, so equal dates are accepted
                // as a one-day range.
                int lnMonth = DateTime.Compare(dtpfromDate.DateTime, dtpToDate.DateTime);
                if (lnMonth > 0)
                {
                    ErrorWindow.Result ew = MessageHelper.Show("Start date has to be Less than End Date", "Transaction Date problem");
                    return;
                }
                // An empty threshold means 0. Text such as "250" gives 250 and "-5" is rejected;
                // text that is not a whole number makes Convert.ToInt32 throw, and the catch below
                // only logs it.
                if (ntxtIntAbove.DisplayText != "")
                {
                    lnDPCCharges = Convert.ToInt32(ntxtIntAbove.Text);
                    if (lnDPCCharges < 0)
                    {
                        MessageHelper.Show("Charges Above should not be Less than Zero");
                        return;
                    }
                }
                else
                {
                    lnDPCCharges = 0;
                }

                // Checkbox states are sent to the service as 1 or 0 integers; a null IsChecked
                // counts as 0.
                int lnMarginFundedSec = chkCreditInterest.IsChecked == true ? 1 : 0;
                int lnExclFOCont = chkExclFO.IsChecked == true ? 1 : 0;
                int lnSetOffAllowed = chkSetOff.IsChecked == true ? 1 : 0;
                tcExchangecode = string.Empty;
                int lnWithMarPos = chkInclMar.IsChecked == true ? 1 : 0;
                if (ccboExchange.SelectedItems.Count == 0)
                { MessageHelper.Show("Please Select Exchange to Retrieve Data"); return; }

                System.Collections.IList objs = ccboExchange.SelectedItems;
                if (objs != null)
                {
                    // With codes X1 and X2 selected the loop builds "X1,X2,", and Substring drops
                    // the last comma to give "X1,X2". The count check above guarantees the string
                    // is not empty when it is trimmed.
                    for (int il = 0; il <= objs.Count - 1; il++)
                    {
                        Model.getExchangemaster objExchange = (Model.getExchangemaster)objs[il];
                        tcExchangecode += objExchange.CODE + ",";
                    }
                    tcExchangecode = tcExchangecode.Substring(0, tcExchangecode.Length - 1);
                }
                

                // The level sent is always 0.
                int lcLevel = 0;
                // After Helper.year4Dig the display text must be in dd/MM/yyyy form, or ParseExact
                // throws into the catch.
                DateTime ldFromDate = DateTime.ParseExact(Helper.year4Dig(dtpfromDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime ldToDate = DateTime.ParseExact(Helper.year4Dig(dtpToDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // The buttons and filters are locked while the request runs; the completion
                // handler unlocks them whatever the outcome.
                BtnEnableDisable(false, false, false);                
                EnableDisable(false);

                this.Cursor = Cursors.Wait;
                myFlipper.StartTimer();

                IsLoading = true;

                // A new client is created for each refresh, and the handler is attached to it
                // before the call.
                _mClient = ServiceFactory.CreateMainReportsClient();
                _mClient.ClientWiseDPCDetailsCompleted += new EventHandler<ClientWiseDPCDetailsCompletedEventArgs>(_mClient_ClientWiseDPCDetailsCompleted);
                _mClient.ClientWiseDPCDetailsAsync(ldFromDate, ldToDate, lcLevel, lnMarginFundedSec, lnExclFOCont, lnSetOffAllowed, tcExchangecode, lnWithMarPos, lnDPCCharges);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Needs rows in the grid. It logs the action, then starts two independent requests. The
        /// client list fills the credit account combo, and the offset details fill the other lists
        /// and open the dialog, so either one can finish first.
        /// </summary>
        private void ExportClick()
        {          
            if (grClDPCSumm.VisibleRowCount > 0)
            {
                mClient = ServiceFactory.CreateAddonServiceClient();
                lcMenuName = "Delayed Payment Charges - Client Wise DPC Summary - Export Click";
                mClient.OptionHistoryAsync("PersonalAddonII", lcMenuName, 2100);

                IsLoading = true;
                _mClient = ServiceFactory.CreateMainReportsClient();
                _mClient.getClientListCompleted += new EventHandler<getClientListCompletedEventArgs>(_mClient_getClientListCompleted);
                _mClient.getClientListAsync();

                // mClient is replaced here, so from now on the field refers to the offset-details
                // client.
                mClient = ServiceFactory.CreateAddonServiceClient();
                mClient.GetOffSetDetailsCompleted += new EventHandler<GetOffSetDetailsCompletedEventArgs>(mClient_GetOffSetDetailsCompleted);
                mClient.GetOffSetDetailsAsync("");
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded");
            }
        }

        /// <summary>
        /// The action is logged on every Ok, but the voucher request is sent only when
        /// Criteria_Check passes. Its handler is attached only in that case, so a failed check
        /// leaves the new _mClient without one.
        /// </summary>
        private void OkClick()
        {
            mClient = ServiceFactory.CreateAddonServiceClient();
            lcMenuName = "Delayed Payment Charges - Client Wise DPC Summary - Ok Click";
            mClient.OptionHistoryCompleted  += new EventHandler<AsyncCompletedEventArgs >(mClient_OptionHistoryCompleted);
            mClient.OptionHistoryAsync ("PersonalAddonII", lcMenuName, 2100);

            _mClient = ServiceFactory.CreateMainReportsClient();
            
            bool lbVoucherCheck = Criteria_Check();

            if (lbVoucherCheck == true)
            {
                // Series number and code come from the chosen series, the exchange comes from
                // cboExchange, and the account comes from the chosen client row. vFileName ties
                // the request to the last report result.
                JvImportparam poJl = new JvImportparam
                {
                    CFileName = vFileName,
                    cVoucherNumber = ((getSeriesmaster)ccboSeries.SelectedItem).LASTSERIESNO,
                    cSeriesCode = ((getSeriesmaster)ccboSeries.SelectedItem).SERIESCODE,
                    cExchCode = ((getExchangemaster)cboExchange.SelectedItem).CODE,
                    dVoucherDate = Convert.ToDateTime(dtxtVoucherDate.EditValue),
                    cNarration1 = ctxtNarrat1.Text,
                    cNarration2 = ctxtNarrat2.Text,
                    cNarration3 = ctxtNarrat3.Text,
                    cNarration4 = ctxtNarrat4.Text,
                    cInterestAcc = ((getClientlisttable)cboCrAccount.SelectedItem).OOWNCODE,
                };
                IsLoading = true;
                _mClient.JvParamListCompleted += new EventHandler<JvParamListCompletedEventArgs>(_mClient_JvParamListCompleted);
                _mClient.JvParamListAsync(poJl);
            }
        }

        #endregion ButtonFunctions

        #region EnableDisable

        /// <summary>
        /// Toggles only the selection filters used by RefreshClick; the export dialog's controls
        /// are not affected.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            ccboExchange.IsEnabled = p_Opt;
            dtpfromDate.IsEnabled = p_Opt;
            dtpToDate.IsEnabled = p_Opt;
            chkCreditInterest.IsEnabled = p_Opt;
            chkExclFO.IsEnabled = p_Opt;
            chkInclMar.IsEnabled = p_Opt;
            chkSetOff.IsEnabled = p_Opt;
            ntxtIntAbove.IsEnabled = p_Opt;
        }

        #endregion EnableDisable

        #region mClient_OptionHistoryCompleted
        /// <summary>
        /// Only detaches itself from whichever client mClient refers to when the history call
        /// completes.
        /// </summary>
        void mClient_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mClient.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mClient_OptionHistoryCompleted );
        }
        #endregion






        #region _mClient_getClientListCompleted
        /// <summary>
        /// The list is reset before decoding, so a failed decode binds nothing. On success the
        /// combo shows and returns OOWNCODE, and the first client is preselected.
        /// </summary>
        void _mClient_getClientListCompleted(object sender, getClientListCompletedEventArgs e)
        {
            _lolistTable = null;
            _mClient.getClientListCompleted -= new EventHandler<getClientListCompletedEventArgs>(_mClient_getClientListCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _lolistTable))
            {
                if (_lolistTable != null)
                {
                    cboCrAccount.ItemsSource = _lolistTable;
                    cboCrAccount.DisplayMember = "OOWNCODE";
                    cboCrAccount.ValueMember = "OOWNCODE";
                    cboCrAccount.SelectedIndex = 0;
                }
            }

        }
        #endregion


        #region loWebSrv_SpanIntCalFillDetailsCompleted
        /// <summary>
        /// IsLoading is cleared whether or not the call succeeded. The first RoleButton flag, when
        /// present, decides whether Refresh stays enabled.
        /// </summary>
        void loWebSrv_SpanIntCalFillDetailsCompleted(object sender, SpanIntCalFillDetailsCompletedEventArgs e)
        {
            loWebSrv.SpanIntCalFillDetailsCompleted -= new EventHandler<SpanIntCalFillDetailsCompletedEventArgs>(loWebSrv_SpanIntCalFillDetailsCompleted);
            try
            {
                IsLoading = false;
                mContainer = null;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    if (e.RoleButton != null && e.RoleButton.Count > 0)
                        navCrud.EnableButton(ButtonType.Refresh, Convert.ToBoolean(e.RoleButton[0]));
                    // Container index 1 holds the exchange list. All exchanges are selected so
                    // that Refresh passes its exchange check without the user picking any; a
                    // missing index throws into the catch.
                    ccboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mContainer[1].ListItem);
                    ccboExchange.DisplayMember = "CODE";
                    ccboExchange.ValueMember = "CODE";
                    ccboExchange.SelectAllItems();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region mClient_GetOffSetDetailsCompleted

        /// <summary>
        /// Runs only when the call reported no error; otherwise the error is shown and no dialog
        /// opens.
        /// </summary>
        void mClient_GetOffSetDetailsCompleted(object sender, GetOffSetDetailsCompletedEventArgs e)
        {
            mClient.GetOffSetDetailsCompleted -= new EventHandler<GetOffSetDetailsCompletedEventArgs>(mClient_GetOffSetDetailsCompleted);
            try
            {
                if (e.Error == null)
                {
                    IsLoading = false;
                    mContainer = null;


                    if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
                    {
                        // Containers 0, 1 and 3 hold the series, exchange and narration lists. The
                        // narration list is decoded twice, once for the combo and once as the
                        // lookup copy in _Narration.
                        ccboSeries.ItemsSource = DeCompressor.Execute <List<getSeriesmaster>> (mContainer[0].ListItem );
                        cboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mContainer[1].ListItem);
                        ccboNarrationcode.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(mContainer[3].ListItem);
                        _Narration = DeCompressor.Execute<List<getNarrationmaster>>(mContainer[3].ListItem);
                        


                    }
                    // These bindings and first-item selections run even when decoding failed.
                    // Dispose detaches ccboNarrationcode_SelectedIndexChanged from the narration
                    // combo; that handler copies the chosen code's narration lines into the four
                    // text boxes.
                    ccboSeries.ValueMember = "SERIESCODE";
                    ccboSeries.DisplayMember = "SERIESCODE";
                    ccboSeries.SelectedIndex = 0;
                    cboExchange.SelectedIndex = 0;


                    ccboNarrationcode.ValueMember = "CODE";
                    ccboNarrationcode.DisplayMember = "CODE";
                    ccboNarrationcode.SelectedIndex = 0;


                    // The old window's content is cleared because a WPF element can have only one
                    // logical parent, and wndJvExport is then placed in a new window. ShowDialog
                    // blocks until that window is closed.
                    if (dxExport != null)
                        dxExport.Content = null;
                    dxExport = new BaseDXWindow();
                    dxExport.Content = wndJvExport;
                    dxExport.ShowDialog();

                }
                else
                {
                    MessageHelper.Show(e.Error);
                    return;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region _mClient_JvParamListCompleted
        /// <summary>
        /// A result whose first two characters are "99" leads to the save prompt. Otherwise a
        /// non-null result string is shown as the message, and a null result shows a generic error.
        /// </summary>
        void _mClient_JvParamListCompleted(object sender, JvParamListCompletedEventArgs e)
        {

            _mClient.JvParamListCompleted -= new EventHandler<JvParamListCompletedEventArgs>(_mClient_JvParamListCompleted);
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) && e.Result.Substring(0, 2) == "99")
                {
                    var loRes = MessageHelper.Show("Do you want to Save", "Journal Voucher Charges",MsgBoxBtnType.YesNo,"Save");

                    if (loRes == ErrorWindow.Result.Yes)
                    {
                        // The returned ZipStream is written to the chosen file. The Open button
                        // then unzips and opens that file.
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.zip";
                        objSFD.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                        objSFD.DefaultFileName = e.SaveFile.ZipName + ".zip";
                        objSFD.FilterIndex = 1;
                        if (objSFD.ShowDialog() == true)
                        {
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(e.SaveFile.ZipStream);
                            writer.Close();
                            var loMsg = MessageHelper.Show("File Downloaded Successfully", "Download Completed", MsgBoxBtnType.Open);
                            if (loMsg == ErrorWindow.Result.Open)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                        // The export window closes whether the user saved, cancelled the file
                        // dialog or declined to save.
                        dxExport.Close();
                    }
                    else
                    {
                        dxExport.Close();
                    }
                }
                else if (e.Result != null)
                    MessageHelper.Show(e.Result);
                else
                    MessageHelper.Show("Error in Jv Export");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion
       
        #region _mClient_ClientWiseDPCDetailsCompleted
        /// <summary>
        /// The buttons and filters are restored before the result is checked, so they come back
        /// even when the call failed. The rows, both file names, the Excel button and the collapsed
        /// selection panel are set only after a successful decode.
        /// </summary>
        void _mClient_ClientWiseDPCDetailsCompleted(object sender, ClientWiseDPCDetailsCompletedEventArgs e)
        {
            try
            {
                _mClient.ClientWiseDPCDetailsCompleted -= new EventHandler<ClientWiseDPCDetailsCompletedEventArgs>(_mClient_ClientWiseDPCDetailsCompleted);
                // Starts as an empty list, so the grid is never bound to a stale list when
                // decoding fails.
                mClientWiseDPCSummary = new List<ClientWiseDPCSummarySC>();

                myFlipper.StopTimer();
                BtnEnableDisable(true, false, true);
                EnableDisable(true);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out mClientWiseDPCSummary))
                    {
                        // Stores the names that OkClick (vFileName) and ExportToCSV (CsvFileName)
                        // rely on later.
                        vFileName = e.Result.ZipName;
                        CsvFileName = e.CsvFileName;
                        grClDPCSumm.ItemsSource = mClientWiseDPCSummary;
                        BtnEnableDisable(true, true, true);
                        grpSelection.IsCollapsed = true;
                    }
                }
                this.Cursor = Cursors.Arrow;
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region loWebSrv_SpaninterestcalculationCSVCompleted

        /// <summary>
        /// The download happens only after the user confirms. The lambda captures e, so the result
        /// is still available when WorkDone fires after Show returns.
        /// </summary>
        void loWebSrv_SpaninterestcalculationCSVCompleted(object sender, SpaninterestcalculationCSVCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.SpaninterestcalculationCSVCompleted -= new EventHandler<SpaninterestcalculationCSVCompletedEventArgs>(loWebSrv_SpaninterestcalculationCSVCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                    ConfirmationWindow cw = new ConfirmationWindow("Would you Wish To Download the Csv file ?", "Confirmation Window");
                    cw.WorkDone += (paraFlag) =>
                    {
                        if (paraFlag == true)
                        {
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.Zip";
                            objSFD.Filter = "All files (*.Zip)|*.Zip";
                            // The server name is turned into a zip name; "report.csv" becomes
                            // "report.zip".
                            lcFileName = e.Result.ZipName;
                            lcFileName = lcFileName.Replace(".csv", ".zip");
                            objSFD.DefaultFileName = lcFileName;
                            if (objSFD.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                                writer.Write(e.Result.ZipStream);
                                writer.Close();
                                var loMsg= MessageHelper.Show("Csv file Downloaded Successfully", "Message", MsgBoxBtnType.Open);
                                if (loMsg == ErrorWindow.Result.Open)
                                    DeCompressor.UnZipFileOpen(objSFD.FileName);
                            }
                        }
                    };
                    cw.Show();
            }
        }
        #endregion loWebSrv_SpaninterestcalculationCSVCompleted
        

        #region InfoClick

        /// <summary>
        /// Wired to navCrud1's Info button in ButtonFuncCall.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion


        #region  Lookup_KeyDown
        /// <summary>
        /// Space only opens the exchange popup; it never closes it, unlike the toggling handlers
        /// below.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboExchange.ShowPopup();
            }
        }
        /// <summary>
        /// Toggles the popup of the objLookup field, not of the control that raised the event;
        /// Dispose detaches this handler from cboExchange.
        /// </summary>
        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (objLookup.IsPopupOpen)
                {
                    objLookup.ClosePopup();
                }
                else
                {
                    objLookup.ShowPopup();
                }
            }
        }

        #endregion

        #region ccboNarrationcode_SelectedIndexChanged
        /// <summary>
        /// Index -1 means nothing is selected, so nothing is copied. Otherwise the first _Narration
        /// row with the same CODE supplies the four narration lines.
        /// </summary>
        private void ccboNarrationcode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboNarrationcode.SelectedIndex != -1)
            {
                ccbonarratonselecteditem = (getNarrationmaster)ccboNarrationcode.SelectedItem;
                mboj = new getNarrationmaster();
                mboj = _Narration.Where(x => x.CODE == ccbonarratonselecteditem.CODE).FirstOrDefault();
                ctxtNarrat1.Text = mboj.NARRATION1;
                ctxtNarrat2.Text = mboj.NARRATION2;
                ctxtNarrat3.Text = mboj.NARRATION3;
                ctxtNarrat4.Text = mboj.NARRATION4;

            }
        }
        #endregion

        #region LookUp Narration Code
        /// <summary>
        /// Space opens the narration popup when it is closed and closes it when it is open.
        /// </summary>
        private void ccboNarrationcode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboNarrationcode.IsPopupOpen)
                {
                    ccboNarrationcode.ClosePopup();
                }
                else
                {
                    ccboNarrationcode.ShowPopup();
                }
            }
        }

        #region ccboSeries_KeyDown
        /// <summary>
        /// Same Space toggle, for the voucher series popup.
        /// </summary>
        private void ccboSeries_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboSeries.IsPopupOpen)
                {
                    ccboSeries.ClosePopup();
                }
                else
                {
                    ccboSeries.ShowPopup();
                }
            }
        }
        #endregion
        

        #endregion

        /// <summary>
        /// A Monthly series passes only when SERIESMONTH equals the voucher month as two digits; a
        /// voucher date of 05/03 gives "03", so a stored "3" would not match. A Daily series needs
        /// the same date, and any other series type passes.
        /// </summary>
        private bool Criteria_Check()
        {

            cSeriesType = ((getSeriesmaster)ccboSeries.SelectedItem).SERIESTYPE;
            cSeriesMonth = ((getSeriesmaster)ccboSeries.SelectedItem).SERIESMONTH;
            Month = dtxtVoucherDate.DateTime.ToString("MM");
            DateTime? cSeries = ((getSeriesmaster)ccboSeries.SelectedItem).SERIESDATE;
            // The series date becomes dd/MM/yyyy text and is then compared with a dd/MM/yyyy
            // string. A null series date gives an empty string and never matches.
            cSeriesDate = cSeries.HasValue ? cSeries.Value.ToString("dd/MM/yyyy") : string.Empty;
            // Both dates use the same custom format, and "/" in a format string is the culture's
            // date separator, so the comparison stays consistent under any culture.
            Date = dtxtVoucherDate.DateTime.ToString("dd/MM/yyyy");

            if (cSeriesType == "Monthly")
            {
                if (cSeriesMonth != Month)
                {
                    MessageHelper.Show("Series not available for the month selected", "Series Selection Problem", MsgBoxBtnType.Ok, "Alert");
                    return false;
                }
                else
                    return true;
            }
            else if (cSeriesType == "Daily")
            {
                if (cSeriesDate != Date)
                {
                    MessageHelper.Show("Series not available for the Series date selected", "Series Selection Problem", MsgBoxBtnType.Ok, "Alert");
                    return false;
                }
                else
                    return true;
            }
            else
                return true;
        }

        /// <summary>
        /// Needs both grid rows and a CSV name from the last refresh. The download itself arrives
        /// in loWebSrv_SpaninterestcalculationCSVCompleted, which clears IsLoading.
        /// </summary>
        private void ExportToCSV()
        {
            if (grClDPCSumm.VisibleRowCount > 0 && CsvFileName != string.Empty)
            {
                mClient = ServiceFactory.CreateAddonServiceClient();
                lcMenuName = "Delayed Payment Charges - Client Wise DPC Summary - Export to CSV Click";
                mClient.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mClient_OptionHistoryCompleted);
                mClient.OptionHistoryAsync ("PersonalAddonII", lcMenuName, 2100);

                loWebSrv = ServiceFactory.CreateMISReportsClient();
                loWebSrv.SpaninterestcalculationCSVCompleted += new EventHandler<SpaninterestcalculationCSVCompletedEventArgs>(loWebSrv_SpaninterestcalculationCSVCompleted);
                loWebSrv.SpaninterestcalculationCSVAsync(CsvFileName);


                IsLoading = true;                    
            }
            else
            {
                MessageHelper.Show("Data does not Exist");
            }
        }

        /// <summary>
        /// Builds the sheet locally from the grid. The header is a pipe-separated string such as
        /// "Client Wise DPC Summary: &lt;year&gt;|Run Date : &lt;today&gt;|Dates :&lt;start&gt;  To
        /// :&lt;end&gt;|", and DateTime.Today adds a midnight time in the current culture's format.
        /// </summary>
        private void ExportToExcel()
        {
            try
            {
                if (grClDPCSumm.VisibleRowCount > 0)
                {

                    mClient = ServiceFactory.CreateAddonServiceClient();
                    lcMenuName = "Delayed Payment Charges - Client Wise DPC Summary - Excel Click";
                    mClient.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mClient_OptionHistoryCompleted);
                    mClient.OptionHistoryAsync ("PersonalAddonII", lcMenuName, 2100);
                    this.Cursor = Cursors.Wait;

                    sRepHdr = "Client Wise DPC Summary: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|";

                    lcFieldname = "CCLIENTCODE";
                    lcColorStyle = "Cyan";

                    // Passes CCLIENTCODE and Cyan as the field and color arguments. Any non-blank
                    // string that comes back is shown to the user.
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grClDPCSumm, "clDPCSumm.csv", "DPCSUM", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Excel");
                    }

                    // Runs only on the normal path; an exception goes straight to the catch.
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("Data has not been Downloaded. Please click on Refresh Button");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public string GetTitle()
        {
            return "Client Wise DPC Summary";
        }

        /// <summary>
        /// Focus starts on the exchange combo, the one filter RefreshClick insists on.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ccboExchange; }
        }

        /// <summary>
        /// Aborts the clients and detaches their handlers first, so no completion handler runs
        /// through these clients after the controls below are set to null. Then it detaches key
        /// handlers, clears the lists, and clears and releases the named controls.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetOffSetDetailsCompleted -= new EventHandler<GetOffSetDetailsCompletedEventArgs>(mClient_GetOffSetDetailsCompleted);
                mClient.OptionHistoryCompleted  -= new EventHandler<AsyncCompletedEventArgs >(mClient_OptionHistoryCompleted);
                mClient = null;
            }
            if (_mClient != null)
            {
                _mClient.Abort();
                _mClient.JvParamListCompleted -= new EventHandler<JvParamListCompletedEventArgs>(_mClient_JvParamListCompleted);
                _mClient.ClientWiseDPCDetailsCompleted -= new EventHandler<ClientWiseDPCDetailsCompletedEventArgs>(_mClient_ClientWiseDPCDetailsCompleted);
                _mClient.getClientListCompleted -= new EventHandler<getClientListCompletedEventArgs>(_mClient_getClientListCompleted);
                _mClient = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.SpanIntCalFillDetailsCompleted -= new EventHandler<SpanIntCalFillDetailsCompletedEventArgs>(loWebSrv_SpanIntCalFillDetailsCompleted);
                loWebSrv.SpaninterestcalculationCSVCompleted -= new EventHandler<SpaninterestcalculationCSVCompletedEventArgs>(loWebSrv_SpaninterestcalculationCSVCompleted);
                loWebSrv = null;
            }


            // Removes the key and selection handlers from the combos before those combos are
            // released below.
            ccboExchange.KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
            ccboNarrationcode.SelectedIndexChanged  -= new RoutedEventHandler(ccboNarrationcode_SelectedIndexChanged);
            ccboNarrationcode.KeyDown  -= new KeyEventHandler(ccboNarrationcode_KeyDown );
            ccboSeries.KeyDown  -= new KeyEventHandler(ccboSeries_KeyDown );
            cboExchange.KeyDown  -= new KeyEventHandler(AllLook_KeyDown );

            // Lists are cleared before their references are dropped, so any other holder of the
            // same list instance also sees it empty.
            if (Series != null)
                Series.Clear();
            Series = null;

            if (_Narration != null)
                _Narration.Clear();
            _Narration = null;
            
            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            
            if (_lolistTable != null)
                _lolistTable.Clear();
            _lolistTable = null;
            

            if (mContainer != null)
                mContainer.Clear();
            mContainer = null;

            if (mClientWiseDPCSummary != null)
                mClientWiseDPCSummary.Clear();
            mClientWiseDPCSummary = null;

            // Both narration objects are disposed rather than only cleared, since
            // getNarrationmaster exposes Dispose.
            if (ccbonarratonselecteditem != null)
                ccbonarratonselecteditem.Dispose();
            ccbonarratonselecteditem = null;

            if (mboj != null)
                mboj.Dispose();
            mboj = null;

            if (objLookup != null)
            {
                objLookup.DataContext = null;
                objLookup.ItemsSource = null;
                objLookup.DisplayMember = null;
                objLookup.ValueMember = null;
            }
            objLookup = null;



         


            // The generated columns and their source are cleared through the helper's GridControl
            // before the helper is dropped.
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate = null;
            vFileName = null;
            CsvFileName = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible  = null;
            lcColumnSummary = null;
            tcExchangecode = null;
            cSeriesType = null;
            cSeriesMonth = null;
            Month = null;
            cSeriesDate = null;
            Date = null;
            lcFileName = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            lcMenuName = null;

            // Detaching the window content releases wndJvExport from the dialog before the window
            // reference is dropped.
            if (dxExport != null)
                dxExport.Content = null;

            dxExport = null;
            if (objSFD != null)
            {
                objSFD.DefaultExt = null;
                objSFD.Filter = null;
                objSFD.DefaultFileName = null;
            }
            objSFD = null;
            // From here on, each element's children or properties are cleared before its field is
            // set to null; reversing any pair would throw NullReferenceException.
            lytGrpBal.Children.Clear ();
            lytGrpBal = null;
            layoutFlip.Label = null;
            layoutFlip.Content = null;
            layoutFlip = null;
            lblEndDate.Label = null;
            lblEndDate.Content = null;
            lblEndDate = null;

            lblTransactionDate.Label = null;
            lblTransactionDate.Content = null;
            lblTransactionDate = null;
            lblExchange.Label = null;
            lblExchange.Content = null;
            lblExchange = null;

            grpSelection.Children.Clear ();
            grpSelection.Header = null;
            grpSelection = null;
         
            ntxtIntAbove.Text = null;
            ntxtIntAbove.Mask = null;
            ntxtIntAbove = null;
            // The chained assignment sets all four checkbox fields to null in one statement.
            chkCreditInterest = chkExclFO = chkSetOff = chkInclMar = null;
            dtpToDate = dtpfromDate = null;
            ccboExchange = null;
    
            if (lytGrpGrid != null)
                lytGrpGrid.Children.Clear();
            lytGrpGrid = null;

            // Summaries, items and columns are cleared before the grid and its view are released.
            if (grClDPCSumm != null)
            {
                grClDPCSumm.DataContext = null;
                grClDPCSumm.TotalSummary.Clear();
                grClDPCSumm.GroupSummary.Clear();
                grClDPCSumm.ItemsSource = null;
                grClDPCSumm.Columns.Clear();
            }
            grVwClDPCSumm = null;
            grClDPCSumm = null;
            myFlipper=null;
            navCrud = null;
            navCrud1 = null;
            // For each lookup combo, the bindings and the columns of its inner grid are cleared
            // before the combo itself is released.
            if (cboCrAccount != null)
            {
                cboCrAccount.DataContext = null;
                cboCrAccount.ItemsSource = null;
                cboCrAccount.DisplayMember = null ;
                cboCrAccount.ValueMember = null;
                if (cboCrAccount != null && cboCrAccount.GetGridControl() != null)
                    cboCrAccount.GetGridControl().Columns.Clear();
            }
            cboCrAccount = null ;
            
            CrAccount.Label = null;
            CrAccount.Content = null;
            CrAccount = null ;
            ctxtNarrat1.Text = null ;
            ctxtNarrat1.Mask = null ;
            ctxtNarrat1.EditValue = null ;
            ctxtNarrat2.Text = null;
            ctxtNarrat2.Mask = null;
            ctxtNarrat2.EditValue = null;
            ctxtNarrat3.Text = null;
            ctxtNarrat3.Mask = null ;
            ctxtNarrat3.EditValue = null ;
            ctxtNarrat4.Text = null;
            ctxtNarrat4.Mask = null ;
            ctxtNarrat4.EditValue = null ;
            lblNarration1.Label = null;
            lblNarration1.Content = null;
            lblNarration1 = null;
            lblNarration2.Label = null;
            lblNarration2.Content = null;
            lblNarration2 = null;

            if (ccboNarrationcode != null)
            {
                ccboNarrationcode.DataContext = null;
                ccboNarrationcode.ItemsSource = null;
                ccboNarrationcode.DisplayMember = null;
                ccboNarrationcode.ValueMember = null;
                if (ccboNarrationcode != null && ccboNarrationcode.GetGridControl() != null)
                    ccboNarrationcode.GetGridControl().Columns.Clear();
            }
            ccboNarrationcode = null;
            lblNarration.Label = null;
            lblNarration.Content = null;
            lblNarration = null;
            if (cboExchange != null)
                cboExchange = null;
            lblJvExchange.Label = null;
            lblJvExchange.Content = null;
            lblJvExchange = null;

            if (ccboSeries != null)
            {
                ccboSeries.DataContext = null;
                ccboSeries.ItemsSource = null;
                ccboSeries.DisplayMember = null ;
                ccboSeries.ValueMember = null;
                if (ccboSeries != null && ccboSeries.GetGridControl() != null)
                    ccboSeries.GetGridControl().Columns.Clear();
            }
            ccboSeries = null;
            lblVoucherSeries.Label = null;
            lblVoucherSeries.Content = null;
            lblVoucherSeries = null;
            dtxtVoucherDate = null;
            lytBaseGrp.Children.Clear ();
            lytBaseGrp = null;
            wndJvExport.Title = null;
            wndJvExport.Content = null;
            wndJvExport = null;
            // Clears the resource named GetReversBoolValue and then empties the root last, after
            // every control inside it has already been detached.
            Resources["GetReversBoolValue"] = null;
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }

    }
}
