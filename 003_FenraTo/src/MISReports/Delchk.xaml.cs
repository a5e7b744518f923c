using AppControls;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Printing;
using TalteTra;
using DevExpress.Xpf.Printing;
using System.ServiceModel.Channels;
using System.Reflection;
using FenraTo.ReportDataProxy;
using FenraTo.MainReportProxy;
using FenraTo.AddonProxy;
using System.Globalization;
using DevExpress.Xpf.Grid;
using System.Windows.Input;
using FenraTo.MasterProxy;
using System.ComponentModel;
using System.Windows.Threading;
using FenraTo.Web.Reports;

namespace FenraTo.MISReports
{
    /// <summary>
    /// Interaction logic for Delchk.xaml
    /// </summary>
    public partial class Delchk : BaseControl, IBaseControl
    {
        #region "Field Declaration"
        /// <summary>
        /// Service clients. A new client is created for each request and stored here, so each field
        /// holds the latest one, and Dispose aborts whichever is still held.
        /// </summary>
        ReportDataProxy.MyServiceClient loReportSrv = null;
        MainReportProxy.MainReportsServiceClient loWebSrv = null;
        AddonProxy.AddonServiceClient mOptionHistory = null;
        MasterProxy.MasterServiceClient loMaster = null;

        /// <summary>
        /// Header check boxes, captured by their Loaded handlers so that Dispose can detach their
        /// Checked, Unchecked and Loaded events.
        /// </summary>
        private CheckBox chkSelectAll;
        private CheckBox chkSelectAllDel;
        /// <summary>
        /// Used only by GridColumnGenerator to build the grid columns from the pipe-separated
        /// strings below.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        MemoryStream loStream = null;
        /// <summary>
        /// The value the next NSelect sort click writes to every settlement entry. It is set true
        /// after settlements load and flipped after each toggle, so clicks alternate between
        /// select-all and clear-all.
        /// </summary>
        bool SortingFlag = false;
        /// <summary>
        /// ExcelClick exports only while this is false; Dispose resets it to false.
        /// </summary>
        bool lRefreshedClicked = false;
        /// <summary>
        /// Set when a checklist download succeeds and cleared once a double-click opens the zoom
        /// tab, so each download allows one zoom.
        /// </summary>
        bool ZoomFlag = false;
        /// <summary>
        /// True binds a downloaded checklist to the grid. PrintClick sets it false so the next
        /// download opens the print dialog instead, and the download completion sets it back to
        /// true.
        /// </summary>
        bool FocusFlag = true;
        /// <summary>
        /// _filter keeps the selected settlement text, with its trailing "; ", written when
        /// settlements are loaded; ExportDataGrid puts it in the Excel header.
        /// </summary>
        string lcFirmNumber = string.Empty, _filter = string.Empty;
        /// <summary>
        /// Settlement filter returned by Helper.ExchBookSettle in ExchDetail; DownloadData copies
        /// it into tcSettlementfilter and sends it with the checklist request.
        /// </summary>
        string tcTempSettlement = string.Empty;
        /// <summary>
        /// Out values written by Helper.ExchBookSettle on each ExchDetail call.
        /// </summary>
        string tcExchangecode = string.Empty;
        string tcBooktypecode = string.Empty;
        string tcSettlementfilter = string.Empty;
        int tnVallan = 0;
        /// <summary>
        /// Name of the last downloaded checklist file with ".txt" removed; the file-creation
        /// request and the window preview both pass it back to the server.
        /// </summary>
        string vZipFileName = string.Empty;
        /// <summary>
        /// Parallel pipe-separated strings for GridColumnGenerator: the n-th entry of each one
        /// describes the same column, so all six need the same entry count.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        string gcFileName = string.Empty;
        /// <summary>
        /// Column whose city lookup setCityCol installed last; the popup handlers test it for
        /// "CCORRCITY" to choose between the correspondence and main address fields.
        /// </summary>
        string CurrColName = string.Empty;
        /// <summary>
        /// Checklist rows from the last download, or the rows given to the list constructor; the
        /// Zoom and default save path reads Active and MarkDel from it.
        /// </summary>
        List<SCDelChk> FillDelchk = null;
        /// <summary>
        /// Settlement entries for the chosen date, with GROUPCODE "OK" entries removed; NSelect
        /// marks the entries picked in leExchBookType.
        /// </summary>
        List<getSettlementMaster> _listSettlementEntity = new List<getSettlementMaster>();
        /// <summary>
        /// Rows for the shortcut key panel. ShortCutBind recreates the list, so the Save entries
        /// the constructor adds must come after that call.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Output choices shown in the print dialog, holding every choice except "Screen".
        /// </summary>
        List<tblld> _MainList = null;
        /// <summary>
        /// True only when built by the date-and-settlement constructor; it turns off the NSelect
        /// sort toggle.
        /// </summary>
        bool isbillgendelchk = false;
        /// <summary>
        /// Mode name, set only in the list constructor; it stays empty for the checklist, which
        /// then takes the default branches.
        /// </summary>
        string OptionName = string.Empty;
        /// <summary>
        /// Current upload of save data; its handlers detach themselves when the upload ends or
        /// fails.
        /// </summary>
        Uploader objUploader = null;
        /// <summary>
        /// ModMarginMoneySC rows given to the constructor. The grid binds a sorted new list of the
        /// same row objects, and later handlers read grdDelChk.ItemsSource rather than this field.
        /// </summary>
        List<ModMarginMoneySC> loGrid = null;
        /// <summary>
        /// Modal print-option window made by PrintFunction and closed by BasicButtons_OkClick.
        /// </summary>
        BaseDXWindow dxBillPrint = null;
        #endregion
        /// <summary>
        /// Builds the editing modes. When either list has rows, the mode comes from OptionName, and
        /// empty text means "Zoom"; when neither has rows, the checklist layout is shown dated
        /// today. The ActAsTabControl check reads the parameter because the field is still empty at
        /// that point.
        /// </summary>
        public Delchk(List<SCDelChk> FillDelchk = null, List<ModMarginMoneySC> loGrid = null, string OptionName = "")
        {
            #region "Existing Initial Constructor"
            try
            {
                if (OptionName == "ClMargZoom")
                    base.ActAsTabControl = true;
                // Must run first, since every statement below uses controls it creates.
                InitializeComponent();
                this.FillDelchk = FillDelchk;
                this.loGrid = loGrid;
                // ShortCutBind creates lstShortcutInfo, which the mode branches below add a Save
                // entry to, so it has to run before them.
                ShortCutBind();
                _CurrActionControl = navCrud;
                // Wires the refresh, export, print, OK and info delegates; Save is wired further
                // down, and only for the row modes.
                ButtonFuncCall();
                // Excel export stays off until a checklist download returns rows.
                navCrud.EnableButton(ButtonType.ExportToExcel, false);
                // Rows in either list select an editing mode; both lists null or empty fall
                // through to the checklist layout.
                if ((FillDelchk != null && FillDelchk.Count > 0) || ((loGrid != null) && loGrid.Count > 0))
                {
                    if (!string.IsNullOrWhiteSpace(OptionName))
                        this.OptionName = OptionName;
                    else
                        this.OptionName = "Zoom";
                    // The date and settlement pickers serve only the checklist, so the editing
                    // modes hide them, hide print, export and refresh, and route Save to
                    // CommandSave.
                    lytTransactionDate.Visibility = lytRefDate.Visibility = lytExchBookType.Visibility = System.Windows.Visibility.Collapsed;
                    navCrud.ShowPrint = navCrud.ShowExportToExcel = navCrud.ShowRefresh = false;
                    navCrud.ShowSave = true;
                    navCrud.SaveFunc = CommandSave;
                    // Must run after OptionName is set and before the Columns[...] lookups below,
                    // because those columns exist only once it has built them from the mode's
                    // strings.
                    GridColumnGenerator();
                    if (this.OptionName == "ClMargZoom")
                    {
                        // Adds a Save row to the shortcut list that the last statement of the
                        // constructor displays.
                        lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "CLIENTEDT, SETUPACCOUNTADD" });
                        // OrderBy with ToList gives a new list sorted by client name; that list,
                        // not the field, becomes the grid source.
                        loGrid = loGrid.OrderBy(x => x.CCLIENTNAME).ToList();
                        grdDelChk.ItemsSource = loGrid;
                        // Only the five flag columns and the margin account column become
                        // editable. The flag headers use the gridHeader1 to gridHeader5 templates
                        // from this control's resources.
                        grdDelChk.Columns["CMarginsep"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdDelChk.Columns["CMarginsep"].HeaderTemplate = this.Resources["gridHeader4"] as DataTemplate;
                        grdDelChk.Columns["CChargecf"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdDelChk.Columns["CChargecf"].HeaderTemplate = this.Resources["gridHeader5"] as DataTemplate;
                        grdDelChk.Columns["CCspanextra"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdDelChk.Columns["CCspanextra"].HeaderTemplate = this.Resources["gridHeader1"] as DataTemplate;
                        grdDelChk.Columns["CCincludemtmmargin"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdDelChk.Columns["CCincludemtmmargin"].HeaderTemplate = this.Resources["gridHeader2"] as DataTemplate;
                        grdDelChk.Columns["CCpostmargintomarginaccount"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdDelChk.Columns["CCpostmargintomarginaccount"].HeaderTemplate = this.Resources["gridHeader3"] as DataTemplate;
                        // The margin account column uses the ButtonEdit cell template from the
                        // grid's own resources.
                        grdDelChk.Columns["CClifomarac"].CellTemplate = grdDelChk.Resources["ButtonEdit"] as DataTemplate;
                        grdDelChk.Columns["CClifomarac"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        // Edits to any of these columns reach the final branch of
                        // grvwDelChk_CellValueChanged, which sets ValueEdited so that CommandSave
                        // sends the row.
                        grvwDelChk.CellValueChanged += grvwDelChk_CellValueChanged;
                    }
                    else if (this.OptionName == "ClExtraBrok")
                    {
                        loGrid = loGrid.OrderBy(x => x.CCLIENTNAME).ToList();
                        // Numbers NCLISTT 1, 2, 3 and so on in client-name order.
                        // grvwDelChk_CellValueChanged uses it to tell the edited row apart from
                        // other rows with the same key.
                        int id = 0;
                        foreach (ModMarginMoneySC item in loGrid)
                        {
                            ModMarginMoneySC objMoney = item;
                            objMoney.NCLISTT = id = id + 1;
                        }
                        grdDelChk.ItemsSource = loGrid;
                        // Only the validity date can be edited at first; ChargeCode becomes
                        // editable when the charge code reply installs its lookup.
                        grdDelChk.Columns["dvalidupto"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        loMaster = ServiceFactory.CreateMasterClient();
                        loMaster.GetChargeCodeMasterCompleted += loMaster_GetChargeCodeMasterCompleted;
                        // No user state is passed, so the completion handler takes its charge code
                        // branch. IsLoading stays true until that reply arrives.
                        loMaster.GetChargeCodeMasterAsync("tblchargesmaster");
                        base.IsLoading = true;
                        grvwDelChk.CellValueChanged += grvwDelChk_CellValueChanged;
                        // ShowingEditor limits which validity dates may be edited.
                        grvwDelChk.ShowingEditor += grvwDelChk_ShowingEditor;
                    }
                    else if ((this.OptionName == "ClStampVer") || (this.OptionName == "ClGSTDet"))
                    {
                        lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SETUPACCOUNTEDIT" });
                        // Sorts by client name, then gives the address columns regex masks.
                        // Address lines allow uppercase letters, digits, space and the listed
                        // punctuation, 1 to 45 characters; city allows 20 and state 25 characters;
                        // country allows [A-Z0-9_-]; pincode allows 1 to 7 digits or hyphens.
                        // MaskUseAsDisplayFormat shows values in the masked form.
                        loGrid = loGrid.OrderBy(x => x.CCLIENTNAME).ToList();

                        (grdDelChk.Columns["CADDRESS1"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask = @"[/A-Z0-9$\ \[\] \-_.+!*'(),?:@=~#%^|;{}><&//]{1,45}";
                        (grdDelChk.Columns["CADDRESS1"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        (grdDelChk.Columns["CADDRESS1"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
                        grdDelChk.Columns["CADDRESS1"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        (grdDelChk.Columns["CADDRESS2"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask = @"[/A-Z0-9$\ \[\] \-_.+!*'(),?:@=~#%^|;{}><&//]{1,45}";
                        (grdDelChk.Columns["CADDRESS2"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        (grdDelChk.Columns["CADDRESS2"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
                        grdDelChk.Columns["CADDRESS2"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        (grdDelChk.Columns["CADDRESS3"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask = @"[/A-Z0-9$\ \[\] \-_.+!*'(),?:@=~#%^|;{}><&//]{1,45}";
                        (grdDelChk.Columns["CADDRESS3"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        (grdDelChk.Columns["CADDRESS3"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
                        grdDelChk.Columns["CADDRESS3"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        (grdDelChk.Columns["CCITYNONINDIA"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask =
                            (grdDelChk.Columns["CCITY"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask = @"[/A-Z0-9$\ \[\] \-_.+!*'(),?:@=~#%^|;{}><&//]{1,20}";

                        (grdDelChk.Columns["CCITYNONINDIA"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType =
                            (grdDelChk.Columns["CCITY"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                        (grdDelChk.Columns["CCITYNONINDIA"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat =
                            (grdDelChk.Columns["CCITY"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;

                        // City and state each have a main column and a non-India column sharing
                        // one mask; grvwDelChk_ShowingEditor later decides, row by row, which
                        // column of each pair may be edited.
                        grdDelChk.Columns["CCITYNONINDIA"].AllowEditing =
                            grdDelChk.Columns["CCITY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        (grdDelChk.Columns["CCOUNTRY"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask = @"[A-Z0-9_-]{1,45}";
                        (grdDelChk.Columns["CCOUNTRY"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        (grdDelChk.Columns["CCOUNTRY"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
                        grdDelChk.Columns["CCOUNTRY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        (grdDelChk.Columns["CSTATENONINDIA"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask =
                         (grdDelChk.Columns["CSTATE"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask = @"[/A-Z0-9$\ \[\] \-_.+!*'()|;{}>//;]{1,25}";

                        (grdDelChk.Columns["CSTATENONINDIA"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType =
                         (grdDelChk.Columns["CSTATE"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                        (grdDelChk.Columns["CSTATENONINDIA"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat =
                        (grdDelChk.Columns["CSTATE"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
                        grdDelChk.Columns["CSTATENONINDIA"].AllowEditing =
                        grdDelChk.Columns["CSTATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        (grdDelChk.Columns["NPINCODE"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask = @"[0-9-]{1,7}";
                        (grdDelChk.Columns["NPINCODE"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        (grdDelChk.Columns["NPINCODE"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
                        grdDelChk.Columns["NPINCODE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        // GST mode also masks the contact and correspondence columns.
                        if (this.OptionName == "ClGSTDet")
                            fnGSTCol();
                        grvwDelChk.ShowingEditor += grvwDelChk_ShowingEditor;
                        grvwDelChk.CellValueChanged += grvwDelChk_CellValueChanged;

                        loMaster = ServiceFactory.CreateMasterClient();
                        loMaster.GetChargeCodeMasterCompleted += loMaster_GetChargeCodeMasterCompleted;
                        // The second argument is the user state "CityCountryState", which sends
                        // the reply to the lookup branch that fills the country, state and city
                        // lists these editors need.
                        loMaster.GetChargeCodeMasterAsync("CityCountryState", "CityCountryState");

                        // Rows whose trimmed country is set and is not INDIA get their state and
                        // city moved into the non-India columns, and the main columns are blanked
                        // to fit the ShowingEditor rules. Example: CCOUNTRY "UK", CSTATE "X",
                        // CCITY "Y" gives CSTATENONINDIA "X", CCITYNONINDIA "Y", CSTATE "" and
                        // CCITY "". A blank country leaves the row unchanged.
                        foreach (ModMarginMoneySC item in loGrid)
                        {
                            ModMarginMoneySC objMoney = item;
                            if (!string.IsNullOrWhiteSpace(objMoney.CCOUNTRY) && (objMoney.CCOUNTRY.Trim() != "INDIA"))
                            {
                                objMoney.CSTATENONINDIA = objMoney.CSTATE;
                                objMoney.CCITYNONINDIA = objMoney.CCITY;

                                objMoney.CCITY = objMoney.CSTATE = "";
                            }
                        }

                        // Binds only after the rows have been reshuffled, so the grid shows the
                        // moved values.
                        grdDelChk.ItemsSource = loGrid;
                        base.IsLoading = true;
                    }
                    else
                    {
                        // Any other mode name, "Zoom" included, means SCDelChk rows: they are
                        // sorted by client name and only Active and MarkDel can be edited, with
                        // headers from this control's resource templates.
                        FillDelchk = FillDelchk.OrderBy(x => x.CLIENTNAME).ToList();
                        grdDelChk.ItemsSource = FillDelchk;
                        grdDelChk.Columns["Active"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdDelChk.Columns["Active"].HeaderTemplate = this.Resources["gridHeaderTemplateActive"] as DataTemplate;
                        grdDelChk.Columns["MarkDel"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdDelChk.Columns["MarkDel"].HeaderTemplate = this.Resources["gridHeaderTemplateDelivery"] as DataTemplate;
                    }
                }
                else
                {
                    // Checklist layout with today's date; nothing is downloaded until settlements
                    // are picked.
                    GridColumnGenerator();
                    FillControls();
                }
                // Shows the shortcut list, including any Save entry added above.
                ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            }
            catch (Exception Ex)
            {
                #region "Error Writer"
                // Errors are logged and not rethrown, so the control is still returned even if
                // set-up stopped partway.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                #endregion
            }
            #endregion
        }
        /// <summary>
        /// Replaces the column's editor with a new TextEditSettings holding a regex mask of 1 to
        /// NoOfChar characters, then enables editing. "Number" allows digits only; "AllChar", ""
        /// and any other value give the address character set. Example: ("NCORRPINCODE", "Number",
        /// 7) gives [0-9]{1,7}. Earlier settings on the column are discarded, and
        /// MaskUseAsDisplayFormat is left unset.
        /// </summary>
        void TextboxSett(string Co0lName, string Masktype, int NoOfChar)
        {
            DevExpress.Xpf.Editors.Settings.TextEditSettings textSettings = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
            switch (Masktype)
            {
                case "AllChar":
                    textSettings.Mask = @"[/A-Z0-9$\ \[\] \-_.+!*'(),?:@=~#%^|;{}><&//]{1,"+ NoOfChar + "}";
                    break;
                case "Number":
                    textSettings.Mask = @"[0-9]{1," + NoOfChar + "}";
                    break;
                default:
                    textSettings.Mask = @"[/A-Z0-9$\ \[\] \-_.+!*'(),?:@=~#%^|;{}><&//]{1," + NoOfChar + "}";
                    break;
            }
            textSettings.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
            grdDelChk.Columns[Co0lName].EditSettings = textSettings;
            grdDelChk.Columns[Co0lName].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
        }
        /// <summary>
        /// Masks the contact and correspondence columns for GST mode. CCORRCOUNTRY and CCORRSTATE
        /// are given combo boxes later, when the city-country-state reply replaces these editors.
        /// </summary>
        private void fnGSTCol()
        {
            TextboxSett("TEL1", "AllChar", 500);
            TextboxSett("TEL2", "AllChar", 500);
            TextboxSett("TEL3", "AllChar", 500);
            TextboxSett("FAX", "AllChar", 15);
            TextboxSett("MOBILE", "AllChar", 100);
            TextboxSett("PAGER", "AllChar", 12);
            TextboxSett("REFERRED", "", 30);

            TextboxSett("CCORRADDRESS1", "", 45);
            TextboxSett("CCORRADDRESS2", "", 45);
            TextboxSett("CCORRADDRESS3", "", 45);
            TextboxSett("CCORRCITY", "", 20);
            TextboxSett("NCORRPINCODE", "Number", 7);
            TextboxSett("CCORRCOUNTRY", "", 25);
            TextboxSett("CCORRSTATE", "", 25);
            TextboxSett("CCORRCITYNONINDIA", "", 25);
            TextboxSett("CCORRSTATENONINDIA", "", 25);
        }
        /// <summary>
        /// Installs a lookup over the whole city list, showing and storing Ccity, and records the
        /// column in CurrColName. Narrowing to the row's state happens in mLookUpEdit__PopupOpened.
        /// listlookupcitymaster must already be loaded.
        /// </summary>
        private void setCityCol(string cState, string ColName = "CCITY")
        {
            CurrColName = ColName;
            DevExpress.Xpf.Grid.LookUp.LookUpEditSettings cCITYSettings = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
            cCITYSettings.AutoComplete = true;
            cCITYSettings.PopupWidth = 300;
            // The lookup's default button is what hooks the popup handlers that filter and check
            // the chosen city.
            cCITYSettings.DefaultButtonClick += new RoutedEventHandler(lebrokcode3_DefaultButtonClick);

            cCITYSettings.ItemsSource = listlookupcitymaster;
            cCITYSettings.DisplayMember = "Ccity";
            cCITYSettings.ValueMember = "Ccity";
            grdDelChk.Columns[ColName].EditSettings = cCITYSettings;
        }

        /// <summary>
        /// On each default button click, stores the editor in mLookUpEdit and subscribes its
        /// PopupOpened and PopupClosed handlers, unless the base control reports isClosing.
        /// </summary>
        void lebrokcode3_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (sender != null && !isClosing)
            {
                mLookUpEdit = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                if (mLookUpEdit != null)
                {
                    mLookUpEdit.PopupOpened += new RoutedEventHandler(mLookUpEdit__PopupOpened);
                    mLookUpEdit.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(mLookUpEdit__PopupClosed);
                }
            }
        }
        /// <summary>
        /// The lookup editor clicked last. PopupOpened reads its inner grid, and Dispose detaches
        /// from it.
        /// </summary>
        DevExpress.Xpf.Grid.LookUp.LookUpEdit mLookUpEdit = null;
        /// <summary>
        /// After a pick, finds the chosen city in listlookupcitymaster by trimmed name. If that
        /// city's state differs from the row's state, it puts back the value saved when the popup
        /// opened and shows a message. Example: row state "A" and a city listed under "B" is
        /// reverted.
        /// </summary>
        private void mLookUpEdit__PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            ModMarginMoneySC loCurrentRow = grdDelChk.SelectedItem as ModMarginMoneySC;
            if (loCurrentRow != null)
            {
                if (CurrColName == "CCORRCITY")
                {
                    // FirstOrDefault gives null when the typed text matches no city, and such a
                    // value is not checked against the state.
                    getCityStateLookupSCLocal selectedCity = listlookupcitymaster.Where(x => x.Ccity.Trim() == Convert.ToString(e.EditValue).Trim()).FirstOrDefault();

                    if (selectedCity != null && selectedCity.Cstate.Trim() != loCurrentRow.CCORRSTATE.Trim())
                    {
                        grdDelChk.SetCellValue(grvwDelChk.FocusedRowHandle, CurrColName, lcOldCity);
                        (grdDelChk.SelectedItem as ModMarginMoneySC).CCORRCITY = lcOldCorrCity;
                        grdDelChk.RefreshRow(grvwDelChk.FocusedRowHandle);
                        grdDelChk.RefreshData();
                        AppControls.MessageHelper.Show("Selected city does not belongs to Correspandence State");
                    }
                }
                else
                {
                    // Same check for the main city against CSTATE, restoring lcOldCity.
                    getCityStateLookupSCLocal selectedCity = listlookupcitymaster.Where(x => x.Ccity.Trim() == Convert.ToString(e.EditValue).Trim()).FirstOrDefault();

                    if (selectedCity != null && selectedCity.Cstate.Trim() != loCurrentRow.CSTATE.Trim())
                    {
                        grdDelChk.SetCellValue(grvwDelChk.FocusedRowHandle, CurrColName, lcOldCity);
                        (grdDelChk.SelectedItem as ModMarginMoneySC).CCITY = lcOldCity;
                        grdDelChk.RefreshRow(grvwDelChk.FocusedRowHandle);
                        grdDelChk.RefreshData();
                        AppControls.MessageHelper.Show("Selected city does not belongs to State");
                    }
                }
            }

        }

        /// <summary>
        /// Values captured in mLookUpEdit__PopupOpened so that mLookUpEdit__PopupClosed can restore
        /// them.
        /// </summary>
        string lcOldCorrCity = string.Empty;
        string lcOldCity = string.Empty;
        /// <summary>
        /// Sets the auto filter on the lookup grid's Cstate column to the row's state, so the popup
        /// lists only that state's cities, and saves the current city for a possible revert.
        /// </summary>
        private void mLookUpEdit__PopupOpened(object sender, RoutedEventArgs e)
        {
            GridControl gridLookUpEdit = mLookUpEdit.GetGridControl();
            ModMarginMoneySC loCurrentRow = grdDelChk.SelectedItem as ModMarginMoneySC;
            if (loCurrentRow != null)
            {
                if (CurrColName == "CCORRCITY")
                {
                    lcOldCorrCity = loCurrentRow.CCORRCITY;
                    gridLookUpEdit.Columns["Cstate"].AutoFilterValue = loCurrentRow.CCORRSTATE;
                }
                else
                {
                    lcOldCity = loCurrentRow.CCITY;
                    gridLookUpEdit.Columns["Cstate"].AutoFilterValue = loCurrentRow.CSTATE;
                }
            }
        }
        /// <summary>
        /// Filled only by the CityCountryState reply. The city list is copied into the local type,
        /// keeping just Ccity and Cstate.
        /// </summary>
        List<getCityStateLookupSC> listlookupcountrymaster = null;
        List<getCityStateLookupSC> listlookupstatemaster = null;
        List<getCityStateLookupSCLocal> listlookupcitymaster = null;
        /// <summary>
        /// Combo box over the country list for CCOUNTRY, showing and storing Ccountry.
        /// </summary>
        void IndiaCntry()
        {
            DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings cHQCityComboSettings = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
            cHQCityComboSettings.AutoComplete = true;
            cHQCityComboSettings.PopupWidth = 300;
            cHQCityComboSettings.ItemsSource = listlookupcountrymaster;
            cHQCityComboSettings.DisplayMember = "Ccountry";
            cHQCityComboSettings.ValueMember = "Ccountry";
            grdDelChk.Columns["CCOUNTRY"].EditSettings = cHQCityComboSettings;
        }
        /// <summary>
        /// Combo box over the state list for CSTATE, showing and storing Cstate.
        /// </summary>
        void IndiaState()
        {
            DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings cHQCityComboSettings = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
            cHQCityComboSettings.AutoComplete = true;
            cHQCityComboSettings.PopupWidth = 300;
            cHQCityComboSettings.ItemsSource = listlookupstatemaster;
            cHQCityComboSettings.DisplayMember = "Cstate";
            cHQCityComboSettings.ValueMember = "Cstate";
            grdDelChk.Columns["CSTATE"].EditSettings = cHQCityComboSettings;
        }
        /// <summary>
        /// Handles both GetChargeCodeMaster requests and detaches first, so one reply runs it once.
        /// A decoded reply with user state "CityCountryState" fills the lookup lists; otherwise the
        /// reply is decoded as charge codes. A CityCountryState reply that fails to decode also
        /// falls to the charge code branch.
        /// </summary>
        void loMaster_GetChargeCodeMasterCompleted(object sender, GetChargeCodeMasterCompletedEventArgs e)
        {
            loMaster.GetChargeCodeMasterCompleted -= loMaster_GetChargeCodeMasterCompleted;
            base.IsLoading = false;
            List<getchargecodemaster> loResult = null;
            List<ListContainer> ListMain = null;
            if (DeCompressor.ErrorHandle(e.Error) && Convert.ToString(e.UserState) == "CityCountryState" && DeCompressor.Execute(e.Result, e.Error, out ListMain))
            {
                // The reply's containers are read by position: 0 countries, 1 states, 2 cities.
                listlookupcountrymaster = DeCompressor.Execute<List<getCityStateLookupSC>>(ListMain[0].ListItem);
                listlookupstatemaster = DeCompressor.Execute<List<getCityStateLookupSC>>(ListMain[1].ListItem);
                List<getCityStateLookupSC> listlookupcitymasternew = DeCompressor.Execute<List<getCityStateLookupSC>>(ListMain[2].ListItem);

                listlookupcitymaster = new List<getCityStateLookupSCLocal>();
                foreach (var item in listlookupcitymasternew)
                {
                    listlookupcitymaster.Add(new getCityStateLookupSCLocal { Ccity = item.Ccity, Cstate = item.Cstate });
                }
                // The main country combo is always installed; GST mode also gets correspondence
                // country and state combos.
                IndiaCntry();
                if (OptionName == "ClGSTDet")
                {
                    DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings cHQCityComboSettings = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                    cHQCityComboSettings.AutoComplete = true;
                    cHQCityComboSettings.PopupWidth = 300;
                    cHQCityComboSettings.ItemsSource = listlookupcountrymaster;
                    cHQCityComboSettings.DisplayMember = "Ccountry";
                    cHQCityComboSettings.ValueMember = "Ccountry";
                    grdDelChk.Columns["CCORRCOUNTRY"].EditSettings = cHQCityComboSettings;

                    DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings cHQStateComboSettings = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                    cHQStateComboSettings.AutoComplete = true;
                    cHQStateComboSettings.PopupWidth = 300;
                    cHQStateComboSettings.ItemsSource = listlookupstatemaster;
                    cHQStateComboSettings.DisplayMember = "Cstate";
                    cHQStateComboSettings.ValueMember = "Cstate";
                    grdDelChk.Columns["CCORRSTATE"].EditSettings = cHQStateComboSettings;
                }
            }
            else if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out loResult))
            {
                // Lookup over the charge codes for ChargeCode, which becomes editable only now.
                DevExpress.Xpf.Grid.LookUp.LookUpEditSettings JobCode = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
                JobCode.AutoComplete = true;
                JobCode.PopupWidth = 300;
                JobCode.ItemsSource = loResult;
                JobCode.DisplayMember = "ChargeCode";
                JobCode.ValueMember = "ChargeCode";
                grdDelChk.Columns["ChargeCode"].EditSettings = JobCode;
                grdDelChk.Columns["ChargeCode"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                // Date editor for the validity date, with dd/MM/yyyy mask and display and an
                // advancing caret.
                DevExpress.Xpf.Editors.Settings.DateEditSettings dateEditSettings = new DevExpress.Xpf.Editors.Settings.DateEditSettings();
                dateEditSettings.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                dateEditSettings.Mask = "dd/MM/yyyy";
                dateEditSettings.DisplayFormat = "dd/MM/yyyy";
                dateEditSettings.MaskUseAsDisplayFormat = true;
                grdDelChk.Columns["dvalidupto"].EditSettings = dateEditSettings;
            }
        }
        /// <summary>
        /// Fires when the margin account code editor loses focus. A non-blank code is looked up
        /// on the server, and an unknown one is cleared in the completion handler.
        /// </summary>
        private void txtClientcode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Runs only for validation raised by losing focus; other update sources are ignored.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                ModMarginMoneySC objMoney = grdDelChk.SelectedItem as ModMarginMoneySC;
                if (!string.IsNullOrWhiteSpace(objMoney.CClifomarac))
                {
                    // Starts an account lookup on a new master client;
                    // loMaster_GetSetupAccountsMasterCompleted handles the reply.
                    loMaster = ServiceFactory.CreateMasterClient();
                    loMaster.GetSetupAccountsMasterCompleted += loMaster_GetSetupAccountsMasterCompleted;
                    loMaster.GetSetupAccountsMasterAsync(0, false, true, objMoney.CClifomarac, "");
                }
            }
        }

        /// <summary>
        /// Reads the account details from the second container, ListMain[1]. An empty list means an
        /// unknown code: a message is shown and the code is cleared in both the row object and the
        /// grid cell. The row cleared is the one selected when the reply arrives.
        /// </summary>
        void loMaster_GetSetupAccountsMasterCompleted(object sender, GetSetupAccountsMasterCompletedEventArgs e)
        {
            loMaster.GetSetupAccountsMasterCompleted -= loMaster_GetSetupAccountsMasterCompleted;
            base.IsLoading = false;
            List<ListContainer> ListMain = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListMain))
            {
                List<GetSetupAccountsDetails> loResult = DeCompressor.Execute<List<GetSetupAccountsDetails>>(ListMain[1].ListItem);
                if (loResult.Count == 0)
                {
                    AppControls.MessageHelper.Show("Account Code does not exist", "Data Not found");
                    ModMarginMoneySC objMoney = grdDelChk.SelectedItem as ModMarginMoneySC;
                    objMoney.CClifomarac = "";
                    grdDelChk.SetCellValue(grvwDelChk.FocusedRowHandle, grdDelChk.Columns["CClifomarac"], "");
                    grdDelChk.RefreshRow(grvwDelChk.FocusedRowHandle);
                    grdDelChk.RefreshData();
                }
            }
        }
        /// <summary>
        /// Decides, per row, which state and city columns may be edited, comparing the country
        /// exactly with "INDIA". Example: a row with country INDIA cannot edit CSTATENONINDIA, and
        /// a row with country "UK" cannot edit CSTATE. Before state and city edits it installs the
        /// matching editors. In ClExtraBrok a validity date may be edited only while blank or
        /// 31/12/2999.
        /// </summary>
        void grvwDelChk_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            ModMarginMoneySC loCurrentRow = grdDelChk.SelectedItem as ModMarginMoneySC;

            if ((loCurrentRow.CCOUNTRY == "INDIA" && (e.Column.FieldName == "CSTATENONINDIA" || e.Column.FieldName == "CCITYNONINDIA")) ||
              (loCurrentRow.CCORRCOUNTRY == "INDIA" && (e.Column.FieldName == "CCORRSTATENONINDIA" || e.Column.FieldName == "CCORRCITYNONINDIA"))
                )
            {
                // Non-India columns are closed for rows whose country is INDIA.
                e.Cancel = true;
            }
            else if (((e.Column.FieldName == "CSTATE" && loCurrentRow.CCOUNTRY != "INDIA") ||
                      (e.Column.FieldName == "CCITY" && loCurrentRow.CCOUNTRY != "INDIA")) ||
                   ((e.Column.FieldName == "CCORRSTATE" && loCurrentRow.CCORRCOUNTRY != "INDIA") ||
                      (e.Column.FieldName == "CCORRCITY" && loCurrentRow.CCORRCOUNTRY != "INDIA"))
                   )
            {
                // Main state and city columns are closed for rows whose country is not INDIA.
                e.Cancel = true;
            }
            else if (e.Column.FieldName == "CSTATE")
            {
                // The country is INDIA here, since other countries were cancelled above, so
                // getCountr installs the combo editors.
                getCountr(loCurrentRow.CCOUNTRY);
            }
            else if (e.Column.FieldName == "CCITY")
            {
                getCountr(loCurrentRow.CCOUNTRY);
                if (loCurrentRow != null)
                {
                    // Installs the city lookup; its popup narrows cities to this row's state.
                    setCityCol(loCurrentRow.CSTATE);
                }
            }
            else if (e.Column.FieldName == "CCORRCITY")
            {
                // The correspondence city uses the same lookup, and CurrColName switches the popup
                // handlers to the correspondence fields.
                setCityCol(loCurrentRow.CCORRSTATE, "CCORRCITY");
            }
            else if (OptionName == "ClExtraBrok" && e.Column.FieldName == "dvalidupto" && e.Value != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && Convert.ToDateTime(e.Value).ToString("dd/MM/yyyy") != "31/12/2999")
                e.Cancel = true;
        }
        /// <summary>
        /// Puts the [A-Z0-9_-]{1,45} mask on CCITY's current editor and enables editing; the cast
        /// expects that editor to be a TextEditSettings.
        /// </summary>
        void getCity()
        {
            (grdDelChk.Columns["CCITY"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask = @"[A-Z0-9_-]{1,45}";
            (grdDelChk.Columns["CCITY"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
            (grdDelChk.Columns["CCITY"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
            grdDelChk.Columns["CCITY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
        }
        /// <summary>
        /// Same mask and editing for CSTATE.
        /// </summary>
        void getState()
        {
            (grdDelChk.Columns["CSTATE"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).Mask = @"[A-Z0-9_-]{1,45}";
            (grdDelChk.Columns["CSTATE"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
            (grdDelChk.Columns["CSTATE"].EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
            grdDelChk.Columns["CSTATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
        }
        /// <summary>
        /// Blanks state and city on the selected row, in both the object and the grid cells, then
        /// returns both columns to masked text editing.
        /// </summary>
        void NonIndia()
        {
            ModMarginMoneySC loCurrentRow = grdDelChk.SelectedItem as ModMarginMoneySC;
            loCurrentRow.CSTATE = "";
            loCurrentRow.CCITY = "";
            grdDelChk.SetCellValue(grvwDelChk.FocusedRowHandle, "CSTATE", "");
            grdDelChk.SetCellValue(grvwDelChk.FocusedRowHandle, "CCITY", "");
            getState();
            getCity();
        }
        /// <summary>
        /// Trims the country first. Any value other than INDIA clears state and city through
        /// NonIndia; INDIA installs the country and state combos. Example: " INDIA " gives the
        /// combos.
        /// </summary>
        void getCountr(string lcCountry)
        {
            if (lcCountry.Trim() != "INDIA")
                NonIndia();
            else
            {
                IndiaCntry();
                IndiaState();
            }
        }
        /// <summary>
        /// In ClExtraBrok, a changed validity date checks for duplicates and may append a new row.
        /// A country change resets editors, and a state change fills in a city. Any other column
        /// marks the row for saving.
        /// </summary>
        void grvwDelChk_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (OptionName == "ClExtraBrok" && e.Column.FieldName == "dvalidupto" && e.OldValue != e.Value)
            {
                // Reads the focused row's key values: exchange, charge code, date and book type.
                List<ModMarginMoneySC> loGrid = (List<ModMarginMoneySC>)grdDelChk.ItemsSource;
                string lcExchBrok = (string)grdDelChk.GetCellValue(grvwDelChk.FocusedRowHandle, "CEXCHCODE"),
                    lcJobBrok = (string)grdDelChk.GetCellValue(grvwDelChk.FocusedRowHandle, "ChargeCode");
                DateTime lcGridValue = (DateTime)grdDelChk.GetCellValue(grvwDelChk.FocusedRowHandle, "dvalidupto");
                string lnBookTypeCode = (string)grdDelChk.GetCellValue(grvwDelChk.FocusedRowHandle, "CBOOKTYPE");

                // A date set to 31/12/2999 needs no check or new row.
                if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                {
                    return;
                }
                // Looks for another row, with a different NCLISTT, that has the same exchange,
                // book type, charge code and date.
                var loOldCurrentRow = loGrid.Where(i => i.CEXCHCODE == lcExchBrok && i.CBOOKTYPE == lnBookTypeCode && i.ChargeCode == lcJobBrok && i.dvalidupto == lcGridValue && i.NCLISTT != (double)grdDelChk.GetCellValue(grvwDelChk.FocusedRowHandle, "NCLISTT")).SingleOrDefault();

                // A duplicate is reported and the row's date is set back to 31/12/2999.
                if (loOldCurrentRow != null)
                {
                    AppControls.MessageHelper.Show("Record Already Exist");
                    grdDelChk.SetCellValue(e.RowHandle, "ChargeCode", lcJobBrok);
                    grdDelChk.SetCellValue(e.RowHandle, "dvalidupto", "31/12/2999");
                    grdDelChk.RefreshRow(e.RowHandle);
                    grdDelChk.RefreshData();
                    return;
                }
                if (loOldCurrentRow == null)
                {
                    // No duplicate: if this exchange and book type still have a 31/12/2999 row,
                    // nothing is added. Example: the only row for an exchange and book type moves
                    // from 31/12/2999 to an earlier date, none is left, and a new 31/12/2999 row
                    // is appended.
                    List<ModMarginMoneySC> loCurrentRowNew = loGrid.Where(p => p.CEXCHCODE == lcExchBrok && p.CBOOKTYPE == lnBookTypeCode && p.dvalidupto.ToString("dd/MM/yyyy") == "31/12/2999").ToList();
                    if (loCurrentRowNew.Count > 0)
                    {
                        return;
                    }
                    // The new row copies client, exchange, book type, settlement and charge code,
                    // with nbroktranno 0 and ValueEdited true so that CommandSave sends it.
                    loGrid.Add(new ModMarginMoneySC
                    {
                        CEXCHCODE = lcExchBrok,
                        CBOOKTYPE = lnBookTypeCode,
                        CBOOKTYPECODE = (string)grdDelChk.GetCellValue(grvwDelChk.FocusedRowHandle, "CBOOKTYPECODE"),
                        CCLIENTCODE = (string)grdDelChk.GetCellValue(grvwDelChk.FocusedRowHandle, "CCLIENTCODE"),
                        CCLIENTNAME = (string)grdDelChk.GetCellValue(grvwDelChk.FocusedRowHandle, "CCLIENTNAME"),
                        NSETTLEMENT = (double)grdDelChk.GetCellValue(grvwDelChk.FocusedRowHandle, "NSETTLEMENT"),
                        ChargeCode = (string)grdDelChk.GetCellValue(grvwDelChk.FocusedRowHandle, "ChargeCode"),
                        dvalidupto = Convert.ToDateTime("31/12/2999"),
                        nbroktranno = 0,
                        ValueEdited = true,
                    });
                    // The edited row is marked too, so both rows are saved.
                    ModMarginMoneySC objMoney = grdDelChk.SelectedItem as ModMarginMoneySC;
                    objMoney.ValueEdited = true;
                    // Rebinds the list, moves to the appended last row and closes the editor.
                    grdDelChk.ItemsSource = loGrid;
                    grvwDelChk.MoveLastRow();
                    grdDelChk.RefreshData();
                    grvwDelChk.CloseEditor();
                }
            }
            else if (e.Column.FieldName == "CCOUNTRY")
            {
                // A new country resets the state and city editors, or blanks those fields, through
                // getCountr.
                getCountr(Convert.ToString(e.Value));
                grdDelChk.RefreshRow(e.RowHandle);
            }
            else if (e.Column.FieldName == "CCORRCOUNTRY")
            {
                // A correspondence country other than exactly INDIA blanks the correspondence
                // state and city in the row and the grid.
                ModMarginMoneySC objMoney = grdDelChk.SelectedItem as ModMarginMoneySC;
                if (objMoney.CCORRCOUNTRY != "INDIA")
                {
                    objMoney.CCORRSTATE = "";
                    objMoney.CCORRCITY = "";
                    grdDelChk.SetCellValue(grvwDelChk.FocusedRowHandle, "CCORRSTATE", "");
                    grdDelChk.SetCellValue(grvwDelChk.FocusedRowHandle, "CCORRCITY", "");
                }
            }
            else if (e.Column.FieldName == "CSTATE" && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
            {
                // Fills CCITY with the first city listed for the chosen state, in lookup order. If
                // the list has no city for that state, CCITY is left as it was.
                ModMarginMoneySC loCurrentRow = grdDelChk.SelectedItem as ModMarginMoneySC;
                getCityStateLookupSCLocal selectedCity = listlookupcitymaster.Where(x => x.Cstate.Trim() == Convert.ToString(e.Value).Trim()).FirstOrDefault();
                if (selectedCity != null)
                {
                    loCurrentRow.CCITY = selectedCity.Ccity;
                    grdDelChk.SetCellValue(e.RowHandle, "CCITY", selectedCity.Ccity);
                    grdDelChk.RefreshRow(e.RowHandle);
                }
            }
            else if (e.Column.FieldName == "CCORRSTATE" && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
            {
                // Same fill for the correspondence city.
                ModMarginMoneySC loCurrentRow = grdDelChk.SelectedItem as ModMarginMoneySC;
                getCityStateLookupSCLocal selectedCity = listlookupcitymaster.Where(x => x.Cstate.Trim() == Convert.ToString(e.Value).Trim()).FirstOrDefault();
                if (selectedCity != null)
                {
                    loCurrentRow.CCORRCITY = selectedCity.Ccity;
                    grdDelChk.SetCellValue(e.RowHandle, "CCORRCITY", selectedCity.Ccity);
                    grdDelChk.RefreshRow(e.RowHandle);
                }
            }
            else
            {
                // ValueEdited is the only mark CommandSave uses to choose rows in the editing
                // modes.
                ModMarginMoneySC objMoney = grdDelChk.SelectedItem as ModMarginMoneySC;
                objMoney.ValueEdited = true;
            }
        }
        /// <summary>
        /// Returns true on every path, and any answer other than Yes cancels. The editing modes
        /// send rows with ValueEdited; the other modes send SCDelChk rows with Active or MarkDel
        /// set, even when none are. IsLoading stays set until the upload fails or the
        /// SaveActiveflag reply arrives.
        /// </summary>
        private bool CommandSave()
        {
            ErrorWindow.Result loMsgRes = AppControls.MessageHelper.Show("Do you want to Update ?", "", AppControls.MsgBoxBtnType.YesNo);
            if (loMsgRes != ErrorWindow.Result.Yes) return true;
            base.IsLoading = true;
            byte[] ToUploadData = null;
            if (OptionName == "ClMargZoom" || OptionName == "ClExtraBrok" || OptionName == "ClStampVer" || OptionName == "ClGSTDet")
            {
                // Refreshes the grid before its ItemsSource is read for edited rows.
                grdDelChk.RefreshData();
                List<ModMarginMoneySC> loUpdateList = (grdDelChk.ItemsSource as List<ModMarginMoneySC>).Where(x => x.ValueEdited).ToList();
                if (loUpdateList == null || loUpdateList.Count == 0)
                {
                    base.IsLoading = false;
                    AppControls.MessageHelper.Show("Records are not modified for Update");
                    return true;
                }
                ToUploadData = DeCompressor.ExecuteCompressInByte(loUpdateList);
            }
            else
            {
                List<SCDelChk> loUpdateList = FillDelchk.Where(x => x.Active || x.MarkDel).ToList();
                ToUploadData = DeCompressor.ExecuteCompressInByte(loUpdateList);
            }
            // Each save gets a file name from OptionName, an underscore, a new GUID and ".txt",
            // for example "ClGSTDet_<guid>.txt"; in Zoom mode the prefix is "Zoom".
            string vUploadFileName = OptionName + "_" + Guid.NewGuid().ToString() + ".txt";
            objUploader = new Uploader(vUploadFileName, ToUploadData);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            base.LoadingText = "Data Uploading Started";
            // The upload runs asynchronously; objUploader_FileUploadCompleted continues the save.
            objUploader.StartUpload();
            return true;
        }
        /// <summary>
        /// An upload error ends the save: loading is cleared, the handler detaches itself and the
        /// error text is shown.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            base.IsLoading = false;
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            AppControls.MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// After the upload, asks the main reports service to SaveActiveflag with the uploaded
        /// item's name and OptionName. Failure to start that call is logged and clears loading.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                loWebSrv = ServiceFactory.CreateMainReportsClient();
                loWebSrv.SaveActiveflagCompleted += loWebSrv_SaveActiveflagCompleted;
                loWebSrv.SaveActiveflagAsync(e.ItemInfo.Name, OptionName);
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shows the server's result text when ErrorHandle accepts the reply.
        /// </summary>
        void loWebSrv_SaveActiveflagCompleted(object sender, MainReportProxy.SaveActiveflagCompletedEventArgs e)
        {
            base.IsLoading = false;
            loWebSrv.SaveActiveflagCompleted -= loWebSrv_SaveActiveflagCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                AppControls.MessageHelper.Show(e.Result);
            }
        }

        /// <summary>
        /// Runs only after a checklist download has set ZoomFlag, and only when the clicked row has
        /// a mismatch quantity or CDELIVERY "N".
        /// </summary>
        private void grvwDelChk_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            SCDelChk objDelChk = grdDelChk.SelectedItem as SCDelChk;
            if (ZoomFlag && (objDelChk.NMISMATCHQTY != 0 || objDelChk.CDELIVERY == "N"))
            {
                // Keeps rows with a mismatch or CDELIVERY "N", then the first row per OOWNCODE.
                // Example: two such rows for client A and one for B give two rows.
                List<SCDelChk> loZoomDelchk = FillDelchk
                    .Where(z => z.NMISMATCHQTY != 0 || z.CDELIVERY == "N")
                    .GroupBy(x => x.OOWNCODE)
                    .Select(y => y.FirstOrDefault())
                    .ToList();

                // Called without an option name, the new control opens in Zoom mode with editable
                // Active and MarkDel.
                Delchk obj = new Delchk(loZoomDelchk);
                base.AddTabItem(obj, "Delivery Brokerage Mark Active");
                // Cleared so that further double-clicks do nothing until the next download.
                ZoomFlag = false;
            }
        }

        #region "Delivery Brokerage"
		/// <summary>
		/// Opens the checklist for a given date with settlements already loaded. It sets the date,
		/// drops "OK" entries, shows the preselected entries as text and downloads at once.
		/// </summary>
		public Delchk(DateTime tdTransDate, List<getSettlementMaster> _listBillDataGenerationEntity)
		{
			base.ActAsTabControl = true;
            base.TabHeader = "Delivery Checklist";
			this.InitializeComponent();
			this.ShortCutBind();
			this._CurrActionControl = this.navCrud;
			this.ButtonFuncCall();
			grvwDelChk.RowDoubleClick += new RowDoubleClickEventHandler(this.grvwDelChk_RowDoubleClick);
			// Marks this control as built from settlements passed in, which turns off the NSelect
			// sort toggle.
			this.isbillgendelchk = true;
			this.navCrud.EnableButton(ButtonType.ExportToExcel, false);
			this.dtxtTransactionDate.DateTime = tdTransDate;
			this.leExchBookType.ShowTemplate = AppControls.MyLookUp.TemplateList.ExchBookSettle;
			this.leExchBookType.ItemsSource = _listBillDataGenerationEntity;
			this._listSettlementEntity = _listBillDataGenerationEntity;
			// Once "OK" entries are removed, the lookup source is replaced only when entries
			// remain; otherwise it keeps the full list passed in.
			this._listSettlementEntity = (from x in this._listSettlementEntity
                                          where x.GROUPCODE != "OK"
                                          select x).ToList<getSettlementMaster>();
			if (this._listSettlementEntity.Count > 0)
			{
				this.leExchBookType.ItemsSource = this._listSettlementEntity;
				this.SortingFlag = true;
				string lcFilter = string.Empty;
				List<getSettlementMaster> source = (from p in this._listSettlementEntity
                                                    where p.NSelect.Equals(true)
                                                    select p).ToList<getSettlementMaster>();
				for (int iCount = 0; iCount < source.Count; iCount++)
				{
					// Each selected entry adds "EXCHCODE-GROUPCODE-VALLAN; ", so two entries give
					// "E1-G1-1; E2-G2-2; ".
					lcFilter += string.Format("{0}-{1}-{2}; ", source[iCount].EXCHCODE, source[iCount].GROUPCODE, source[iCount].VALLAN);
				}
				// _filter and the lookup text keep the trailing "; ".
				this._filter = lcFilter;
				this.leExchBookType.Text = lcFilter;
				if (lcFilter.Length > 0)
				{
					lcFilter = lcFilter.Substring(0, lcFilter.Length - 2);
				}
			}
			// Columns are built before DownloadData binds rows to them.
			this.GridColumnGenerator();
			this.DownloadData();
		}
		/// <summary>
		/// Wires the navCrud and navPrintOk delegates; each returns true.
		/// </summary>
		private void ButtonFuncCall()
		{
			// Refresh clears the grid first, so it stays empty until the new reply.
			this.navCrud.RefreshFunc = delegate
			{
				this.grdDelChk.ItemsSource = null;
				this.DownloadData();
				return true;
			};
			this.navCrud.ExportToExcelFunc = delegate
			{
				this.ExcelClick();
				return true;
			};
			this.navCrud.PrintFunc = delegate
			{
				this.PrintClick();
				return true;
			};
			// The print dialog's OK runs BasicButtons_OkClick with null arguments.
			this.navPrintOk.OkFunc = delegate
			{
				this.BasicButtons_OkClick(null, null);
				return true;
			};
			this.navCrud.InfoFunc = delegate
			{
				this.InfoClick();
				return true;
			};
		}
		/// <summary>
		/// Sets the base property that shows the shortcut key panel.
		/// </summary>
		private void InfoClick()
		{
			base.ShowShortcutKeyInfo = true;
		}
		/// <summary>
		/// Starts a new shortcut list with Excel, Refresh and Print; constructors add Save
		/// afterwards where needed.
		/// </summary>
		private void ShortCutBind()
		{
			this.lstShortcutInfo = new List<tbllds>();
			this.lstShortcutInfo.Add(new tbllds
			{
				STr1 = "Excel",
				STr2 = "Alt + X",
				STr3 = "Export to Excel"
			});
			this.lstShortcutInfo.Add(new tbllds
			{
				STr1 = "Refresh",
				STr2 = "Alt + R",
				STr3 = "Refresh Data"
			});
			this.lstShortcutInfo.Add(new tbllds
			{
				STr1 = "Print",
				STr2 = "Alt + P",
				STr3 = "Print Option"
			});
		}
		/// <summary>
		/// Exports only when the grid has visible rows, otherwise it reports no data. Errors are
		/// logged.
		/// </summary>
		private void ExcelClick()
		{
			try
			{
				if (!this.lRefreshedClicked)
				{
					if (this.grdDelChk.VisibleRowCount > 0)
					{
						this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
						this.mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(this.mOptionHistory_OptionHistoryCompleted);
						// Records the option history without waiting for it; the completion only
						// detaches its handler.
						this.mOptionHistory.OptionHistoryAsync("MISReports", "Del Brok Checklist - Del Brokerage Mismatch - Excel Click", 2072, null);
						this.ExportDataGrid();
					}
					else
					{
						AppControls.MessageHelper.Show("Data does not Exist");
					}
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Downloads again with FocusFlag false, so the reply opens the print dialog instead of
		/// filling the grid.
		/// </summary>
		private void PrintClick()
		{
			this.FocusFlag = false;
			this.DownloadData();
		}
		/// <summary>
		/// Sets today's date with no time of day by formatting and reparsing it as dd/MM/yyyy in
		/// en-GB; for example 14:30 today becomes midnight today.
		/// </summary>
		private void FillControls()
		{
			this.dtxtTransactionDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
		}
		/// <summary>
		/// Loads the settlements for the entered date. Dates before the company start date or after
		/// its end date stop with a message and send no request.
		/// </summary>
		private void leExchBookTypeLoad()
		{
			int lnSegment = 7;
			// Passes the displayed text through Helper.year4Dig before parsing it as dd/MM/yyyy.
			DateTime ldbiltrandate = DateTime.ParseExact(Helper.year4Dig(this.dtxtTransactionDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
			if (ldbiltrandate < Convert.ToDateTime(CurrentCompany.GlobalStartdate))
			{
				AppControls.MessageHelper.Show("Transaction Date is Less than the Opening Date", "Transaction Date Problem", this.leExchBookType);
				return;
			}
			if (ldbiltrandate > Convert.ToDateTime(CurrentCompany.GlobalEnddate))
			{
				AppControls.MessageHelper.Show("Transaction Date is Greater than the Closing Date", "Transaction Date Problem", this.leExchBookType);
				return;
			}
			// The reply is handled by loWebSrv_getSettlementmasterCompleted.
			base.IsLoading = true;
			this.loWebSrv = ServiceFactory.CreateMainReportsClient();
			this.loWebSrv.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(this.loWebSrv_getSettlementmasterCompleted);
			this.loWebSrv.getSettlementmasterAsync(lnSegment, "", "", 0, ldbiltrandate);
		}
		/// <summary>
		/// Sets one flag on every visible row, so rows hidden by a filter are left unchanged, then
		/// refreshes the grid.
		/// </summary>
		private void MarkGridData(bool CheckVal, string Option)
		{
			for (int num = 0; num < this.grdDelChk.VisibleRowCount; num++)
			{
				// ClMargZoom sets the margin flag named by Option and marks each row edited.
				// Example: "CChargecf" with true sets CChargecf on every visible row; an unmatched
				// name still marks the rows edited.
				if (this.OptionName == "ClMargZoom")
				{
					ModMarginMoneySC objMoney = this.grdDelChk.GetRow(num) as ModMarginMoneySC;
					objMoney.ValueEdited = true;
					switch (Option)
					{
						case "CMarginsep":
							objMoney.CMarginsep = CheckVal;
							break;
						case "CChargecf":
							objMoney.CChargecf = CheckVal;
							break;
						case "CCspanextra":
							objMoney.CCspanextra = CheckVal;
							break;
						case "CCincludemtmmargin":
							objMoney.CCincludemtmmargin = CheckVal;
							break;
						case "CCpostmargintomarginaccount":
							objMoney.CCpostmargintomarginaccount = CheckVal;
							break;
					}
				}
				else
				{
					// Other modes treat "Active" as Active and any other option, such as
					// "Delivery", as MarkDel.
					SCDelChk objMoney2 = this.grdDelChk.GetRow(num) as SCDelChk;
					if (Option == "Active")
					{
						objMoney2.Active = CheckVal;
					}
					else
					{
						objMoney2.MarkDel = CheckVal;
					}
				}
			}
			this.grdDelChk.RefreshData();
		}
		/// <summary>
		/// Keeps the header check box so Dispose can detach it.
		/// </summary>
		private void chkSelectAll_Loaded(object sender, RoutedEventArgs e)
		{
			this.chkSelectAll = (sender as CheckBox);
		}
		private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(false, "Active");
		}
		private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(true, "Active");
		}
		private void chkSelectAllDel_Loaded(object sender, RoutedEventArgs e)
		{
			this.chkSelectAllDel = (sender as CheckBox);
		}
		private void chkSelectAllDel_Unchecked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(false, "Delivery");
		}
		private void chkSelectAllDel_Checked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(true, "Delivery");
		}
		/// <summary>
		/// Header boxes 1 to 5 each set one margin flag column across the visible rows.
		/// </summary>
		private void chkSelectAll_1_Unchecked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(false, "CCspanextra");
		}
		private void chkSelectAll_1_Checked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(true, "CCspanextra");
		}
		private void chkSelectAll_2_Unchecked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(false, "CCincludemtmmargin");
		}
		private void chkSelectAll_2_Checked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(true, "CCincludemtmmargin");
		}
		private void chkSelectAll_3_Unchecked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(false, "CCpostmargintomarginaccount");
		}
		private void chkSelectAll_3_Checked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(true, "CCpostmargintomarginaccount");
		}
		private void chkSelectAll_4_Unchecked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(false, "CMarginsep");
		}
		private void chkSelectAll_4_Checked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(true, "CMarginsep");
		}
		private void chkSelectAll_5_Unchecked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(false, "CChargecf");
		}
		private void chkSelectAll_5_Checked(object sender, RoutedEventArgs e)
		{
			this.MarkGridData(true, "CChargecf");
		}
		/// <summary>
		/// Public so that code holding this control can write a margin account code into the
		/// selected row.
		/// </summary>
		public void setCashMArAc(string paramVal)
		{
			ModMarginMoneySC objMoney = this.grdDelChk.SelectedItem as ModMarginMoneySC;
			objMoney.CClifomarac = paramVal;
		}
		/// <summary>
		/// Opens SetupAccounts in "ADD" mode for the selected row's client, passing this control,
		/// as a new tab.
		/// </summary>
		private void seClientBOID_SearchClicked(object sender, SimpleSearchEditArgs e)
		{
			ModMarginMoneySC objMoney = this.grdDelChk.SelectedItem as ModMarginMoneySC;
			Master.SetupAccounts obj = new Master.SetupAccounts("ADD", objMoney.CCLIENTCODE, new List<GetSetupAccountsDetails>(), this);
			base.AddTabItem(obj, "FO Margin A/c");
		}
		/// <summary>
		/// Builds the settlement filter from leExchBookType and requests the checklist. Empty text
		/// shows a message and returns focus to the lookup. Errors are logged and clear loading.
		/// </summary>
		private void DownloadData()
		{
			try
			{
				base.IsLoading = true;
				if (!(this.leExchBookType.Text != string.Empty))
				{
					AppControls.MessageHelper.Show("Exchange / Book Type is not Selected", "Exchange / Book Type", this.leExchBookType);
					base.IsLoading = false;
					// Focus is queued on the dispatcher instead of being set straight away.
					MyExtendedMethods.BeginInvoke(this.Dispatcher, delegate
					{
						this.leExchBookType.Focus();
					});
				}
				else
				{
					// ExchDetail runs only while the lookup has items; otherwise tcTempSettlement
					// keeps the value from the previous run.
					if (this.leExchBookType.ItemsSource != null)
					{
						this.ExchDetail();
					}
					else
					{
						AppControls.MessageHelper.Show("Exchange & Settlement Details not Selected");
					}
					// A non-blank filter starts the request, handled by
					// loReportSrv_getDeliverybrokeragecheckCompleted.
					if (!string.IsNullOrWhiteSpace(this.tcTempSettlement))
					{
						this.tcSettlementfilter = this.tcTempSettlement;
						this.loReportSrv = ServiceFactory.CreateMyReportsClient();
						this.loReportSrv.getDeliverybrokeragecheckCompleted += new EventHandler<getDeliverybrokeragecheckCompletedEventArgs>(this.loReportSrv_getDeliverybrokeragecheckCompleted);
						this.loReportSrv.getDeliverybrokeragecheckAsync(this.tcSettlementfilter);
					}
					else
					{
						base.IsLoading = false;
						AppControls.MessageHelper.Show("Exchange / Book Type is not Selected", "Exchange / Book Type", this.leExchBookType);
					}
				}
			}
			catch (Exception ex)
			{
				base.IsLoading = false;
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Builds the settlement filter and fills the exchange, book type and vallan fields. On an
		/// exception the filter keeps its previous value.
		/// </summary>
		private void ExchDetail()
		{
			try
			{
				this.tcTempSettlement = Helper.ExchBookSettle(this.leExchBookType, out this.tcExchangecode, out this.tcBooktypecode, out this.tnVallan, "Delcheck");
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Picks the column strings for OptionName and builds the columns, logging any error. Empty
		/// and unmatched names get the full checklist layout.
		/// </summary>
		private void GridColumnGenerator()
		{
			try
			{
				this.grdColumnGenerate = new SearchBox();
				// Zoom shows OldActive and CDELIVERY next to the Active and MarkDel columns that
				// the constructor makes editable.
				if (this.OptionName == "Zoom")
				{
					this.lcFieldHeader = "Client Code|Client Name|Active Flag|Mark Active|Delivery Flag|Mark Delivery";
					this.lnColumnWidth = "100|210|70|110|70|110";
					this.lcDataType = "C|C|C|K|C|K";
					this.lcFieldName = "OOWNCODE|CLIENTNAME|OldActive|Active|CDELIVERY|MarkDel";
					this.lcColumnVisible = "Y|Y|Y|Y|Y|Y";
					this.lcColumnSummary = "N|N|N|N|N|N";
				}
				else if (this.OptionName == "ClExtraBrok")
				{
					this.lcFieldHeader = "Client Code|Client Name|Exchange|Book Type|Settlement|Brok Code|Valid Upto";
					this.lnColumnWidth = "100|210|70|130|100|110|110";
					this.lcDataType = "C|C|C|C|C|C|DT";
					this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CEXCHCODE|CBOOKTYPE|NSETTLEMENT|ChargeCode|dvalidupto";
					this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
					this.lcColumnSummary = "N|N|N|N|N|N|N";
				}
				else if (this.OptionName == "ClGSTDet")
				{
					this.lcFieldHeader = "Client Code|Client Name|Address1|Address2|Address3|Pincode|Country|State|City|Non India State|Non India City|STD No|Tel 1|Tel 2|Tel 3|Fax|Mobile|Pager|Referred|Corr. Address 1|Corr. Address 2|Corr. Address 3|Corr. Country|Corr.State|Corr. City|Corr.State Non India|Corr. City Non India|Corr. Pincode";
					this.lnColumnWidth = "100|210|140|140|140|110|100|140|110|140|110|80|100|100|100|100|110|100|100|150|150|150|100|120|100|120|100|80";
					this.lcDataType = "C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N";
					this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CADDRESS1|CADDRESS2|CADDRESS3|NPINCODE|CCOUNTRY|CSTATE|CCITY|CSTATENONINDIA|CCITYNONINDIA|CSTDNO|TEL1|TEL2|TEL3|FAX|MOBILE|PAGER|REFERRED|CCORRADDRESS1|CCORRADDRESS2|CCORRADDRESS3|CCORRCOUNTRY|CCORRSTATE|CCORRCITY|CCORRSTATENONINDIA|CCORRCITYNONINDIA|NCORRPINCODE";
					this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
					this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				}
				else if (this.OptionName == "ClMargZoom")
				{
					this.lcFieldHeader = "Client Code|Client Name|Charge C/F Margin|Show Margin Separately|Charge Extra Span Margin|Charge MTM Margin|Post Span Margin to Margin A/c|FO Margin A/c";
					this.lnColumnWidth = "100|200|100|100|100|100|100|150";
					this.lcDataType = "C|C|K|K|K|K|K|C";
					this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CMarginsep|CChargecf|CCspanextra|CCincludemtmmargin|CCpostmargintomarginaccount|CClifomarac";
					this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
					this.lcColumnSummary = "N|N|N|N|N|N|N|N";
				}
				else if (this.OptionName == "ClStampVer")
				{
					this.lcFieldHeader = "Client Code|Client Name|Address1|Address2|Address3|Pincode|Country|State|City|Non India State|Non India City";
					this.lnColumnWidth = "100|210|140|140|140|110|100|140|110|140|110";
					this.lcDataType = "C|C|C|C|C|N|C|C|C|C|C";
					this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CADDRESS1|CADDRESS2|CADDRESS3|NPINCODE|CCOUNTRY|CSTATE|CCITY|CSTATENONINDIA|CCITYNONINDIA";
					this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
					this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";
				}
				else
				{
					// In the checklist layout only the first nine columns and the three quantity
					// columns are visible.
					this.lcFieldHeader = "Exchange|Book Type|Settlement|Client Code|Client Name|Product Code|Del. Flag|Scrip Code|Scrip Name|Terminal Code|Branch Code|Family|Sub Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Buy Sell Indicator|FII|Institution|Warehousing|No Delivery|Del. Qty.|Del. App. Qty.|Mismatch Qty.|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Active";
					this.lnColumnWidth = "85|100|90|100|210|80|70|100|175|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|70";
					this.lcDataType = "C|C|N|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N3|N3|N3|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
					this.lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|OOWNCODE|CLIENTNAME|NPRODUCTCODE|CDELIVERY|COMPCODE|TELNOFEN|CTERMCODE|BRCODE|CFAMILY|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBUYSELLINDICATOR|CFII|CINSTITUTE|CWAREHOUSING|CNODELIVERY|DELQTY|NDELAPPQTY|NMISMATCHQTY|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname|OldActive";
					this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
					this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				}
				// Builds the columns on grdDelChk from the parallel strings, with an empty last
				// argument.
				this.grdColumnGenerate.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lnColumnWidth, this.lcDataType, this.lcColumnSummary, this.grdDelChk, "");
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Writes the grid view as PDF into loStream, which is closed right after.
		/// </summary>
		private void ExportToExcel()
		{
			PrintableControlLink pcl = new PrintableControlLink((IPrintableControl)this.grdDelChk.View);
			this.loStream = new MemoryStream();
			DevExpress.XtraPrinting.PdfExportOptions options = new DevExpress.XtraPrinting.PdfExportOptions();
			pcl.ExportToPdf(this.loStream, options);
			this.loStream.Close();
		}
		/// <summary>
		/// Clears any grid filter, builds a report header and exports the grid to Excel through
		/// TalteTra; a non-blank returned text is shown.
		/// </summary>
		public void ExportDataGrid()
		{
			try
			{
				if (this.grdDelChk.ItemsSource != null)
				{
					base.Cursor = Cursors.Wait;
					// Clearing the filter string means the export holds every row, not only the
					// visible ones.
					this.grdDelChk.FilterString = null;
					// The header joins the financial year, the transaction date and _filter into
					// "|"-separated parts.
					this.sRepHdr = string.Concat(new string[]
					{
						"Delivery Brokerage Checklist $ for the Financial Year : ",
						CurrentCompany.FinancialYear,
						"|Transaction Date : ",
						this.dtxtTransactionDate.DateTime.ToString("dd/MM/yyyy"),
						"|Exchange / BookType : ",
						this._filter
					});
					string lcDefaultFileName = "DelBrokChk";
					string lcSheetName = "DelBrokChk";
					// Uses "DelBrokChk" for the file and sheet names, and passes the
					// CLIENTNAME|TELNOFEN and Cyan|Yellow strings along.
					this.lcStr = TalteTra.ExportToExcel.ExportDataGrid(this.grdDelChk, lcDefaultFileName, lcSheetName, this.sRepHdr, CurrentCompany.Telnofen, "CLIENTNAME|TELNOFEN", "Cyan|Yellow", AppResources.XLVersion, 0, null);
					if (!string.IsNullOrWhiteSpace(this.lcStr))
					{
						AppControls.MessageHelper.Show(this.lcStr, "Export Done", "");
					}
					base.Cursor = Cursors.Arrow;
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Checklist opened without settlements passed in: sorting the NSelect column in the
		/// settlement lookup selects or clears all entries.
		/// </summary>
		private void PART_GridControl_StartSorting(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
		{
			if (!this.isbillgendelchk)
			{
				GridControl gc = (GridControl)sender;
				// SortInfo[0] is the first sort column; only NSelect triggers the toggle.
				if (gc.Columns[gc.SortInfo[0].FieldName].FieldName == "NSelect")
				{
					List<getSettlementMaster> loItemsSource = (List<getSettlementMaster>)this.leExchBookType.ItemsSource;
					if (this._listSettlementEntity != null && loItemsSource.Count > 0)
					{
						// Example: with SortingFlag true, every entry is selected and shows "(All
						// Selected)" with Refresh on; the next sort click clears them all and
						// turns Refresh off.
						this._listSettlementEntity.ForEach(x => x.NSelect = this.SortingFlag);
						this.leExchBookType.ItemsSource = this._listSettlementEntity;
						if (this.SortingFlag)
						{
							this.leExchBookType.Text = "(All Selected)";
							this.navCrud.EnableButton(ButtonType.Refresh, true);
						}
						else
						{
							this.leExchBookType.Text = string.Empty;
							this.navCrud.EnableButton(ButtonType.Refresh, false);
						}
						this.SortingFlag = !this.SortingFlag;
					}
				}
			}
		}
		/// <summary>
		/// Only detaches itself; the history result is not used.
		/// </summary>
		private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
		{
			this.mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(this.mOptionHistory_OptionHistoryCompleted);
		}
        /// <summary>
        /// Clears loading and detaches first. A decoded reply allows one zoom, keeps the file name
        /// for printing and unzips it; a service error or undecodable reply shows the tallies
        /// message.
        /// </summary>
        private void loReportSrv_getDeliverybrokeragecheckCompleted(object sender, getDeliverybrokeragecheckCompletedEventArgs e)
        {
            try
            {
                this.IsLoading = false;
                this.loReportSrv.getDeliverybrokeragecheckCompleted -= new EventHandler<ReportDataProxy.getDeliverybrokeragecheckCompletedEventArgs>(this.loReportSrv_getDeliverybrokeragecheckCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.SCDelChk>>(e.Result, out this.FillDelchk))
                {
                    this.ZoomFlag = true;
                    // Example: "X.txt" gives "X".
                    this.vZipFileName = e.Result.ZipName.ToString().Replace(".txt", "");
                    DeCompressor.UnZipFile(e.Result, ".txt", false);
                    if (this.FillDelchk != null && this.FillDelchk.Count != 0)
                    {
                        // Rows go to the grid, or on the print path to the print dialog, after
                        // which FocusFlag is restored.
                        if (this.FocusFlag)
                        {
                            this.grdDelChk.ItemsSource = this.FillDelchk;
                        }
                        else
                        {
                            this.PrintFunction();
                            this.FocusFlag = true;
                        }
                        this.navCrud.EnableButton(ButtonType.ExportToExcel, true);
                    }
                    else
                        AppControls.MessageHelper.Show("No Details Exist For Selected Criteria", "Message");
                    // Save is enabled whether or not rows came back.
                    this.navCrud.EnableButton(ButtonType.Save, true);
                }
				else
				{
					AppControls.MessageHelper.Show("Delivery Brokerage Tallies with the Delivery Quantity", "Delivery Brokerage");
				}
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
		/// <summary>
		/// Drops "OK" entries, preselects those with the listed group codes, and shows them as
		/// text. An empty result or a failure empties the lookup. Errors are logged.
		/// </summary>
		private void loWebSrv_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs Se)
		{
			try
			{
				this.loWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(this.loWebSrv_getSettlementmasterCompleted);
				if (DeCompressor.ErrorHandle(Se.Error) && DeCompressor.Execute<List<Model.getSettlementMaster>>(Se.Result, out this._listSettlementEntity, true, ""))
				{
					this._listSettlementEntity = (from x in this._listSettlementEntity
                                                  where x.GROUPCODE != "OK"
                                                  select x).ToList<Model.getSettlementMaster>();
					if (this._listSettlementEntity.Count > 0)
					{
						for (int iCount = 0; iCount < this._listSettlementEntity.Count; iCount++)
						{
							// Entries whose GROUPCODE is one of these codes start selected.
							if (this._listSettlementEntity[iCount].GROUPCODE == "NN" || this._listSettlementEntity[iCount].GROUPCODE == "RN" || this._listSettlementEntity[iCount].GROUPCODE == "NM" || this._listSettlementEntity[iCount].GROUPCODE == "NW" || this._listSettlementEntity[iCount].GROUPCODE == "C" || this._listSettlementEntity[iCount].GROUPCODE == "AF" || this._listSettlementEntity[iCount].GROUPCODE == "TN" || this._listSettlementEntity[iCount].GROUPCODE == "O" || this._listSettlementEntity[iCount].GROUPCODE == "TM" || this._listSettlementEntity[iCount].GROUPCODE == "TW")
								this._listSettlementEntity[iCount].NSelect = true;
						}
						this.leExchBookType.ItemsSource = this._listSettlementEntity;
						// The next NSelect sort click will select all.
						this.SortingFlag = true;
						string lcFilter = string.Empty;
						List<Model.getSettlementMaster> source = (from p in this._listSettlementEntity
                                                                  where p.NSelect.Equals(true)
                                                                  select p).ToList<Model.getSettlementMaster>();
						for (int iCount = 0; iCount < source.Count; iCount++)
						{
							lcFilter += string.Format("{0}-{1}-{2}; ", source[iCount].EXCHCODE, source[iCount].GROUPCODE, source[iCount].VALLAN);
						}
						this._filter = lcFilter;
						this.leExchBookType.Text = lcFilter;
						if (lcFilter.Length > 0)
						{
							lcFilter = lcFilter.Substring(0, lcFilter.Length - 2);
						}
						this.navCrud.EnableButton(ButtonType.Save, true);
						base.IsLoading = false;
					}
					else
					{
						this.leExchBookType.ItemsSource = null;
						base.IsLoading = false;
					}
				}
				else
				{
					this.leExchBookType.ItemsSource = null;
					base.IsLoading = false;
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Returns on a service error. Otherwise the output choice decides whether the zip is
		/// saved, printed or shown in DOS preview.
		/// </summary>
		private void loReportSrv_DosDelBrokChkFileCreationCompleted(object sender, DosDelBrokChkFileCreationCompletedEventArgs e)
		{
            this.loReportSrv.DosDelBrokChkFileCreationCompleted -= new EventHandler<ReportDataProxy.DosDelBrokChkFileCreationCompletedEventArgs>(this.loReportSrv_DosDelBrokChkFileCreationCompleted);
			if (!DeCompressor.ErrorHandle(e.Error))
			{
				return;
			}
			this.gcFileName = string.Empty;
			byte[] loZipFile = e.Result.ZipStream;
			this.gcFileName = e.Result.ZipName;
			// "File" asks for confirmation, saves the zip through a dialog and can open it.
			if (this.cboSlctOtput.SelectedItem.Equals("File"))
			{
				ErrorWindow.Result loMsgRes = AppControls.MessageHelper.Show("Do you want to create File?", "Confirmation", AppControls.MsgBoxBtnType.YesNo);
				if (loMsgRes != ErrorWindow.Result.Yes)
				{
					return;
				}
				SaveFileDialog sfd = new SaveFileDialog
				{
					DefaultExt = "*.zip",
					Filter = "All files (*.Zip)|*.Zip",
					DefaultFileName = this.cboSlctOtput.TextFileName + ".zip",
					FilterIndex = 1
				};
				if (sfd.ShowDialog().GetValueOrDefault())
				{
				    // Writes the zip bytes to the chosen file.
				    BinaryWriter loBinary = new BinaryWriter(sfd.OpenFile());
					loBinary.Write(loZipFile);
					loBinary.Close();
					ErrorWindow.Result loResult = AppControls.MessageHelper.Show("File Saved Successfully", "File Saved", AppControls.MsgBoxBtnType.OkCancel);
					if (loResult == ErrorWindow.Result.Ok)
					{
						// Choosing Ok unzips and opens the saved file.
						DeCompressor.UnZipFileOpen(sfd.FileName);
						return;
					}
				}
			}
			else
			{
				if (this.cboSlctOtput.SelectedItem.Equals("Printer"))
				{
					// "Printer" passes the zip to PrintFactory with mode argument 1.
					PrintFactory.PrintData(this.cboSlctOtput.TextFileName, loZipFile, 1, null, true);
					return;
				}
				if (this.cboSlctOtput.SelectedItem.Equals("Dos Preview"))
				{
					// "Dos Preview" asks first, then passes the zip with mode argument 4.
					ErrorWindow.Result loMsgRes = AppControls.MessageHelper.Show("Do you want to open DOS Preview?", "Confirmation", AppControls.MsgBoxBtnType.YesNo);
					if (loMsgRes != ErrorWindow.Result.Yes)
					{
						return;
					}
					byte[] loZipFileDOS = e.Result.ZipStream;
					string loZipFileNameDOS = e.Result.ZipName;
					PrintFactory.PrintData(loZipFileNameDOS, loZipFileDOS, 4, null, true);
				}
			}
		}
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            // Reloads the settlements for the entered date.
            leExchBookTypeLoad();
        }
        /// <summary>
        /// Hooked to Validate. Reloads only while the value is changing and the loaded list is
        /// empty or dated differently, so re-entering the same date sends no request.
        /// </summary>
        private void dtxtTransactionDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging && (this._listSettlementEntity.Count == 0 || this._listSettlementEntity[0].OP_DATE != this.dtxtTransactionDate.DateTime))
                leExchBookTypeLoad();
        }
        /// <summary>
        /// Rebuilds the lookup text from the selected entries as "EXCHCODE - GROUPCODE - VALLAN; "
        /// and enables Refresh and Save. _filter is not updated here, so the export header keeps
        /// the text set at load.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            List<Model.getSettlementMaster> source = (from p in this._listSettlementEntity
                                                      where p.NSelect.Equals(true)
                                                      select p).ToList<Model.getSettlementMaster>();
            if (source != null && source.Count > 0)
            {
                string lcFilter = string.Empty;
                for (int i = 0; i < source.Count; i++)
                {
                    lcFilter += string.Format("{0} - {1} - {2}; ", source[i].EXCHCODE, source[i].GROUPCODE, source[i].VALLAN);
                }
                this.leExchBookType.Text = lcFilter;
                if (lcFilter.Length > 0)
                {
                    lcFilter = lcFilter.Substring(0, lcFilter.Length - 2);
                }
                this.navCrud.EnableButton(ButtonType.Refresh, true);
                this.navCrud.EnableButton(ButtonType.Save, true);
            }
            else
            {
                this.leExchBookType.Text = string.Empty;
            }
        }
        private void leExchBookType_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the settlement popup.
            if (e.Key == Key.Space)
            {
                this.leExchBookType.ShowPopup();
            }
        }
		/// <summary>
		/// Opens a modal window around lytPrint with navPrintOk. It removes "Screen" from the
		/// output choices and selects the first remaining one.
		/// </summary>
		private void PrintFunction()
		{
			dxBillPrint = new AppControls.BaseDXWindow();
			dxBillPrint.Title = "Delivery Brokerage Checklist $ Printing";
			dxBillPrint.Content = this.lytPrint;
			dxBillPrint._CurrActionControl = this.navPrintOk;
			if ((this.cboSlctOtput.cboSelectOutput.ItemsSource as IList<tblld>).Count > 0)
			{
				this._MainList = new List<tblld>();
				this._MainList = (List<tblld>)this.cboSlctOtput.cboSelectOutput.ItemsSource;
				// Keeps every output choice except "Screen".
				this._MainList = (from obj in this._MainList
                                  where obj.Str1 != "Screen"
                                  select obj).ToList<tblld>();
				this.cboSlctOtput.cboSelectOutput.ItemsSource = this._MainList;
				this.cboSlctOtput.cboSelectOutput.SelectedIndex = 0;
			}
			this.cboSlctOtput.cboSelectOutput.Focus();
			// Blocks until BasicButtons_OkClick closes the window.
			dxBillPrint.ShowDialog();
		}
		/// <summary>
		/// Enables fields for the chosen output: Printer allows copies but no file name, the
		/// previews fix copies at 1, and File allows both.
		/// </summary>
		private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
		{
			if (this.cboSlctOtput.SelectedItem.Equals("Printer"))
			{
				this.cboSlctOtput.IsEnableFileName = false;
				this.cboSlctOtput.ReadOnlyTextFile = true;
				this.spnNosCopy.ReadOnlySpinNOCopies = false;
				this.spnNosCopy.IsEnabled = true;
				return;
			}
			if (this.cboSlctOtput.SelectedItem.Equals("Dos Preview") || this.cboSlctOtput.SelectedItem.Equals("Window Preview"))
			{
				this.spnNosCopy.ReadOnlySpinNOCopies = true;
				this.cboSlctOtput.ReadOnlyTextFile = true;
				this.cboSlctOtput.IsEnableFileName = false;
				this.spnNosCopy.spnNoCpy.Text = "1";
				this.spnNosCopy.IsEnabled = false;
				return;
			}
			if (this.cboSlctOtput.SelectedItem.Equals("File"))
			{
				this.cboSlctOtput.IsEnableFileName = true;
				this.cboSlctOtput.ReadOnlyTextFile = false;
				this.spnNosCopy.ReadOnlySpinNOCopies = false;
				this.spnNosCopy.IsEnabled = true;
			}
		}
		private void BasicButtons_OkClick(object sender, BasicButtonArgs e)
		{
			// A blank file name is sent as a single space, which getDelBrokCharges treats as none;
			// the selected output is passed as both action and user state.
			this.getDelBrokCharges((string.IsNullOrWhiteSpace(this.cboSlctOtput.TextFileName.ToString())) ? " " : this.cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(this.spnNosCopy.SelectedValue), CurrentCompany.Telnofen.ToString(), this.cboSlctOtput.SelectedItem.ToString(), this.cboSlctOtput.SelectedItem.ToString(), this.dtxtTransactionDate.DateTime);
			dxBillPrint.Close();
		}
		/// <summary>
		/// "Window Preview" builds the DELBROK report on the client. Every other output asks the
		/// server for a file from the last downloaded checklist and needs a file name.
		/// </summary>
		private void getDelBrokCharges(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState, DateTime tcTransactionDate)
		{
			if (vUserState != "Window Preview")
			{
				// The single space set by BasicButtons_OkClick means no file name was entered.
				if (cOutputFileName != " ")
				{
					this.loReportSrv = ServiceFactory.CreateMyReportsClient();
					this.loReportSrv.DosDelBrokChkFileCreationCompleted += new EventHandler<DosDelBrokChkFileCreationCompletedEventArgs>(this.loReportSrv_DosDelBrokChkFileCreationCompleted);
					// The reply is handled by loReportSrv_DosDelBrokChkFileCreationCompleted.
					this.loReportSrv.DosDelBrokChkFileCreationAsync(this.vZipFileName, vUserState, tnNoOfCopies, tcCompnayName, this.cboSlctOtput.TextFileName, tcTransactionDate);
					return;
				}
				ErrorWindow.Result loMsgRes = AppControls.MessageHelper.Show("Text File Name cannot be Left Empty", "Delivery Brokerage Checklist $", AppControls.MsgBoxBtnType.Ok);
				if (loMsgRes == ErrorWindow.Result.Yes)
				{
					this.cboSlctOtput.TextFileName = "DELBROK";
					return;
				}
			}
			else if (vUserState == "Window Preview")
			{
				// Fills the report parameters from the company details, the displayed date and
				// vZipFileName, so a checklist must have been downloaded first.
				string tcTransDate = string.Empty;
				tcTransDate = this.dtxtTransactionDate.DisplayText;
				DELBROK rpt = new DELBROK();
				rpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
				rpt.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
				rpt.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
				rpt.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
				rpt.Parameters["cRptZipFileName"].Value = this.vZipFileName;
				rpt.Parameters["pcTransactionDate"].Value = tcTransDate;
				// The report is handed to ReportModel together with this control, and the instance
				// is not kept.
				new ReportModel(rpt, this);
			}
		}
        #endregion "Delivery Brokerage"
        #region "Interface Incorporation"
        /// <summary>
        /// Title used by the host through IBaseControl.
        /// </summary>
        public string GetTitle()
        {
            return "Delivery Brokerage Checklist $";
        }
        /// <summary>
        /// Control the host focuses first: the transaction date.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return dtxtTransactionDate;
            }
        }
        #endregion
		#region "Dispose"
        /// <summary>
        /// Aborts and detaches each service client still held, detaches the uploader and control
        /// events, and nulls fields and named controls.
        /// </summary>
        public void Dispose()
        {
            #region "Treat it as Dispose Method like IDisposable"

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }
            if (loReportSrv != null)
            {
                loReportSrv.Abort();
                loReportSrv.getDeliverybrokeragecheckCompleted -= new EventHandler<getDeliverybrokeragecheckCompletedEventArgs>(loReportSrv_getDeliverybrokeragecheckCompleted);
                loReportSrv.DosDelBrokChkFileCreationCompleted -= new EventHandler<DosDelBrokChkFileCreationCompletedEventArgs>(loReportSrv_DosDelBrokChkFileCreationCompleted);
                loReportSrv = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.SaveActiveflagCompleted -= loWebSrv_SaveActiveflagCompleted;
                loWebSrv.getSettlementmasterCompleted -= loWebSrv_getSettlementmasterCompleted;
                loWebSrv = null;
            }
            if (objUploader != null)
            {
                objUploader.UploadError -= objUploader_UploadError;
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                objUploader = null;
            }
            if (loMaster != null)
            {
                loMaster.Abort();
                loMaster.GetChargeCodeMasterCompleted -= loMaster_GetChargeCodeMasterCompleted;
                loMaster = null;
            }
            // Field reset back to the declared defaults or null.
            lRefreshedClicked = false;
            FocusFlag = true;
            lcFirmNumber = null;
            _filter = null;
            tcTempSettlement = null;
            tcExchangecode = null;
            tcBooktypecode = null;
            tcSettlementfilter = null;
            vZipFileName = null;
            tnVallan = 0;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            sRepHdr = null;
            lcStr = null;
            gcFileName = null;
            listlookupcountrymaster = null;
            listlookupstatemaster = null;
            listlookupcitymaster = null;
            leExchBookType.ItemsSource = null;
            FillDelchk = null;
            _listSettlementEntity = null;
            lstShortcutInfo = null;
            _MainList = null;
            loGrid = null;
            // Detaches the grid, date, lookup and button handlers.
            grvwDelChk.RowDoubleClick -= new RowDoubleClickEventHandler(grvwDelChk_RowDoubleClick);
            grvwDelChk.ShowingEditor -= new ShowingEditorEventHandler(grvwDelChk_ShowingEditor);
            DateSearchClick.Click -= DateSearchClick_Click;
            dtxtTransactionDate.Validate -= dtxtTransactionDate_LostFocus;
            leExchBookType.PopupClosed -= leExchBookType_PopupClosed;
            leExchBookType.KeyDown -= leExchBookType_KeyDown;

            if (mLookUpEdit != null)
                mLookUpEdit.PopupOpened -= mLookUpEdit__PopupOpened;
            if (wndPrintOption != null)
            {
                wndPrintOption.GotFocus -= wndPrintOption_GotFocus;
                wndPrintOption = null;
            }
            if (chkSelectAll != null)
            {
                chkSelectAll.Checked -= chkSelectAll_Checked;
                chkSelectAll.Loaded -= chkSelectAll_Loaded;
                chkSelectAll.Unchecked -= chkSelectAll_Unchecked;
            }
            if (chkSelectAllDel != null)
            {
                chkSelectAllDel.Checked -= chkSelectAllDel_Checked;
                chkSelectAllDel.Loaded -= chkSelectAllDel_Loaded;
                chkSelectAllDel.Unchecked -= chkSelectAllDel_Unchecked;
            }
            wndPrintOption = null;
            dxBillPrint = null;
            grdColumnGenerate = null;
            loStream = null;
            mLookUpEdit = null;
            // Named controls are nulled, so nothing that touches the grid or editors may run after
            // Dispose.
            LayoutRoot = null;
            layoutTop = null;
            lytTransactionDate = null;
            dtxtTransactionDate = null;
            lytRefDate = null;
            lytExchBookType = null;
            leExchBookType = null;
            navCrud = null;
            grdDelChk = null;
            _CurrActionControl = null;
            this.DataContext = null;

            #endregion
        }
		#endregion
    }
}
