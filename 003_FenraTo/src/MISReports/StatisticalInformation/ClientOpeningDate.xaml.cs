/*
 * Serves several report screens from one control, chosen by the option string given to the
 * constructor, which sets the layout, default dates and grid columns and hooks either the
 * crudOperation bar (brPersonalAd2637) or the CRUD bar (all other options) to its methods. Each
 * action creates a service client, subscribes a Completed handler and starts an async call; the
 * handler unpacks the reply through DeCompressor and binds a list to grClientOpeningDate.
 * OptionName steers nearly every branch, UserAction carries the insert-or-update choice from Add
 * or Edit to the save reply, and Dispose aborts the clients and drops references.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Dynamic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization.Json;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using Model;
using FenraTo.UtilityServiceProxy;
using TalteTra;
using FenraTo.MISReportProxy;
using FenraTo.Common;
using AppControls;
using FenraTo.AddonProxy;
using DevExpress.Utils;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using DevExpress.XtraReports.UI;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.Web.Reports;

namespace FenraTo.MISReports.StatisticalInformation
{
    public partial class ClientOpeningDate : BaseControl, IBaseControl
    {      
        /// <summary>
        /// Each load, save or report request replaces this with a new MIS reports client. Dispose
        /// aborts only the client held last and detaches the four handlers subscribed on it.
        /// </summary>
        MISReportsServiceClient mclient = null;
        /// <summary>
        /// Exchange-list client started by FillGrid. Its reply fills _ExchSpanMar for the exchange
        /// combo on the Add row.
        /// </summary>
        UtilityServiceClient loutility = null;
        /// <summary>
        /// Holds the role-lookup client from CheckRole. Each ExcelClick replaces it with the client
        /// used for the option-history log.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        DayToDayServiceClient loData = null;
        AddonServiceClient mclient2 = null;

        /// <summary>
        /// SMS dialog built by SendsmsClick from the loaded client opening date rows.
        /// </summary>
        LDSendSMS gcSMS = null;
        /// <summary>
        /// Column builder, recreated by both column generators before they call Generate.
        /// </summary>
        SearchBox gridColGenerate = null;
        /// <summary>
        /// Editor settings created by AddClick and attached to the exchange, NAV date and ISIN
        /// columns. They stay on those columns until the columns are generated again.
        /// </summary>
        ComboBoxEditSettings lcExchange = null;
        DateEditSettings lcNewDate = null;
        TextEditSettings lcIsincode = null;

        /// <summary>
        /// Text used in the print window title. Only PrintClick sets it, and only for
        /// brclistats996.
        /// </summary>
        private string _Title = string.Empty;
        /// <summary>
        /// Print window shown by PrintClick. The Closed handler sets it back to null.
        /// </summary>
        BaseDXWindow dxBillPrint = null;
        BillPrintOption usrPrintOption = null;        
        /// <summary>
        /// Output choices for printing. The OK handler replaces this with the object sent by the
        /// print dialog, and the report reply reads its OutputIndex to pick the output.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        string OptionName = string.Empty;
        /// <summary>
        /// Copy count sent with the print request, derived from OutputIndex in the OK handler.
        /// </summary>
        int lnCopies = 0;

        /// <summary>
        /// Main reports client for the print request; a new one is created on each OK click.
        /// </summary>
        MainReportsServiceClient mClient = null;
        MyServiceClient mWindowRep = null;
        /// <summary>
        /// AddClick sets "I" and EditClick sets "U". SaveClick copies the value onto the first row
        /// it sends, and the insert reply uses it to choose between "Inserted" and "Updated".
        /// </summary>
        string UserAction = string.Empty;
        /// <summary>
        /// The six column strings are pipe-delimited and parallel: the n-th entry of each describes
        /// the same grid column, so every string needs the same number of entries.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnWidth = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Status combo text sent with the client opening date request, such as "All".
        /// </summary>
        string lcStatus = string.Empty;
        /// <summary>
        /// Report header built by GenReportHed. It is set as the grid's custom header and passed to
        /// the Excel export.
        /// </summary>
        string sRepHdr = string.Empty;
        /// <summary>
        /// Excel file name, sheet name, coloured field and colour, chosen per option by ExcelClick
        /// before the export.
        /// </summary>
        string lcExcelFilename = string.Empty;
        string lcSheetName = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        /// <summary>
        /// Menu labels and number sent to the option-history log when exporting to Excel.
        /// </summary>
        string lcMainMenu = string.Empty;
        string lcMenuName = string.Empty;
        int lnMenuUniqueID = 0;
        /// <summary>
        /// Result of the NAVDETAILSADD role check. Each successful NAV load re-applies it to the
        /// Add button for brPersonalAd2637.
        /// </summary>
        bool lOptionEnable = false;
        /// <summary>
        /// Exchange entries limited to BSEM and NSEM, used as the items of the exchange combo on
        /// the Add row. It stays null until the exchange list reply arrives.
        /// </summary>
        List<ExchSpanMarginSC> _ExchSpanMar = null;
        /// <summary>
        /// NAV rows. The NAV load fills this list, AddClick replaces it with one new row, and
        /// SaveClick sends it as a whole.
        /// </summary>
        List<NAVRateUpdateSC> lstNavDet = null;        
        List<BTSTInfoSC> _listBTSTinfo = null;
        List<DormantSuspensionDetail> _lstDormantSuspension = null;
        List<PAYOUTREGISTER> _lstpayoutregister = null;
        /// <summary>
        /// Criteria object rebuilt by fnCriteriaCheck before each dormant/suspension request. The
        /// field has the same name as its type.
        /// </summary>
        DormantSuspensionDetail DormantSuspensionDetail = new DormantSuspensionDetail();        
        List<tbllds> lstShortcutInfo = null;
        List<SMSSEND> _lcSortedList = null;
        List<ProbableSpanMarSC> lstDet = null;
        List<getExchangemaster> lstExchange = null;
        List<getClientlisttable> lstClientlist = new List<getClientlisttable>();
        List<ClientOpeningDateSC> lstClientOpeningDate = null;
        App app = (App)Application.Current;
        /// <summary>
        /// Uploader for the serialized BTST rows. Its completion starts the update on the server.
        /// </summary>
        Uploader objUploader;
        /// <summary>
        /// Check boxes captured by their Loaded handlers. They stay null until those handlers run,
        /// and fnCriteriaCheck reads them.
        /// </summary>
        CheckEdit nchkEntireOpeningdt = null;
        CheckEdit nchkEntireClStatusdt = null;

        /// <summary>
        /// Five options (brMISReports564, brPersonalAd2637, brexpindfl2914, brPersonalAd2917,
        /// brShareRegis2985) use the dtFrom/dtTo date pair, and each gets its own layout; any other
        /// option uses the dtFromdate/dtTodate pair with the status combo. After the layout is set,
        /// brPersonalAd2637 gets the crudOperation bar with NAV columns and shortcuts. Every other
        /// option gets the CRUD bar, its own column set and the ActionCall wiring.
        /// </summary>
        public ClientOpeningDate(string OptType)
        {
            InitializeComponent();
            OptionName = OptType;
            // Both dates default to today; the branches below may relabel or override them.
            if (OptionName == "brMISReports564" || OptionName == "brPersonalAd2637" || OptionName == "brexpindfl2914" || OptionName == "brPersonalAd2917" || OptionName == "brShareRegis2985")
            {
                // Formatting today's date and parsing it back with the en-GB culture yields today
                // at midnight.
                dtFrom.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtTo.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

                if (OptionName == "brPersonalAd2637")
                {
                    // NAV view: only the short date pair and the crudOperation bar are shown.
                    lyDate.Visibility = Visibility.Collapsed;
                    lyDatePro.Visibility = Visibility.Visible;
                    lyCrud.Visibility = Visibility.Visible;
                    lytotalchange.Visibility = Visibility.Collapsed;
                    lyAction.Visibility = Visibility.Collapsed;
                    lystatus.Visibility = Visibility.Collapsed;
                    dtFrom.Width = 100;
                    dtTo.Width = 100;
                    // Starts loading the exchange list now so that AddClick has combo items; the
                    // reply arrives later.
                    FillGrid();
                    grVwCOpeningDate.ReportCode = "992";
                    crudOperation.ShowDelete = false;
                    // Focus is deferred through the dispatcher so that it runs after the control
                    // has been laid out.
                    Dispatcher.BeginInvoke(() => { dtFrom.Focus(); });
                    // The role reply is asynchronous. The Add button disabled just below therefore
                    // stays off until that reply carries a true first entry.
                    CheckRole();
                    crudOperation.SetEnable(ButtonType.Add, false);
                    crudOperation.SetEnable(ButtonType.Export, false);
                    crudOperation.SetEnable(ButtonType.Save, true);
                }
                else if (OptionName == "brexpindfl2914")
                {
                    lyDate.Visibility = Visibility.Collapsed;
                    // The chained assignment shows both the date pair and the only-T-day check
                    // box, whose state RefreshClick sends as 1 or 0.
                    lyDatePro.Visibility = lyOnlyTday.Visibility = Visibility.Visible;
                    lyCrud.Visibility = Visibility.Collapsed;
                    lytotalchange.Visibility = Visibility.Collapsed;
                    lyAction.Visibility = Visibility.Visible;
                    lystatus.Visibility = Visibility.Collapsed;
                    CRUD.ShowSMS = false;
                    CRUD.ShowPrint = false;
                    CRUD.ShowOk = false;
                    CRUD.ShowSave = true;
                    CRUD.ShowExport = true;
                    dtFrom.Width = 100;
                    dtTo.Width = 100;
                    // dtFrom is relabelled as the transaction date and dtTo as the T-1 date.
                    lyenddt.Label = "T-1 Date";
                    lystartdt.Label = "Transaction Date";
                    // Overrides the default set above, so the T-1 date starts as yesterday.
                    dtTo.EditValue = DateTime.ParseExact(DateTime.Today.AddDays(-1).ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    grVwCOpeningDate.ReportCode = "992";
                    Dispatcher.BeginInvoke(() => { dtFrom.Focus(); });                    
                    // Requests the BTSTINFO role. The reply enables or disables the Update button
                    // and warns when the right is missing.
                    CheckRole();
                }
                else if (OptionName == "brPersonalAd2917")
                {
                    // Dormant/suspension view: the date pair group is hidden, and lyGrp1 holds
                    // four separate date editors.
                    lyDate.Visibility = Visibility.Collapsed;
                    lyDatePro.Visibility = Visibility.Collapsed;
                    lyCrud.Visibility = Visibility.Collapsed;
                    lytotalchange.Visibility = Visibility.Collapsed;
                    lyAction.Visibility = Visibility.Visible;
                    lystatus.Visibility = Visibility.Collapsed;
                    lyGrp1.Visibility = Visibility.Visible;
                    lygrpcrud.Orientation = System.Windows.Controls.Orientation.Vertical;
                    CRUD.ShowSMS = false;
                    CRUD.ShowPrint = false;
                    CRUD.ShowOk = false;
                    CRUD.ShowSave = false;
                    // All four dates default to today. Once loaded, the Entire check boxes start
                    // checked, so the entire-range flags are sent as 1 until the user unchecks
                    // them.
                    dtopDateFrom.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dopDateTo.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dclstatusDateFrom.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dclstatusDateTo.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else if (OptionName == "brShareRegis2985")
                {
                    lyCrud.Visibility = Visibility.Collapsed;
                    lyAction.Visibility = Visibility.Visible;
                    // Only the start date is shown, relabelled Payout Date. dtTo keeps today and
                    // is still read and sent by RefreshClick.
                    lyDate.Visibility = lyenddt.Visibility = Visibility.Collapsed;
                    lyDatePro.Visibility = Visibility.Visible;
                    lytotalchange.Visibility = Visibility.Collapsed;
                    lystartdt.Label = "Payout Date";
                    grVwCOpeningDate.ReportCode = "993";
                    CRUD.ShowExportToExcel = CRUD.ShowRefresh = true;
                    CRUD.ShowSMS = CRUD.ShowOk = false;
                    dtFrom.Width = 100;
                }
                else
                {
                    // Inside this group, only brMISReports564 reaches this last branch. It shows
                    // the Ok action alone and disables Refresh, Export and SMS.
                    lyDate.Visibility = Visibility.Collapsed;
                    lyDatePro.Visibility = Visibility.Visible;
                    lytotalchange.Visibility = Visibility.Collapsed;
                    grVwCOpeningDate.ReportCode = "993";
                    CRUD.ShowSMS = CRUD.ShowExportToExcel = CRUD.ShowRefresh = false;
                    CRUD.ShowOk = true;
                    EnableDisableButtons(false, false, false);
                }
            }
            else
            {
                // Print is offered only for brclistats996; for other options the print path shows
                // a message instead.
                if (OptionName == "brclistats996") CRUD.ShowPrint = true;
                // This long pattern is the one RefreshClick uses to parse DisplayText, so the
                // default values and the parser agree on the date-time text.
                dtFromdate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy hh:mm:ss tt"), "dd/MM/yyyy hh:mm:ss tt", new CultureInfo("en-GB"));
                dtTodate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy hh:mm:ss tt"), "dd/MM/yyyy hh:mm:ss tt", new CultureInfo("en-GB"));                
                // Fills the combo, and index 0 selects "All". Only Refresh is enabled until the
                // opening date reply turns Export and SMS on.
                FillCombo();
                ccboStatus.SelectedIndex = 0;                
                EnableDisableButtons(true, false, false);
            }            
            // Chooses the action bar: brPersonalAd2637 uses crudOperation and every other option
            // uses CRUD. The chosen bar is stored in the base-class slot for the current control.
            if (OptionName == "brPersonalAd2637")
            {
                ShortCutBindNav();
                CrudCall();
                GridColumnGeneratorForNav();
                _CurrCRUDControl = crudOperation;
            }
            else
            {
                ShortCutBind();
                ActionCall();
                GridColumnGenerator();
                _CurrActionControl = CRUD;
            }
        }

        /// <summary>
        /// Builds seven NAV columns. Their field names must match the property names of
        /// NAVRateUpdateSC, because AddClick, EditClick and CancelClick address the columns by
        /// these names.
        /// </summary>
        void GridColumnGeneratorForNav()
        {
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lcDataType = string.Empty;
            lcColumnWidth = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            // Existing columns are cleared first so that Generate does not add a second set.
            grClientOpeningDate.Columns.Clear();
            gridColGenerate = new SearchBox();
            lcFieldHeader = "Exchange|NAV Date|Stkcode|Symbol|Series|Isincode|NAV Value";
            lcFieldName = "CEXCHCODE|DNAVDATE|CSTKCODE|CSYMBOL|CSERIES|CISINCODE|NNAVVALUE";
            lcDataType = "C|D|C|C|C|C|N4";
            lcColumnWidth = "60|100|80|100|40|100|100";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N|N";
            gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grClientOpeningDate, "", false, "", "");
        }

        /// <summary>
        /// Wires the crudOperation bar used by brPersonalAd2637; each callback returns a bool to
        /// the bar.
        /// </summary>
        void CrudCall()
        {
            crudOperation.AddFunc = AddClick;
            crudOperation.SaveFunc = SaveClick;
            crudOperation.EditFunc = EditClick;
            crudOperation.CancelFunc = CancelClick;
            crudOperation.InfoFunc = InfoClick1;
            crudOperation.ExcelFunc = ExcelClick;
            crudOperation.RefreshFunc = NAVRefreshClick;
        }

        /// <summary>
        /// Only brclistats996 opens the print dialog; any other option gets a message. The dialog
        /// hides most option groups, drops PDF and Email from the output combo and prefills the
        /// file name. The chosen options arrive in usrPrintOption_OkClickEvent.
        /// </summary>
        private void PrintClick()
        {
            // Stays empty for options other than brclistats996.
            string lcPrintFilename = string.Empty;
            if (OptionName == "brclistats996")
            {
                _Title = "Client Opening Date";
                lcPrintFilename = "CLOPENDT";
            }
            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = _Title + " Report";
            usrPrintOption = new BillPrintOption(" ");
            dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;
            // The output list is read from the dialog's resource once the dialog has loaded, and
            // the PDF and Email entries are filtered out.
            usrPrintOption.Loaded += (Src, e) =>
            {

                usrPrintOption.ccboOutput.ItemsSource = (usrPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };
            usrPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;            
            usrPrintOption.ctxtFilename.Text = lcPrintFilename;
            if (OptionName == "brclistats996")
            {
                // Handlers are attached only here, so the OK and Closed paths run only for
                // brclistats996.
                usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);
                dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);
                dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;
                dxBillPrint.Content = usrPrintOption;
                usrPrintOption.ccboOutput.Focus();
                // The OK handler closes this window itself before it starts the report request.
                dxBillPrint.ShowDialog();                
            }
            else
            {
                MessageHelper.Show("Option Not Enable");
            }
        }

        /// <summary>
        /// Drops the window reference once the window closes.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxBillPrint = null;
        }
        /// <summary>
        /// Receives the chosen print options as sender, disposes the dialog content, closes the
        /// window and asks the main reports service for the report. lnCopies keeps OutputIndex when
        /// it is 0 or 1 and is 1 otherwise: index 0 gives 0, 1 gives 1 and 3 gives 1. Both branches
        /// send the same request, but OutputIndex 2 also creates mWindowRep. The reply goes to
        /// mClient_getDosSaudaregisterCompleted.
        /// </summary>
        void usrPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            int lnCount = 0;
            if (usrPrintOption != null)
            {
                usrPrintOption.Dispose();
                usrPrintOption = null;
            }
            // Content is detached before closing so that the disposed option control is no longer
            // hosted.
            dxBillPrint.Content = null;
            dxBillPrint.Close();
            IsLoading = true;
            string lcStatus = string.Empty;
            lnCopies = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;
            if (_PrintOptionsSC.OutputIndex != 2)
            {
                mClient = ServiceFactory.CreateMainReportsClient();
                if (OptionName == "brclistats996")
                {
                    short lnOptionType = 1;
                    //Print Dates
                    string lcPrintTodate = dtTodate.DateTime.ToString("dd/MM/yyyy");
                    // Combo text such as "Active" is sent as the status filter.
                    string lcPrintStatus = ccboStatus.Text;
                    string lcMarginType = ""; string lcReportType = "";
                    int lnSortType = 0;
                    IsLoading = true;
                    // The completion handler removes this subscription again.
                    mClient.getDosSaudaregisterCompleted += new EventHandler<FenraTo.MainReportProxy.getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                    mClient.getDosSaudaregisterAsync(lnOptionType, lcPrintStatus, lcMarginType, dtFromdate.DateTime, lcPrintTodate, lcReportType, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionName, lnSortType, lnCount, null);
                }
                IsLoading = true;

            }
            else
            {
                // OutputIndex 2 takes this branch. It sends the same request, and the completion
                // renders the reply as a report instead of printing the stream.
                mClient = ServiceFactory.CreateMainReportsClient();
                mWindowRep = ServiceFactory.CreateMyReportsClient();
                if (OptionName == "brclistats996")
                {
                    short lnOptionType = 1;
                    //Print Dates
                    string lcPrintTodate = dtTodate.DateTime.ToString("dd/MM/yyyy");
                    string lcPrintStatus = ccboStatus.Text;
                    string lcMarginType = ""; string lcReportType = "";
                    int lnSortType = 0;
                    IsLoading = true;
                    mClient.getDosSaudaregisterCompleted += new EventHandler<FenraTo.MainReportProxy.getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                    mClient.getDosSaudaregisterAsync(lnOptionType, lcPrintStatus, lcMarginType, dtFromdate.DateTime, lcPrintTodate, lcReportType, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionName, lnSortType, lnCount, null);
                }
                IsLoading = true;
            }
        }

        /// <summary>
        /// Routes the report reply by OutputIndex. Index 2 unzips the XML and fills BasketTradeRpt.
        /// Indexes 0, 1 and 3 pass the zipped stream to PrintFactory.PrintData with modes 1, 2 and
        /// 4, and any other index does nothing. Exceptions are logged and focus returns to the
        /// start date.
        /// </summary>
        void mClient_getDosSaudaregisterCompleted(object sender, FenraTo.MainReportProxy.getDosSaudaregisterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Detaching here pairs with the subscription made for each request.
                mClient.getDosSaudaregisterCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                if (e.Error != null)
                    MessageHelper.Show("No Data Found");
                if (OptionName == "brclistats996" && _PrintOptionsSC.OutputIndex == 2)
                {
                    // Unpacks the XML from the zip before the report reads it.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    BasketTradeRpt rpt = new BasketTradeRpt();
                    // The report parameter gets the zip name without ".zip", so a name such as
                    // "abc.zip" becomes "abc".
                    rpt.Parameters["BasketXML"].Value = e.Result.ZipName.Replace(".zip", "");
                    rpt.Parameters["BasketXML"].Visible = false;
                    // Both dates are passed as dd/MM/yyyy text, together with the option name.
                    rpt.Parameters["TransactionDate"].Value = dtFromdate.DateTime.ToString("dd/MM/yyyy");
                    rpt.Parameters["tcEndDate"].Value = dtTodate.DateTime.ToString("dd/MM/yyyy");
                    rpt.Parameters["tcOptionType"].Value = OptionName;
                    ReportModel rptmdl = new ReportModel(rpt, this);
                    return;
                }
                if (_PrintOptionsSC.OutputIndex == 0)
                {
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1);
                    return;
                }
                if (_PrintOptionsSC.OutputIndex == 1)
                {
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2);
                    return;
                }
                if (_PrintOptionsSC.OutputIndex == 3)
                {
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4);
                    return;
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() => { dtFromdate.Focus(); });
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Switches to update mode: sets UserAction to "U" and unlocks all seven NAV columns.
        /// Editor settings attached by an earlier AddClick stay on their columns.
        /// </summary>
        bool EditClick()
        {
            UserAction = "U";
            grClientOpeningDate.Columns["CEXCHCODE"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["DNAVDATE"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["CSTKCODE"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["CSYMBOL"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["CSERIES"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["CISINCODE"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["NNAVVALUE"].AllowEditing = DefaultBoolean.True;
            return true;
        }

        /// <summary>
        /// Refresh for the NAV bar; reloads the rows for the current date pair.
        /// </summary>
        bool NAVRefreshClick()
        {           
            RefreshGrid();
            return true;
        }

        bool InfoClick1()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Loads NAV rows for the date pair. Both display texts pass through Helper.year4Dig and
        /// must then match dd/MM/yyyy, and the only-T-day check box is sent as 1 or 0. No user
        /// state is passed, so the reply takes the list branch of mclient_GetNavDetailsCompleted,
        /// not the export branch.
        /// </summary>
        void RefreshGrid()
        {
            IsLoading = true;
            DateTime ldttrandtfrm = DateTime.ParseExact(Helper.year4Dig(dtFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ldttrandtto = DateTime.ParseExact(Helper.year4Dig(dtTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            int lcTdayOnly = (chkOnlyTDay.IsChecked == true) ? 1 : 0;
            mclient = ServiceFactory.CreateMISReportsClient();
            mclient.GetNavDetailsCompleted += new EventHandler<GetNavDetailsCompletedEventArgs>(mclient_GetNavDetailsCompleted);
            mclient.GetNavDetailsAsync(ldttrandtfrm, ldttrandtto, lcTdayOnly, OptionName, null);
        }

        /// <summary>
        /// Reloads the rows and locks the seven columns. The reload is asynchronous, so the columns
        /// are locked before the fresh rows arrive.
        /// </summary>
        bool CancelClick()
        {
            RefreshGrid();
            
            grClientOpeningDate.Columns["CEXCHCODE"].AllowEditing = DefaultBoolean.False;
            grClientOpeningDate.Columns["DNAVDATE"].AllowEditing = DefaultBoolean.False;
            grClientOpeningDate.Columns["CSTKCODE"].AllowEditing = DefaultBoolean.False;
            grClientOpeningDate.Columns["CSYMBOL"].AllowEditing = DefaultBoolean.False;
            grClientOpeningDate.Columns["CSERIES"].AllowEditing = DefaultBoolean.False;
            grClientOpeningDate.Columns["CISINCODE"].AllowEditing = DefaultBoolean.False;
            grClientOpeningDate.Columns["NNAVVALUE"].AllowEditing = DefaultBoolean.False;  
            return true;
        }        

        /// <summary>
        /// Commits the editor first so the value still being typed reaches the list. Only the first
        /// row carries the user action ("I" or "U"); the service reads the action from that row, so
        /// an empty grid is not saved.
        /// </summary>
        bool SaveClick()
        {
            grClientOpeningDate.View.CommitEditing();
            // The cast gives null when the grid holds a list of another type, and that also ends
            // the save.
            lstNavDet = grClientOpeningDate.ItemsSource as List<NAVRateUpdateSC>;
            if (lstNavDet == null || lstNavDet.Count == 0)
                return false;
            lstNavDet[0].CUSERACTION = UserAction;
            IsLoading = true;
            mclient = ServiceFactory.CreateMISReportsClient();
            mclient.InsertNavDetailsCompleted += new EventHandler<InsertNavDetailsCompletedEventArgs>(mclient_InsertNavDetailsCompleted);
            // The whole list goes to the service; the reply is read in
            // mclient_InsertNavDetailsCompleted.
            mclient.InsertNavDetailsAsync(lstNavDet, null);
            return true;
        }

        /// <summary>
        /// Requests the exchange list; loutility_FOGetExchListCompleted keeps only the BSEM and
        /// NSEM entries for the Add combo.
        /// </summary>
        void FillGrid()
        {
            IsLoading = true;
            loutility = ServiceFactory.CreateUtilityServiceClient();
            loutility.FOGetExchListCompleted += new EventHandler<FOGetExchListCompletedEventArgs>(loutility_FOGetExchListCompleted);
            loutility.FOGetExchListAsync(null);
        }

        /// <summary>
        /// Starts an insert: commits any pending edit, sets UserAction to "I", attaches editors and
        /// replaces the grid items with one blank row, so a later Save sends just that row. The
        /// exchange combo lists _ExchSpanMar, which is still null if the exchange reply has not
        /// arrived. The ISIN mask accepts "INF" followed by up to nine letters or digits, so
        /// MaxLength 12 is 3 plus 9.
        /// </summary>
        bool AddClick()
        {
            grClientOpeningDate.View.CommitEditing();
            UserAction = "I";
            grClientOpeningDate.IsEnabled = true;
            lcExchange = new ComboBoxEditSettings();
            lcExchange.DisplayMember = "EXCHCODE";
            lcExchange.ValueMember = "EXCHCODE";
            lcExchange.ItemsSource = _ExchSpanMar;
            lcExchange.AutoComplete = true;
            lcExchange.ImmediatePopup = true;
            lcNewDate = new DateEditSettings();
            lcNewDate.Mask = "dd/MM/yyyy";
            lcNewDate.DisplayFormat = "dd/MM/yyyy";
            // The date mask and the display format share the dd/MM/yyyy pattern.
            lcNewDate.MaskType = MaskType.DateTimeAdvancingCaret;
            lcIsincode = new TextEditSettings();
            lcIsincode.MaskType = MaskType.RegEx;
            lcIsincode.Mask = "INF[A-Z0-9]{0,9}";
            lcIsincode.MaxLength = 12;
            grClientOpeningDate.Columns["CEXCHCODE"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["CEXCHCODE"].EditSettings = lcExchange;
            grClientOpeningDate.Columns["DNAVDATE"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["DNAVDATE"].EditSettings = lcNewDate;
            grClientOpeningDate.Columns["CSTKCODE"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["CSYMBOL"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["CSERIES"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["CISINCODE"].AllowEditing = DefaultBoolean.True;
            grClientOpeningDate.Columns["CISINCODE"].EditSettings = lcIsincode;
            grClientOpeningDate.Columns["NNAVVALUE"].AllowEditing = DefaultBoolean.True;
            lstNavDet = new List<NAVRateUpdateSC>();            
            // The new row starts with empty text fields, a NAV value of 0.00 and the current time
            // as its NAV date.
            lstNavDet.Add(new NAVRateUpdateSC
            {
                CFIRMNUMBER = "",
                NFINANCIALYEAR = "",
                CEXCHCODE = "",
                DNAVDATE = DateTime.Now,
                CSTKCODE = "",
                CSYMBOL = "",
                CSERIES = "",
                CISINCODE = "",
                NNAVVALUE = 0.00,
                CUSERACTION = ""
            });
            // Clearing ItemsSource first makes the grid drop the previous list before it binds the
            // new one.
            grClientOpeningDate.ItemsSource = null;
            grClientOpeningDate.ItemsSource = lstNavDet;

            // Focus starts on the exchange column. The editor is opened through the dispatcher so
            // that this happens after the rebinding.
            grClientOpeningDate.CurrentColumn = grClientOpeningDate.Columns["CEXCHCODE"];
            Dispatcher.BeginInvoke(() =>
            {
                grClientOpeningDate.View.ShowEditor();
            });
            return true;
        }

        /// <summary>
        /// Shortcut rows for the NAV bar; the Add and Edit rows carry the same role names that
        /// CheckRole asks for.
        /// </summary>
        void ShortCutBindNav()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add Data", STr4 = ((OptionName == "brPersonalAd2637") ? "NAVDETAILSADD" : "") });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Data", STr4 = ((OptionName == "brPersonalAd2637") ? "NAVDETAILSEDIT" : "") });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// brexpindfl2914 asks for the single BTSTINFO role; any other caller asks for
        /// NAVDETAILSADD and NAVDETAILSEDIT. The reply reads only the first entry.
        /// </summary>
        void CheckRole()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (OptionName == "brexpindfl2914")
                mOptionHistory.GetRolesDetailsAsync("BTSTINFO", "", "", null);
            else
                mOptionHistory.GetRolesDetailsAsync("NAVDETAILSADD", "NAVDETAILSEDIT", "", null);
        }

        /// <summary>
        /// Detaches itself, shows any error and ignores a null or empty result. For brexpindfl2914
        /// the first entry enables or disables Update, and a false value also shows a no-rights
        /// message. For other options the first entry is stored in lOptionEnable and applied to
        /// Add.
        /// </summary>
        void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null) 
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                if (OptionName == "brexpindfl2914")
                {
                    crudOperation.SetEnable(ButtonType.Update, Convert.ToBoolean(e.Result[0]));
                    if (!Convert.ToBoolean(e.Result[0]))
                    {
                        MessageHelper.Show("You do not have rights to access this option");
                    }
                }
                else
                {
                    // Index 0 is the first requested role (NAVDETAILSADD); it drives the Add
                    // button and the later Add state after a load.
                    lOptionEnable = Convert.ToBoolean(e.Result[0]);
                   crudOperation.SetEnable(ButtonType.Add, Convert.ToBoolean(e.Result[0]));
                }
            }
        }

        /// <summary>
        /// Status choices. The selected text is sent unchanged as the status filter, and the
        /// constructor selects index 0, "All".
        /// </summary>
        void FillCombo()
        {
            ccboStatus.Items.Add("All");
            ccboStatus.Items.Add("Active");
            ccboStatus.Items.Add("Inactive");
        }

        /// <summary>
        /// Builds the grid columns for the CRUD options from six parallel pipe-delimited strings.
        /// In the last branch, for example, the tenth entry of each string gives the header
        /// "Opening Date", field DOPENINGDATE, type DTM, width 150, visible Y and no summary.
        /// Options without their own branch, brclistats996 included, get the last column set.
        /// </summary>
        private void GridColumnGenerator()
        {
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lcDataType = string.Empty;
            lcColumnWidth = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            grClientOpeningDate.Columns.Clear();
            gridColGenerate = new SearchBox();
            if (OptionName == "brMISReports564")
            {
                lcFieldHeader = "Trans.Date|Exchange|Symbol|Scrip Code|Strike Price|Option Type|Span Margin|Mvm Margin";
                lcFieldName = "DDTOFTRAN|CEXCHCODE|CSYMBOL|CSCRIPCODE|NSTRIKEPRICE|COPTIONTYPE|NSPANMARGIN|NMVMMARGIN";
                lcDataType = "C|C|C|C|N|C|N|N";
                lcColumnWidth = "80|80|80|80|80|80|80|80";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N";
            }
            else if (OptionName == "brexpindfl2914")
            {
                // For brexpindfl2914, the columns from Family Code to Terminal Code are hidden.
                // Only the last five quantity, value and profit columns are summed.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Family Code|Sub Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Branch Code|Terminal Code|Buy Qty|Sell Qty|T Day Value|T Day Sell Value|Profit Loss";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CFAMILYCODE|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CBRANCHCODE|CTERMINALCODE|NBUYQTY|NSELLQTY|NTDAYVALUE|NTDAYSELLVALUE|NPROFITLOSS";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|N|N|N2|N2|N2";
                lcColumnWidth = "100|250|100|150|100|100|100|100|100|100|100|100|120|120|120|120|120";
                lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
            }
            else if (OptionName == "brPersonalAd2917")
            {
                lcFieldHeader = "Client Code|Client Name|Mobile Number|Email Id|Client Status|Client Status Remark|Client Status Date|Active Status Flag|Last Trade Date|Last Transaction Date|Opening Date";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CMOBILENO|CEMAILID|CCLIENTSTATUS|CCLSTATUSREMARK|DCLSTATUS|CACTIVEFLAG|DLASTTRADEDT|DLASTTRANSDT|DOPENING";
                lcDataType = "C|C|C|C|C|C|D|C|D|D|D";
                lcColumnWidth = "100|250|100|150|100|100|100|100|100|100|100";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionName == "brShareRegis2985")
            {
                // Terminal Code and Branch Code are hidden, and no column is summed.
                lcFieldHeader = "Client Code|Client Name|Payout Status|Terminal Code|Branch Code|Scrip Code|Scrip Name|ISIN Code|Exchange Code|Book Type|Settlement|Product Code|Delivery Qty|Cusa Qty|InterSettlement Qty|POA Qty|Non POA Qty|Final Short Qty";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CPAYOUTSTATUS|CTERMINALCODE|CBRANCHCODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|CEXCHCODE|CBOOKTYPE|NSETTLEMENT|NPRODUCTCODE|NDELIVERQTY|NCUSAQTY|NINTERNALQTY|NPOAQTY|NNONPOAQTY|NFINALSHORTQTY";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|N|N|N2|N2|N2|N2|N2|N2";
                lcColumnWidth = "100|250|100|100|100|100|150|100|80|100|80|120|100|100|100|100|100|100";
                lcColumnVisible = "Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else
            {
                lcFieldHeader   = "Client Code|Client Name|Family Code|Sub Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Opening Date|Branch Code|Status|Client Email ID|Terminal Code|P.A.N #|Dp Code|DP ID|Mobile No|Send Sms|Sms Message|Total Value|Indicator|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Date Of Birth";
                // Each += piece starts with a pipe, so it joins the first half as further entries.
                // The second half must add the same number of entries to all six strings.
                lcFieldHeader   += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";

                lcFieldName     = "CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|DOPENINGDATE|CBRANCHCODE|CSTATUS|CCLIENTEMAILID|CTERMINALCODE|CPAN|CDPCODE|CDPID|CMOBILE|CSENDSMS|CSMSMESSAGE|NVALUE|CINDICATOR|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|DDATEOFBIRTH";
                lcFieldName     += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";

                lcDataType      = "C|C|C|C|C|C|C|C|C|DTM|C|C|C|C|C|C|C|C|C|C|N2|C|C|C|C|C|C|DT";
                lcDataType      += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";

                lcColumnWidth   = "100|250|80|80|100|80|100|80|80|150|80|80|150|100|100|80|80|80|80|250|80|80|80|80|80|80|100|150";
                lcColumnWidth   += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                // Visible by default: the client code and name, plus Opening Date through DP ID;
                // all the other columns start hidden.
                lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grClientOpeningDate, "");
        }        

        /// <summary>
        /// Saves the BTST rows by upload. The grid list is serialized, compressed and uploaded as
        /// "BTSTInformation_" plus a name from bllBase.getFileName() plus ".txt". The upload
        /// completion then asks the day-to-day service to process that file for the dtFrom date.
        /// With no items, nothing is sent and true is returned without a message; serialization or
        /// upload errors show their message and return false.
        /// </summary>
        bool SaveBTSTClick()
        {
            try
            {
                if (grClientOpeningDate.ItemsSource != null)
                {
                    _listBTSTinfo = null;
                    _listBTSTinfo = grClientOpeningDate.ItemsSource as List<BTSTInfoSC>;
                    IsLoading = true;
                    byte[] mWriteData = ServerSerialization.Client.Serialize(_listBTSTinfo);
                    byte[] lcCompressGetByteArray = DeCompressor.GetCompressedByteArray(mWriteData);
                    string FileName = "BTSTInformation" + "_" + bllBase.getFileName() + ".txt";
                    objUploader = new Uploader(FileName, lcCompressGetByteArray);
                    objUploader.StartUpload();
                    // The completion handler detaches itself after one upload.
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    mWriteData = null;
                    lcCompressGetByteArray = null;
                    FileName = null;
                }
                _listBTSTinfo = null;
                return true;
            }
            catch (Exception e)
            {
                MessageHelper.Show(e.Message);
                return false;
            }
        }

        /// <summary>
        /// Runs after the upload. The uploaded item's name goes to UpdatePoatoMarginPledgeAsync
        /// with the option name and dtFrom, and the reply is read in
        /// mClient_UpdatePoatoMarginPledgeCompleted.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            loData = ServiceFactory.CreateDayToDayClient();
            IsLoading = true;
            string lcOptionName = OptionName;
            loData.UpdatePoatoMarginPledgeCompleted += new EventHandler<UpdatePoatoMarginPledgeCompletedEventArgs>(mClient_UpdatePoatoMarginPledgeCompleted);
            loData.UpdatePoatoMarginPledgeAsync("", lcOptionName, e.ItemInfo.Name, "", "", dtFrom.DateTime, null);
        }

        /// <summary>
        /// Only a result whose text is exactly "true" shows the saved message. Any other non-null
        /// result shows the not-saved message, and a null result shows nothing.
        /// </summary>
        void mClient_UpdatePoatoMarginPledgeCompleted(object sender, UpdatePoatoMarginPledgeCompletedEventArgs e)
        {
            loData.UpdatePoatoMarginPledgeCompleted -= new EventHandler<UpdatePoatoMarginPledgeCompletedEventArgs>(mClient_UpdatePoatoMarginPledgeCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    if (e.Result.ToString() == "true")
                    {
                        MessageHelper.Show("BTST Information Saved Successfully");
                    }
                    else
                    {
                        MessageHelper.Show("Global Margin File has not been Saved ");
                    }
                }
            }
        }

        /// <summary>
        /// Export reuses RefreshClick with the suffix "Export". For brexpindfl2914 the request name
        /// and user state become "brexpindfl2914Export", which the NAV reply handler treats as a
        /// file download instead of a grid load.
        /// </summary>
        private bool CommandExport()
        {
            RefreshClick("Export");
            return true;
        }

        /// <summary>
        /// Clears the grid and starts the load for the current option. brexpindfl2914 and
        /// brShareRegis2985 call GetNavDetails, brPersonalAd2917 calls the dormant/suspension
        /// service, and every other option calls GetClientOpeningDate. A parse or setup exception
        /// is logged, leaves Refresh enabled with Export and SMS disabled, and returns false.
        /// </summary>
        bool RefreshClick(string Opt = "")
        {
            IsLoading = true;
            if (grClientOpeningDate.ItemsSource != null) grClientOpeningDate.ItemsSource = null;
            try
            {
                if (OptionName == "brexpindfl2914" || OptionName == "brShareRegis2985")
                {
                    DateTime ldttrandtfrm = DateTime.ParseExact(Helper.year4Dig(dtFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime ldttrandtto = DateTime.ParseExact(Helper.year4Dig(dtTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    int lcTdayOnly = (chkOnlyTDay.IsChecked == true) ? 1 : 0;
                    mclient = ServiceFactory.CreateMISReportsClient();
                    mclient.GetNavDetailsCompleted += new EventHandler<GetNavDetailsCompletedEventArgs>(mclient_GetNavDetailsCompleted);
                    // The option name plus Opt is sent both as a parameter and as user state. With
                    // Opt empty, both equal OptionName, so the reply takes its list branch.
                    mclient.GetNavDetailsAsync(ldttrandtfrm, ldttrandtto, lcTdayOnly, OptionName + Opt, OptionName + Opt);
                }
                else if (OptionName == "brPersonalAd2917")
                {
                    // Rebuilds the criteria from the four date editors and the two Entire check
                    // boxes.
                    fnCriteriaCheck();
                    mclient = ServiceFactory.CreateMISReportsClient();
                    mclient.getDormantSuspensionDetailCompleted += new EventHandler<getDormantSuspensionDetailCompletedEventArgs>(mclient_getDormantSuspensionDetailCompleted);
                    mclient.getDormantSuspensionDetailAsync(DormantSuspensionDetail, null);
                }
                else
                {
                    // The date-time text must match dd/MM/yyyy hh:mm:ss tt exactly, which is the
                    // pattern the constructor uses for the default dates; otherwise ParseExact
                    // throws and the catch below handles it.
                    lcStatus = ccboStatus.DisplayText.ToString();
                    DateTime ldtFrmDate = DateTime.ParseExact(dtFromdate.DisplayText, "dd/MM/yyyy hh:mm:ss tt", new CultureInfo("en-GB"));
                    DateTime ldtFrmTo = DateTime.ParseExact(dtTodate.DisplayText, "dd/MM/yyyy hh:mm:ss tt", new CultureInfo("en-GB"));
                    mclient = ServiceFactory.CreateMISReportsClient();
                    mclient.GetClientOpeningDateCompleted += new EventHandler<GetClientOpeningDateCompletedEventArgs>(mclient_GetClientOpeningDateCompleted);
                    mclient.GetClientOpeningDateAsync(ldtFrmDate, ldtFrmTo, lcStatus, null);
                }                
                return true;
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodInfo.GetCurrentMethod().Name);
                EnableDisableButtons(true, false, false);
                return false;
            }
        }

        /// <summary>
        /// Binds the first list container as dormant/suspension rows. A null or empty list shows a
        /// no-details message, and service errors are left to DeCompressor.ErrorHandle.
        /// </summary>
        void mclient_getDormantSuspensionDetailCompleted(object sender, getDormantSuspensionDetailCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                lstNavDet = new List<NAVRateUpdateSC>();
                List<ListContainer> lcListcontain = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lcListcontain))
                {
                    _lstDormantSuspension = DeCompressor.Execute<List<DormantSuspensionDetail>>(lcListcontain[0].ListItem);
                    if (_lstDormantSuspension != null && _lstDormantSuspension.Count > 0)
                    {
                        grClientOpeningDate.ItemsSource = _lstDormantSuspension;
                    }
                    else
                        MessageHelper.Show("No Details Exist for the Criteria Selected", "Message Box");
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads probable span rows for brMISReports564 over the dtFrom/dtTo range; the reply binds
        /// them and sets the header. Parse errors are logged and return false.
        /// </summary>
        bool OkClick()
        {
            try
            {
                IsLoading = true;
                DateTime ldttrandtfrm = DateTime.ParseExact(Helper.year4Dig(dtFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime ldttrandtto = DateTime.ParseExact(Helper.year4Dig(dtTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                mclient = ServiceFactory.CreateMISReportsClient();
                mclient.GetProbablespanDetailsCompleted += new EventHandler<GetProbablespanDetailsCompletedEventArgs>(mclient_GetProbablespanDetailsCompleted);
                mclient.GetProbablespanDetailsAsync(ldttrandtfrm, ldttrandtto, null);
                return true;
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodInfo.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// Exports the grid to an Excel file. The labels and the file and sheet names depend on the
        /// option. The header is rebuilt and the export is logged through the option-history
        /// service. The grid is then exported with the company phone number and a cyan style for
        /// ACCTNAME, and any returned message is shown.
        /// </summary>
        bool ExcelClick()
        {
            try
            {
                IsLoading = true; 
                GridControl grd = grClientOpeningDate;
                sRepHdr = string.Empty;
                lcExcelFilename = string.Empty;
                lcSheetName = string.Empty;
                lcFieldname = string.Empty;
                lcColorStyle = string.Empty;
                if (OptionName == "brPersonalAd2637")
                {
                    lcMainMenu = "PersonalAddonI";
                    lcMenuName = "Nav Rate Update - Excel Click";
                    lnMenuUniqueID = 2637;
                    lcExcelFilename = "NAVRateDetails.xml"; lcSheetName = "NAV Rate Details";
                }
                else if (OptionName == "brexpindfl2914")
                {
                    lcMainMenu = "System Support";
                    lcMenuName = "BTST Information - Excel Click";
                    lnMenuUniqueID = 2914;
                    lcExcelFilename = "BTSTInfo.xml"; lcSheetName = "BTST Information";
                }
                else if (OptionName == "brPersonalAd2917")
                {
                    lcMainMenu = "Personal Addon II";
                    lcMenuName = "D_ormant/Suspension Details - Excel Click";
                    lnMenuUniqueID = 2914;
                    lcExcelFilename = "DormatDtls.xml"; lcSheetName = "Dormat Details";
                }
                else if (OptionName == "brShareRegis2985")
                {
                    lcMainMenu = "Main Reports";
                    lcMenuName = "Payout Register Details - Excel Click";
                    lnMenuUniqueID = 2914;
                    lcExcelFilename = "PayoutRegister.xml"; lcSheetName = "Payout Register Details";
                }
                else
                {
                    lcMainMenu = "MISReports";
                    lcMenuName = "Client Statistical Information - Client Opening Date - Excel Click";
                    lnMenuUniqueID = 996;
                    lcExcelFilename = "ClientOpeningDate.xml"; lcSheetName = "Clients Opening Date";
                }
                GenReportHed();
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // No Completed handler is attached, so the screen does not wait for this log call.
                mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID, null);
                lcFieldname = "ACCTNAME";
                lcColorStyle = "Cyan";
                if (grd.ItemsSource != null)
                {
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grd, lcExcelFilename, lcSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
                    // A non-empty string from the export is a message for the user. Text
                    // containing "The process cannot access the file" is replaced by a shorter
                    // file-open message.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        if (lcStr.Contains("The process cannot access the file"))
                            lcStr = "File Already Open Cannot Save the File";
                        MessageHelper.Show(lcStr, "Excel");
                    }
                }
                else
                    MessageHelper.Show("No records found for Export to Excel");
                IsLoading = false;
                return true;
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// Opens the SMS dialog with the loaded client opening date rows that have a mobile number,
        /// CSENDSMS "Y" and a message, sorted by client name and all preselected. For example, from
        /// three rows where one has CSENDSMS "N", two rows are listed. When no items are loaded,
        /// the user is told to refresh first.
        /// </summary>
        bool SendsmsClick()
        {
            try
            {
                if (grClientOpeningDate.ItemsSource != null)
                {
                    gcSMS = new LDSendSMS();
                    gcSMS.Width = 1060;
                    gcSMS.Height = 600;
                    gcSMS.nReportCode = 1;
                    gcSMS.IsSizable = true;
                    gcSMS.btnSrchCnfm.IsEnabled = true;
                    gcSMS.btnSrchCncl.IsEnabled = true;
                    gcSMS.btnSrchCnfm.IsChecked = false;
                    gcSMS.GridControl.ShowLoadingPanel = true;
                    _lcSortedList = null;
                    _lcSortedList = (from a in (grClientOpeningDate.ItemsSource as List<ClientOpeningDateSC>)
                                     where a.CMOBILE != "" && a.CSENDSMS == "Y" && a.CSMSMESSAGE != ""
                                     orderby a.CCLIENTNAME
                                     select new SMSSEND()
                                     {
                                         CCLIENTCODE = a.CCLIENTCODE,
                                         CCLIENTNAME = a.CCLIENTNAME,
                                         CMOBILE = a.CMOBILE,
                                         CMESSAGE = a.CSMSMESSAGE,
                                         CSTATUS = "",
                                         NSelect = true
                                     }).ToList();
                    gcSMS.GridControl.ItemsSource = _lcSortedList;
                    gcSMS.GridControl.ShowLoadingPanel = false;
                    gcSMS.ShowDialog();
                }
                else MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
                return true;
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// The three flags map in order to the Refresh, Export and SMS buttons of the CRUD bar.
        /// </summary>
        void EnableDisableButtons(bool lblrefresh, bool lblexporttoexcel, bool lblsendsms)
        {
            CRUD.EnableButton(ButtonType.Refresh, lblrefresh);
            CRUD.EnableButton(ButtonType.Export, lblexporttoexcel);
            CRUD.EnableButton(ButtonType.sms, lblsendsms);
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Shortcut rows for the CRUD bar. The Save row for brexpindfl2914 carries BTSTINFO, the
        /// role CheckRole asks for, and the SMS row carries SENDSMS.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            if (OptionName == "brMISReports564")
                lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            else if (OptionName == "brexpindfl2914")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "BTSTINFO" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            }
            else
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "SMS", STr2 = "Alt + M", STr3 = "Send SMS", STr4 = "SENDSMS" });
            }
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// brMISReports564 gets only Ok; every other CRUD option gets save, refresh, Excel, SMS,
        /// print and export. Refresh passes an empty suffix, so its reply is not treated as an
        /// export. Info is wired for all options.
        /// </summary>
        void ActionCall()
        {
            if (OptionName == "brMISReports564")
            {
                CRUD.OkFunc = OkClick;
            }
            else
            {
                CRUD.SaveFunc = SaveBTSTClick;
                CRUD.RefreshFunc = () => { return RefreshClick(""); };
                CRUD.ExportToExcelFunc = ExcelClick;
                CRUD.SMSFunc = SendsmsClick;
                CRUD.PrintFunc = () => { PrintClick(); return true; };
                CRUD.ExportFunc = CommandExport;
            }
            CRUD.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Copies the four dates and the two Entire check boxes into a new criteria object. A
        /// checked box gives 1; unchecked or indeterminate gives 0.
        /// </summary>
        void fnCriteriaCheck()
        {
            DormantSuspensionDetail = new DormantSuspensionDetail
            {
                DOPENINGFROM = dtopDateFrom.DateTime,
                DOPENINGTO = dopDateTo.DateTime,
                DCLIENTSTATUSFROM = dclstatusDateFrom.DateTime,
                DCLIENTSTATUSTO = dclstatusDateTo.DateTime,
                NENTIREOPDATE = (nchkEntireOpeningdt.IsChecked == true) ? 1 : 0,
                NENTIRECLSTATUS = (nchkEntireClStatusdt.IsChecked == true) ? 1 : 0,
            };
        }

        /// <summary>
        /// Binds the probable span rows and builds the header when the list has rows. An empty list
        /// leaves the grid as it was and shows no message.
        /// </summary>
        void mclient_GetProbablespanDetailsCompleted(object sender, GetProbablespanDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                lstDet = new List<ProbableSpanMarSC>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstDet))
                {
                    if (lstDet.Count > 0 && lstDet != null)
                    {
                        grClientOpeningDate.ItemsSource = lstDet;
                        GenReportHed();
                    }
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Keeps only the entries coded BSEM or NSEM and copies their code and operation into
        /// _ExchSpanMar. A list with the codes X, BSEM and NSEM yields two entries.
        /// </summary>
        void loutility_FOGetExchListCompleted(object sender, FOGetExchListCompletedEventArgs e)
        {
            try
            {
                lstExchange = new List<getExchangemaster>();
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lstExchange))
                {
                    _ExchSpanMar = new List<ExchSpanMarginSC>();
                    var lcExch = lstExchange.AsEnumerable().Where(r => r.CODE == "BSEM" || r.CODE == "NSEM");
                    foreach (getExchangemaster agt in lcExch)
                    {
                        _ExchSpanMar.Add(new ExchSpanMarginSC { EXCHCODE = agt.CODE, OPERATION = agt.OPERATION });
                    }
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A save counts as successful when there is no error and the returned text contains "99".
        /// The message then follows UserAction ("I" gives Inserted, "U" gives Updated), and the
        /// bar's CancelTransaction runs. Otherwise Save is enabled again, and the returned text, or
        /// a fixed message when it is empty, is shown.
        /// </summary>
        void mclient_InsertNavDetailsCompleted(object sender, InsertNavDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            string lcActionType = string.Empty;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && !string.IsNullOrWhiteSpace(e.Result) && e.Result.Contains("99"))
                {
                    if (UserAction == "I")
                    {
                        lcActionType = "Inserted";
                    }
                    else if (UserAction == "U")
                    {
                        lcActionType = "Updated";
                    }
                    MessageHelper.Show("Record " + lcActionType + " Successfully");
                    crudOperation.CancelTransaction();
                }
                else
                {
                    crudOperation.SetEnable(ButtonType.Save, true);
                    if (!string.IsNullOrWhiteSpace(e.Result))
                        MessageHelper.Show(e.Result.ToString());
                    else
                        MessageHelper.Show("Insert NavDetails does not return any value");
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Binds the client opening date rows, shows the row count, enables Refresh, Export and
        /// SMS, and builds the header. An empty list shows a message focused on the start date. An
        /// exception clears the count and leaves only Refresh enabled.
        /// </summary>
        public void mclient_GetClientOpeningDateCompleted(object sender, GetClientOpeningDateCompletedEventArgs e)
        {
            try
            {
                grClientOpeningDate.ItemsSource = null;
                IsLoading = false;
                lstClientOpeningDate = new List<ClientOpeningDateSC>();
                if (DeCompressor.ErrorHandle(e.Error, "Service Message", dtFromdate) && DeCompressor.Execute(e.Result, out lstClientOpeningDate))
                {
                    if (lstClientOpeningDate.Count > 0 && lstClientOpeningDate != null)
                    {
                        grClientOpeningDate.ItemsSource = lstClientOpeningDate;
                        // VisibleRowCount is read after binding, so it counts the rows the grid
                        // shows.
                        txtTotalChanges.Content = grClientOpeningDate.VisibleRowCount.ToString();
                        EnableDisableButtons(true, true, true);
                        GenReportHed();
                    }
                    else
                        MessageHelper.Show("No Details does not Exist for Criteria Selected by you", "Message", dtFromdate);
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                EnableDisableButtons(true, false, false);
                txtTotalChanges.Content = "";
            }
        }

        /// <summary>
        /// Header text per option, each ending with a pipe. Options without a branch here, such as
        /// brPersonalAd2917, brShareRegis2985 and brclistats996, get the client opening date
        /// header.
        /// </summary>
        void GenReportHed()
        {
            if (OptionName == "brPersonalAd2637")
            {
                sRepHdr = "NAV Rate Details for F.Y.: " + CurrentCompany.FinancialYear + "|";
            }
            else if (OptionName == "brexpindfl2914")
            {
                sRepHdr = "BTST Information for F.Y.: " + CurrentCompany.FinancialYear + "|";
            }
            else if (OptionName == "brMISReports564")
            {
                sRepHdr = "Probable Span Margin for F.Y.:" + CurrentCompany.FinancialYear + "|";
            }
            else
            {
                sRepHdr = "Client Opening Date for F.Y.: " + CurrentCompany.FinancialYear + "|";
            }
            grVwCOpeningDate.CustomReportHeader = sRepHdr;
        }


        /// <summary>
        /// Handles the GetNavDetails reply in one of two ways. With the user state
        /// "brexpindfl2914Export", it asks whether to save the export and writes the zipped bytes
        /// to the chosen file. Otherwise it unpacks the list containers and picks one by option:
        /// index 1 for brexpindfl2914, index 2 for brPersonalAd2917 and brShareRegis2985, and index
        /// 0 for the NAV rows.
        /// </summary>
        void mclient_GetNavDetailsCompleted(object sender, GetNavDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                lstNavDet = new List<NAVRateUpdateSC>();
                List<ListContainer> lcListcontain = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && e.UserState != null && e.UserState.ToString() == "brexpindfl2914Export")
                {
                    ConfirmationWindow w = new ConfirmationWindow("Would you Wish To Download the Export file ?", "Confirmation Window");
                    // The download runs only when the user confirms; the save dialog proposes the
                    // zip name from the reply.
                    w.WorkDone += new FenraTo.Common.ConfirmationWindow.WorkDoneEventHandler(delegate(bool paraFlag)
                    {
                        if (paraFlag == true)
                        {
                            SaveFileDialog s = new SaveFileDialog();
                            s.DefaultExt = "*.Zip";
                            s.Filter = "All files (*.Zip)|*.Zip";
                            string lcFileName = e.Result.ZipName;
                            s.DefaultFileName = lcFileName;
                            if (s.ShowDialog() == true)
                            {
                                // Closing the writer also closes the file stream opened by the
                                // dialog.
                                BinaryWriter writer = new BinaryWriter(s.OpenFile());
                                writer.Write(e.Result.ZipStream);
                                writer.Close();
                                ErrorWindow.Result messageBoxResult = MessageHelper.Show("Export file Downloaded Successfully", "Export Completed", MsgBoxBtnType.Ok);
                                // When the message box returns UnZip, the saved file is unzipped
                                // and opened.
                                if (messageBoxResult == ErrorWindow.Result.UnZip)
                                    DeCompressor.UnZipFileOpen(s.FileName);
                            }
                        }
                    });
                    w.Show();
                }
                else if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lcListcontain))
                {
                    if (OptionName == "brexpindfl2914")
                    {
                        _listBTSTinfo = DeCompressor.Execute<List<BTSTInfoSC>>(lcListcontain[1].ListItem);
                        if (_listBTSTinfo != null && _listBTSTinfo.Count > 0)
                        {
                            grClientOpeningDate.ItemsSource = _listBTSTinfo;
                            // After a BTST load, both date editors are disabled.
                            dtFrom.IsEnabled = dtTo.IsEnabled = false;
                            dtFrom.IsReadOnly = dtTo.IsReadOnly = false;
                        }
                        else
                            MessageHelper.Show("No Details Exist for the Criteria Selected", "Message Box");
                    }
                    else if (OptionName == "brPersonalAd2917")
                    {
                        _lstDormantSuspension = DeCompressor.Execute<List<DormantSuspensionDetail>>(lcListcontain[2].ListItem);
                        if (_lstDormantSuspension != null && _lstDormantSuspension.Count > 0)
                        {
                            grClientOpeningDate.ItemsSource = _lstDormantSuspension;
                        }
                        else
                            MessageHelper.Show("No Details Exist for the Criteria Selected", "Message Box");
                    }
                    else if (OptionName == "brShareRegis2985")
                    {
                        _lstpayoutregister = DeCompressor.Execute<List<PAYOUTREGISTER>>(lcListcontain[2].ListItem);
                        if (_lstpayoutregister != null && _lstpayoutregister.Count > 0)
                        {
                            grClientOpeningDate.ItemsSource = _lstpayoutregister;
                        }
                        else
                            MessageHelper.Show("No Details Exist for the Criteria Selected", "Message Box");
                    }
                    else
                    {
                        // NAV rows: Add follows the stored role for brPersonalAd2637 and is turned
                        // on for other options, and Export is enabled. An empty list turns Add
                        // off.
                        lstNavDet = DeCompressor.Execute<List<NAVRateUpdateSC>>(lcListcontain[0].ListItem);
                        if (lstNavDet != null && lstNavDet.Count > 0)
                        {
                            grClientOpeningDate.ItemsSource = lstNavDet;
                            crudOperation.SetEnable(ButtonType.Add, (OptionName == "brPersonalAd2637") ? lOptionEnable : true);
                            crudOperation.SetEnable(ButtonType.Export, true);
                            GenReportHed();
                        }
                        else
                            crudOperation.SetEnable(ButtonType.Add, false);
                    }
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Validation handler for the end date; Dispose detaches it. It compares the dates only
        /// when the editor closes. If the start is later than the end, it shows a message and
        /// returns focus to the end date. With a start on day 10 and an end on day 9, Compare
        /// returns 1 and the message appears; equal dates pass.
        /// </summary>
        void dtTodate_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorClosing)
            {
                int loret = DateTime.Compare(dtFromdate.DateTime, dtTodate.DateTime);
                if (loret > 0)
                {
                    MessageHelper.Show("End Date Should be Greater than Start Date", "Transaction Date problem", dtTodate);
                    Dispatcher.BeginInvoke(() => { dtTodate.Focus(); });
                    return;
                }
            }
        }

        /// <summary>
        /// Captures the opening-date Entire box, checks it by default and detaches itself, so a
        /// later Loaded event neither re-checks the box nor captures it again.
        /// </summary>
        void nchkEntireAcOpDate_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireOpeningdt = (CheckEdit)sender;
            nchkEntireOpeningdt.IsChecked = true;
            nchkEntireOpeningdt.Loaded -= new RoutedEventHandler(nchkEntireAcOpDate_Loaded);
        }

        /// <summary>
        /// Entire opening-date range: the two opening-date editors are disabled while the box is
        /// checked and enabled again when it is unchecked.
        /// </summary>
        void nchkEntireAcOpDate_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                dtopDateFrom.IsEnabled = dopDateTo.IsEnabled = false;
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        void nchkEntireAcOpDate_Unchecked(object sender, RoutedEventArgs e)
        {
            dtopDateFrom.IsEnabled = dopDateTo.IsEnabled = true;
        }

        // Entire Client Status
        void nchkEntireClStDate_Loaded(object sender, RoutedEventArgs e)
        {
            // Same capture-and-check as the opening-date box, applied to the client status dates.
            nchkEntireClStatusdt = (CheckEdit)sender;
            nchkEntireClStatusdt.IsChecked = true;
            nchkEntireClStatusdt.Loaded -= new RoutedEventHandler(nchkEntireClStDate_Loaded);
        }

        /// <summary>
        /// Checking disables the client status date editors; unchecking enables them again.
        /// </summary>
        void nchkEntireClStDate_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                dclstatusDateFrom.IsEnabled = dclstatusDateTo.IsEnabled = false;
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        void nchkEntireClStDate_Unchecked(object sender, RoutedEventArgs e)
        {
            dclstatusDateFrom.IsEnabled = dclstatusDateTo.IsEnabled = true;
        }

        #region Tab Heading
        /// <summary>
        /// Sets the first tab's header to the option's title and returns that title. brclistats996
        /// and any option without its own branch get "Client Opening Date".
        /// </summary>
        public string GetTitle()
        {
            string sTitle = string.Empty;
            if (OptionName == "brMISReports564")
            {
                sTitle = "Probable SPAN Margin";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = sTitle;
            }
            else if (OptionName == "brPersonalAd2637")
            {
                sTitle = "NAV Rate Update";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = sTitle;
            }
            else if (OptionName == "brexpindfl2914")
            {
                sTitle = "BTST Information";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = sTitle;
            }
            else if (OptionName == "brPersonalAd2917")
            {
                sTitle = "Dormant/Suspension Details";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = sTitle;
            }
            else if (OptionName == "brShareRegis2985")
            {
                sTitle = "Payout Register Details";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = sTitle;
            }
            else
            {
                sTitle = "Client Opening Date";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = sTitle;
            }
            return sTitle;
        }
        #endregion

        #region IBaseCntrl Interface
        public Control DefaultFocusableControl { get { return dtFromdate; } }

        /// <summary>
        /// Aborts the clients held in mclient, loutility and mOptionHistory and detaches their
        /// handlers. It then drops the lists, strings, editor settings and named layout elements,
        /// so these fields no longer hold references.
        /// </summary>
        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.GetProbablespanDetailsCompleted -= new EventHandler<GetProbablespanDetailsCompletedEventArgs>(mclient_GetProbablespanDetailsCompleted);
                mclient.GetClientOpeningDateCompleted -= new EventHandler<GetClientOpeningDateCompletedEventArgs>(mclient_GetClientOpeningDateCompleted);
                mclient.GetNavDetailsCompleted -= new EventHandler<GetNavDetailsCompletedEventArgs>(mclient_GetNavDetailsCompleted);
                mclient.InsertNavDetailsCompleted -= new EventHandler<InsertNavDetailsCompletedEventArgs>(mclient_InsertNavDetailsCompleted);
                mclient = null;
            }
            if (loutility != null)
            {
                loutility.Abort();
                loutility.FOGetExchListCompleted -= new EventHandler<FOGetExchListCompletedEventArgs>(loutility_FOGetExchListCompleted);
                loutility = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }
            // The grid source is cleared before the grid field itself is set to null below.
            grClientOpeningDate.ItemsSource = null;
            ccboStatus.ItemsSource = null;
            _ExchSpanMar = null;
            lstNavDet = null;            
            lstShortcutInfo = null;
            _lcSortedList = null;
            lstDet = null;
            lstExchange = null;
            lstClientOpeningDate = null;
            OptionName = null;
            UserAction = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lcDataType = null;
            lcColumnWidth = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            lcStatus = null;
            sRepHdr = null;
            lcExcelFilename = null;
            lcSheetName = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            lcMainMenu = null;
            lcMenuName = null;
            // Detaches the end-date validation handler before the editor reference is dropped.
            dtTodate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTodate_LostFocus);
            gcSMS = null;
            lnMenuUniqueID = 0;
            gridColGenerate = null;
            lcExchange = null;
            lcNewDate = null;
            lcIsincode = null;

            mainlayout = null;
            lgselection = null;
            lyDate = null;
            dtFromdate = null;
            dtTodate = null;
            lystatus = null;
            ccboStatus = null;
            lyDatePro = null;
            dtFrom = null;
            dtTo = null;
            lytotalchange = null;
            txtTotalChanges = null;
            lyAction = null;
            CRUD = null;
            lyCrud = null;
            crudOperation = null;
            lgGrid = null;
            grClientOpeningDate = null;
            grVwCOpeningDate = null;
            _CurrActionControl = null;
            this.DataContext = null;
        }
        #endregion
    }
}
