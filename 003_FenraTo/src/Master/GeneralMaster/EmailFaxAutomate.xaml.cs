/*
 * Maintains per-client automated email and fax report settings in an editable grid, and exports or
 * prints the stored settings. A client code is typed or picked from a search dialog. Leaving the
 * code box asks the master service for the client and its report lookup rows, then for any stored
 * automation rows. The add/edit flag then decides whether the grid shows fresh lookup rows or the
 * client's stored rows. Save checks start dates against the financial year and day intervals
 * against 1–30 before sending both lists back. Every service call is asynchronous, with IsLoading
 * raised while it runs; most completion handlers detach themselves when they finish.
 */
using AppControls;
using TalteTra;
using FenraTo;
using FenraTo.AddonProxy;
using AppControls.Helpers;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using FenraTo.Web.Reports;


namespace FenraTo.Master.GeneralMaster
{
    /// <summary>
    /// Interaction logic for EmailFaxAutomate.xaml
    /// </summary>
    public partial class EmailFaxAutomate : BaseControl, IBaseControl
    {
        /// <summary>
        /// Master service proxy. A new instance replaces it before each request, so handlers that
        /// detach through this field act on whichever proxy it holds at that moment.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Report-service proxy, used only when the print options choose output index 2.
        /// </summary>
        ReportDataProxy.MyServiceClient mWindow = null;
        /// <summary>
        /// Proxy used to record an Excel export in the option history; its completion does nothing
        /// but detach.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Editor settings for the days column, kept across grid loads rather than recreated each
        /// time.
        /// </summary>
        SpinEditSettings SpinValDay = new SpinEditSettings();
        /// <summary>
        /// Account search dialog. It is created once and hidden in the constructor, then shown
        /// again by ClientBtn_Click; its SearchDone and Closed handlers are wired at construction.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        /// <summary>
        /// Grid host that carries the rows for an Excel export; GenerateBrowseWindow sets up its
        /// columns before each export.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Last print options chosen. The print dialog's OK event replaces it, and both print
        /// completion handlers read it again to pick the output.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        BaseDXWindow dxWindow = null;
        EmailFaxAutomateReport _EmailRepo = null;
        ComboBoxEditSettings Emailcombo = new ComboBoxEditSettings();
        DateEditSettings DateEmailFax = new DateEditSettings();
        SearchBox generateCol = new SearchBox();

        /// <summary>
        /// Report lookup rows for the current client, taken from the first list in the lookup
        /// reply. Add mode binds these to the grid, and Save's insert branch checks and sends them.
        /// </summary>
        List<EmailreportlookupSC> _Emaillookup = new List<EmailreportlookupSC>();
        /// <summary>
        /// Client rows matched by the last lookup; the first row's FIBSACCT fills the name box.
        /// </summary>
        List<getClientlisttable> _Client = new List<getClientlisttable>();
        /// <summary>
        /// Stored automation rows from the last grid request. Edit mode binds a filtered subset of
        /// them, and Save's update branch checks this whole list; an Excel reply does not replace
        /// it.
        /// </summary>
        List<EmailFaxAutomateSC> _EmailAutomate = new List<EmailFaxAutomateSC>();
        /// <summary>
        /// True after Add, false after Edit. It chooses which row type the client check, the email
        /// checkbox and the focused-row handler work with.
        /// </summary>
        private bool ValueAddEdit;
        /// <summary>
        /// Container list unpacked from the last service reply; its items are decoded into typed
        /// lists.
        /// </summary>
        List<Model.ListContainer> mContainer = null;
        List<EmailreportlookupSC> lstEmailLook = new List<EmailreportlookupSC>();
        List<EmailFaxAutomateSC> lstEmailAutomate = null;
        List<EmailreportlookupSC> lstEmailLookup = new List<EmailreportlookupSC>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Rows that failed a date or days check on insert, kept only long enough to test their
        /// count.
        /// </summary>
        List<EmailreportlookupSC> loEmFxlookup = null, loEmlookupDays = null;
        /// <summary>
        /// Same as above for the update branch.
        /// </summary>
        List<EmailFaxAutomateSC> loEmFxAtm = null, loEmDays = null;

        /// <summary>
        /// Set to "Inserted" by Add or "Updated" by Edit. Its first letter picks the save branch
        /// and is sent to the service, and the full word appears in the save message; Save expects
        /// Add or Edit to have set it first.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Financial year bounds, parsed once when the control is built from day/month/year text.
        /// Text in any other form makes ParseExact throw during construction. Start dates outside
        /// these bounds are flagged while editing and rejected on save.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

        /// <summary>
        /// Excel header text, built in the Excel branch from the financial year.
        /// </summary>
        string sRepHdr = string.Empty;
        /// <summary>
        /// Pipe-separated export settings: highlighted field names, their colours paired by
        /// position, and the export result message.
        /// </summary>
        string lcFieldname = string.Empty, lcColorStyle = string.Empty, lcStr = string.Empty;
        /// <summary>
        /// Pipe-separated column settings for the account search grid, filled by
        /// SearchGridColumnGenerator.
        /// </summary>
        string FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty, ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty;
        /// <summary>
        /// WHERE fragment for the client lookup and the caption of the search dialog's last radio
        /// button.
        /// </summary>
        string tcMainstring = string.Empty, lcFilter = string.Empty;
        string tcMainstringClient = string.Empty;

        public EmailFaxAutomate()
        {
            this.AllowMultipleInstance = false;
            InitializeComponent();
            // _CurrCRUDControl can only point at btnBasic after InitializeComponent has created
            // that button.
            _CurrCRUDControl = btnBasic;
            // The toolbar actions are mapped before the role data arrives, so the buttons are
            // usable as soon as roles are applied.
            CrudNavigation();
            ShortCutBind();
            // Loads the role-based button state and clears the inputs.
            FillViewData();
            // The dialog starts hidden. Its handlers are attached once here, and ClientBtn_Click
            // only adds the radio-button handler.
            search.Hide();
            search.Closed += search_Closed;
            search.SearchDone += search_SearchDone;
        }

        /// <summary>
        /// Maps each toolbar action to a handler. Every lambda except ValidateFunc returns true, so
        /// only validation can report failure. Add and Edit record the CRUD state before they run,
        /// and Save and the save message depend on it.
        /// </summary>
        private void CrudNavigation()
        {
            btnBasic.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick();
                return true;
            };
            btnBasic.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick();
                return true;
            };
            btnBasic.SaveFunc = () =>
            {
                btnBasic_SaveClick();
                return true;
            };
            btnBasic.ExcelFunc = () =>
            {
                btnBasic_ExcelClick();
                return true;
            };
            btnBasic.PrintFunc = () =>
            {
                btnBasic_PrintClick();
                return true;
            };
            btnBasic.CancelFunc = () =>
            {
                // Cancel reloads the button roles, empties the inputs and locks the code box
                // again.
                FillViewData();
                ctxtClientCode.IsEnabled = false;
                return true;
            };
            btnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            btnBasic.ValidateFunc = () =>
            {
                return Validate();
            };
        }

        /// <summary>
        /// Returns false, after showing the errors, when MyValidationHelper finds an invalid bound
        /// field on this control.
        /// </summary>
        private bool Validate()
        {

            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        private void InfoClick()
        {
            // Raises the base control's flag for showing the shortcut help filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Used after a successful save to empty the client boxes and unbind the grid.
        /// </summary>
        private void ClearControls()
        {
            ctxtClientCode.Text = "";
            ctxtClientName.Text = "";
            grdEmailFax.ItemsSource = null;
        }

        /// <summary>
        /// Each entry gives the action, its key, and a description. Only Add and Edit also carry a
        /// fourth value. The list goes to ShortcutKeyInfo once, at construction.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "AUTOEMAILFAXADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "AUTOEMAILFAXEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data"});
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data"});
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// Asks the master service for the button roles. vUserState is passed through so the
        /// completion can tell an Add call, which then focuses the code box, from the others. The
        /// inputs and the grid are cleared at once, before the reply arrives.
        /// </summary>
        private void FillViewData(string vUserState = "")
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getEmailButtonEnDeCompleted += new EventHandler<getEmailButtonEnDeCompletedEventArgs>(mClient_getEmailButtonEnDeCompleted);
            mClient.getEmailButtonEnDeAsync(vUserState);
            IsLoading = true;
            ctxtClientCode.Text = string.Empty;
            ctxtClientName.Text = string.Empty;
            grdEmailFax.ItemsSource = null;
        }


        /// <summary>
        /// Sets up the eight-column export grid. The header, name, width, type, visibility and
        /// summary calls are matched by position, so a column added to one of them must be added to
        /// all six.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mSearchBox.GridControl.FilterString = String.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.Width = 900;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetFieldHeader("Account Code", "Account Name", "Report Code", "Report Name", "Email", "Days", "Start Date", "Next Date");
            // These are the row property names the export grid binds to; the Excel branch fills it
            // with EmailFaxAutomateSC rows.
            mSearchBox.SetFieldName("CCLIENTCODE", "FIBSACCT", "CREPORTCODE", "CREPORTNAME", "CEMAIL", "NINTERVALDAYS", "DSTARTDATE", "DNEXTDUE");
            mSearchBox.SetColumnWidth("70", "200", "70", "170", "30", "30", "70", "70");
            mSearchBox.SetDataType("C", "C", "C", "C", "C", "N", "D", "D");
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N");
            // The loading panel stays on until the rows are bound in the Excel branch.
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }

        /// <summary>
        /// Add mode unlocks the code box and reloads roles with the "Add" state, so the completion
        /// focuses the box. ValueAddEdit is set right away, before the reply, and makes the later
        /// client check reject clients that already have stored rows.
        /// </summary>
        void AddFnction()
        {
            ctxtClientCode.IsEnabled = true;
            FillViewData("Add");
            ValueAddEdit = true;
        }
        private void btnBasic_AddClick()
        {
            AddFnction();
        }
        /// <summary>
        /// Edit mode unlocks the code box and reloads roles with no state. It then focuses the box
        /// itself through the dispatcher, so the focus change runs after the current input
        /// handling. ValueAddEdit false makes the later client check require stored rows.
        /// </summary>
        private void EditFunction()
        {
            ctxtClientCode.IsEnabled = true;
            FillViewData();
            ValueAddEdit = false;
            this.Dispatcher.BeginInvoke(() => { ctxtClientCode.Focus(); });
        }
        private void btnBasic_EditClick()
        {
            EditFunction();
        }

        /// <summary>
        /// Save only runs once the grid has rows bound. Insert checks the report lookup rows and
        /// update checks the stored automation rows. Both branches send both lists, the update
        /// flag, the client code and the state letter. An empty list in the chosen branch sends
        /// nothing and shows nothing.
        /// </summary>
        private void btnBasic_SaveClick()
        {
            if (grdEmailFax.ItemsSource != null)
            {
                if (CurrCRUDState.Substring(0, 1) == "I")
                {
                    if (_Emaillookup != null && _Emaillookup.Count > 0)
                    {
                        // A row fails when its start date is before the year start or after the
                        // year end; a date equal to either bound passes.
                        loEmFxlookup = _Emaillookup.Where(row => row.DSTARTDATE < ldStartsysdate || row.DSTARTDATE > ldEndsysdate).ToList();
                        if (loEmFxlookup.Count > 0)
                        {
                            MessageHelper.Show("Activation date has to be between the dates specified in Setup Parameters", "Activation date Problem", grdEmailFax);
                            return;
                        }

                        // The interval must be 1 to 30 inclusive: 0 and 31 fail, while 1 and 30
                        // pass. The first failing check shows its message and stops the save.
                        loEmlookupDays = _Emaillookup.Where(row => row.NINTERVALDAYS > 30 || row.NINTERVALDAYS < 1).ToList();
                        if (loEmlookupDays.Count > 0)
                        {
                            MessageHelper.Show("Number of Days Should be between 1 - 30", "Days Problem", grdEmailFax);
                            return;
                        }

                        mClient = ServiceFactory.CreateMasterClient();
                        // The handler is attached before the call so the completion can't be
                        // missed. It detaches itself when it runs.
                        mClient.ClientEmailFaxSaveCompleted += new EventHandler<ClientEmailFaxSaveCompletedEventArgs>(mExecute_ClientEmailFaxSaveCompleted);
                        // The third argument is true only for "Updated", so this insert branch
                        // always sends false and the state letter "I".
                        mClient.ClientEmailFaxSaveAsync(_EmailAutomate, _Emaillookup, (Convert.ToString(CurrCRUDState) == "Updated" ? true : false), ctxtClientCode.Text, Convert.ToString(CurrCRUDState).Substring(0, 1));
                        IsLoading = true;
                    }
                }
                // This is a separate test, but CurrCRUDState only ever holds one of the two words,
                // so only one branch runs per save.
                if (CurrCRUDState.Substring(0, 1) == "U")
                {

                    if (_EmailAutomate != null && _EmailAutomate.Count > 0)
                    {

                        // Same date rule as the insert branch, applied to every stored row of
                        // _EmailAutomate, not only the rows shown in the grid.
                        loEmFxAtm = _EmailAutomate.Where(row => row.DSTARTDATE < ldStartsysdate || row.DSTARTDATE > ldEndsysdate).ToList();
                        if (loEmFxAtm.Count > 0)
                        {
                            MessageHelper.Show("Activation date has to be between the dates specified in Setup Parameters", "Activation date Problem", grdEmailFax);
                            return;
                        }
                        loEmDays = _EmailAutomate.Where(row => row.NINTERVALDAYS > 30 || row.NINTERVALDAYS < 1).ToList();
                        if (loEmDays.Count > 0)
                        {
                            MessageHelper.Show("Number of Days Should be between 1 - 30", "Days Problem", grdEmailFax);
                            return;
                        }
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.ClientEmailFaxSaveCompleted += new EventHandler<ClientEmailFaxSaveCompletedEventArgs>(mExecute_ClientEmailFaxSaveCompleted);
                        // Sends true and "U" for an update, with the same two lists as an insert.
                        mClient.ClientEmailFaxSaveAsync(_EmailAutomate, _Emaillookup, (Convert.ToString(CurrCRUDState) == "Updated" ? true : false), ctxtClientCode.Text, Convert.ToString(CurrCRUDState).Substring(0, 1));
                        IsLoading = true;
                    }
                }
            }
            else
            {
                // Reached when no client has been loaded into the grid yet.
                MessageHelper.Show("Details for Client have not been entered", "Details Problem");
            }
        }

        /// <summary>
        /// Rebuilds the search dialog's three columns from pipe-separated strings, and each string
        /// must hold the same number of entries. A fresh SearchBox is created only to run Generate
        /// against the dialog's grid.
        /// </summary>
        void SearchGridColumnGenerator()
        {
            search.Columns.Clear();
            generateCol = new SearchBox();
            search.GridControl.FilterString = string.Empty;

            search.Title = "Account Search";
            FieldHeader = "Account Code" + '|' + "Account Name" + '|' + "Branch Code";
            // These are getClientlisttable properties; search_SearchDone copies OOWNCODE and
            // FIBSACCT back to the form.
            FieldName = "OOWNCODE"+ '|' + "FIBSACCT" + '|' + "BRCODE";
            ColumnVisible = "Y" + '|' + "Y" + '|' + "Y" ;
            ColumnWidth = "110" + '|' + "300" + '|' + "110";
            DataType = "C" + '|' + "C"  + '|' + "C" ;
            ColumnSummary = "N" + '|' + "N" + '|' + "N" ;
            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, search.GridControl, "", false);
        }

        /// <summary>
        /// Opens the print options dialog modally. Its OK event carries the chosen options and
        /// starts the report request. Closing the window drops the reference to it.
        /// </summary>
        private void btnBasic_PrintClick()
        {
            _EmailRepo = new EmailFaxAutomateReport();
            _EmailRepo.OkClickEvent += _EmailRepo_OkClickEvent;
            dxWindow = new BaseDXWindow { _CurrActionControl = _EmailRepo.BaicBtn, Width = 610, AnimationType = WindowAnimationType.ZoomIn, Title = "Email Automate Printing", Content = _EmailRepo };
            dxWindow.Closed += dxBillPrint_Closed;
            dxWindow.ShowDialog();
        }

        /// <summary>
        /// Passes the returned role data to Helper.RoleButton for the toolbar. Only the "Add" state
        /// from AddFnction moves focus to the code box afterwards. Errors are logged and the
        /// loading flag cleared.
        /// </summary>
        void mClient_getEmailButtonEnDeCompleted(object sender, getEmailButtonEnDeCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Detaches through the current mClient; FillViewData creates a new proxy for each
                // call, so no proxy keeps this handler after its reply.
                mClient.getEmailButtonEnDeCompleted -= new EventHandler<getEmailButtonEnDeCompletedEventArgs>(mClient_getEmailButtonEnDeCompleted);
                Helper.RoleButton(btnBasic, e.RoleButton);
                if (Convert.ToString(e.UserState) == "Add")
                {
                    this.Dispatcher.BeginInvoke(() => { ctxtClientCode.Focus(); });
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the on-screen output. It unzips the XML result, points the report at the
        /// unzipped file name, and fills hidden company parameters before passing the report to
        /// ReportModel. A null result shows the no-data message instead.
        /// </summary>
        void mWindow_getEmailFaxAutomateGridCompleted(object sender, ReportDataProxy.getEmailFaxAutomateGridCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (e.Result != null)
                {
                    // The report is built only when ErrorHandle accepts the call's error state.
                    if (DeCompressor.ErrorHandle(e.Error, String.Empty, null, String.Empty))
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        EmailFaxReport report = new EmailFaxReport();
                        // Every ".zip" in the name is removed; for example, a result named
                        // "abc.zip" gives the value "abc".
                        report.Parameters["EmailFaxXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                        report.Parameters["EmailFaxXMLFile"].Visible = false;
                        report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        report.Parameters["pcTelnoFen"].Visible = false;
                        report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        report.Parameters["lcFinancialYear"].Visible = false;
                        report.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        report.Parameters["pcAddress"].Visible = false;                     
                        // "A" when the user chose alphabetic report order, otherwise "C".
                        report.Parameters["AlfaCodeVise"].Value = _PrintOptionsSC.IsReportOrderAlpha ? "A" : "C";
                        report.Parameters["AlfaCodeVise"].Visible = false;

                        new ReportModel(report, this);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exit", "No Data", ctxtClientCode);
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the other output modes by mapping the options' index to PrintData's mode: 0 to
        /// 1, 1 to 2 and 3 to 4. Index 2 goes to the report service, so it never arrives here, and
        /// any other index produces no output.
        /// </summary>
        void mClient_getEmailFaxAutomateGridCompleted(object sender, getEmailFaxAutomateGridCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error, String.Empty, null, String.Empty))
                    {
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, null, true);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, null, true);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null, true);
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exit", "No Data", ctxtClientCode);
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion of the client lookup, shared by the code box and the search dialog, which
        /// UserState tells apart. The reply is a container list: its first item holds the report
        /// lookup rows and its second the client rows. Both typed lists are replaced on every
        /// reply, whichever path asked.
        /// </summary>
        void mClient_getEmailFaxAutomateCompleted(object sender, getEmailFaxAutomateCompletedEventArgs e)
        {
            try
            {
                mClient.getEmailFaxAutomateCompleted -= new EventHandler<getEmailFaxAutomateCompletedEventArgs>(mClient_getEmailFaxAutomateCompleted);
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, String.Empty, null, String.Empty))
                {
                    if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mContainer))
                    {
                        // Replacing _Emaillookup here means add mode binds the lookup rows from
                        // the most recent client query.
                        _Emaillookup = DeCompressor.Execute<List<EmailreportlookupSC>>(mContainer[0].ListItem);
                        _Client = DeCompressor.Execute<List<getClientlisttable>>(mContainer[1].ListItem);
                        if (Convert.ToString(e.UserState) == "EmailLookup")
                        {
                            ctxtClientCode.IsEnabled = false;
                            FillViewData();
                        }
                        // Code box path. A known client fills the name and chains a second request
                        // for that client's stored rows under "LostEmailChk". An unknown code
                        // clears the name and warns, leaving the grid as it was.
                        if (Convert.ToString(e.UserState) == "LostFoucs")
                        {
                            if (_Client != null && _Client.Count > 0)
                            {
                                ctxtClientName.Text = _Client.First().FIBSACCT;
                                mClient = ServiceFactory.CreateMasterClient();
                                mClient.getEmailFaxAutomateGridCompleted += new EventHandler<getEmailFaxAutomateGridCompletedEventArgs>(mClientAdd_getEmailFaxAutomateGridCompleted);
                                // Single quotes in the code are doubled before it goes into the
                                // filter; for example, AB'C becomes AB''C.
                                mClient.getEmailFaxAutomateGridAsync(" and cclientcode='" + ctxtClientCode.Text.Trim().Replace("'", "''") + "' ", false, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, 0, 0, 0, 0, 0, 0, 0, string.Empty, "LostEmailChk");
                                IsLoading = true;
                            }
                            else
                            {
                                ctxtClientName.Text = string.Empty;
                                MessageHelper.Show("Client Code does not exist in Client Master", "Code Problem", ctxtClientCode);
                                return;
                            }
                        }
                        // Search dialog path. Whatever came back is bound, an empty list included,
                        // and the user is warned when it is empty.
                        if (Convert.ToString(e.UserState) == "SearchWindow")
                        {
                            search.GridControl.ShowLoadingPanel = false;
                            if (_Client != null && _Client.Count > 0)
                            {
                                search.ItemsSource = _Client;
                            }
                            else
                            {
                                search.ItemsSource = _Client;
                                MessageHelper.Show("No data found", "Data");
                            }

                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion for grid rows, shared by the client check ("LostEmailChk") and the Excel
        /// export ("Excel"). Non-Excel replies replace _EmailAutomate, so Save checks what was just
        /// loaded. The Excel reply leaves it alone and only exports.
        /// </summary>
        void mClientAdd_getEmailFaxAutomateGridCompleted(object sender, getEmailFaxAutomateGridCompletedEventArgs e)
        {
            string emailChk;

            try
            {
                mClient.getEmailFaxAutomateGridCompleted -= new EventHandler<getEmailFaxAutomateGridCompletedEventArgs>(mClientAdd_getEmailFaxAutomateGridCompleted);
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, String.Empty, null, String.Empty))
                {
                    if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mContainer))
                    {
                        // The grid reply carries its rows in the first container item.
                        List<EmailFaxAutomateSC> lstGridRows = DeCompressor.Execute<List<EmailFaxAutomateSC>>(mContainer[0].ListItem);
                        if (Convert.ToString(e.UserState) != "Excel")
                            _EmailAutomate = lstGridRows;

                        if (Convert.ToString(e.UserState) == "LostEmailChk")
                        {

                            // Stored rows came back for this client's filter. Add mode refuses a
                            // client that is already present, while edit mode shows that client's
                            // rows.
                            if (_EmailAutomate != null && _EmailAutomate.Count > 0)
                            {
                                // Add mode rejects a client that already has automation rows. The
                                // comparison trims both the stored code and the typed text,
                                // like the edit branch below.
                                if (ValueAddEdit == true)
                                {
                                    emailChk = _EmailAutomate.Where(x => x.CCLIENTCODE.Trim() == ctxtClientCode.Text.Trim()).Select(x => x.CCLIENTCODE).FirstOrDefault();
                                    if (emailChk != null)
                                    {
                                        // The inputs are cleared and the code box refocused so
                                        // another client can be entered straight away.
                                        ctxtClientCode.Text = "";
                                        ctxtClientName.Text = "";
                                        ErrorWindow.Result result = MessageHelper.Show("Email/ Fax details for Client Selected already exist", "Email/ Fax Problem", MsgBoxBtnType.btnOkOnly);
                                        Dispatcher.BeginInvoke(() => { ctxtClientCode.Focus(); });
                                    }
                                    else
                                    {

                                        ctxtClientCode.IsEnabled = false;
                                        // This is the two-item source for the yes/no combo. The
                                        // first item also carries default days and a start date,
                                        // but the combo uses only CEMAIL for both display and
                                        // value, so it lists "Y" and "N".
                                        lstEmailLook = new List<EmailreportlookupSC>();
                                        lstEmailLook.Add(new EmailreportlookupSC()
                                        {
                                            CEMAIL = "Y",
                                            NINTERVALDAYS = 1,      
                                            DSTARTDATE = DateTime.Now
                                        });
                                        lstEmailLook.Add(new EmailreportlookupSC()
                                        {
                                            CEMAIL = "N"
                                        });
                                        Emailcombo = new ComboBoxEditSettings();
                                        Emailcombo.DisplayMember = "CEMAIL";
                                        Emailcombo.ValueMember = "CEMAIL";
                                        Emailcombo.ItemsSource = lstEmailLook;
                                        Emailcombo.AutoComplete = true;
                                        Emailcombo.ImmediatePopup = true;
                                        // Columns 2, 3 and 4 get the yes/no combo, the day spinner
                                        // and the date editor; the indices follow the grid's
                                        // column order.
                                        grdEmailFax.Columns[2].EditSettings = Emailcombo;

                                        SpinValDay.MaskType = MaskType.Numeric;
                                        SpinValDay.Increment = 1;
                                        SpinValDay.Mask = "##;";
                                        grdEmailFax.Columns[3].EditSettings = SpinValDay;

                                        DateEmailFax = new DateEditSettings();
                                        DateEmailFax.Mask = "dd/MM/yyyy";
                                        DateEmailFax.MaskType = MaskType.DateTimeAdvancingCaret;
                                        DateEmailFax.MaskUseAsDisplayFormat = true;
                                        grdEmailFax.Columns[4].EditSettings = DateEmailFax;

                                        // Add mode edits the report lookup rows, the list Save's
                                        // insert branch checks and sends.
                                        grdEmailFax.ItemsSource = _Emaillookup;

                                        // The first row is focused and its editor opened in
                                        // gridColumn3, so typing starts at once.
                                        tblEmailFax.Focus();
                                        tblEmailFax.FocusedRowHandle = 0;
                                        grdEmailFax.CurrentColumn = gridColumn3;
                                        tblEmailFax.ShowEditor();
                                    }
                                }
                                if (ValueAddEdit == false)
                                {

                                    // Edit mode keeps only the stored rows for the typed client,
                                    // trimming both sides of the comparison.
                                    List<EmailFaxAutomateSC> lstEmail = _EmailAutomate.Where(x => x.CCLIENTCODE.Trim() == ctxtClientCode.Text.Trim()).ToList();
                                    if (lstEmail != null && lstEmail.Count > 0)
                                    {
                                        ctxtClientCode.IsEnabled = false;
                                        lstEmailAutomate = new List<EmailFaxAutomateSC>();
                                        lstEmailAutomate.Add(new EmailFaxAutomateSC()
                                        {
                                            CEMAIL = "Y",
                                            NINTERVALDAYS = 1,
                                            DSTARTDATE = DateTime.Now
                                        });
                                        lstEmailAutomate.Add(new EmailFaxAutomateSC()
                                        {
                                            CEMAIL = "N"
                                        });

                                        Emailcombo = new ComboBoxEditSettings();
                                        Emailcombo.DisplayMember = "CEMAIL";
                                        Emailcombo.ValueMember = "CEMAIL";
                                        Emailcombo.ItemsSource = lstEmailAutomate;
                                        Emailcombo.AutoComplete = true;
                                        Emailcombo.ImmediatePopup = true;
                                        grdEmailFax.Columns[2].EditSettings = Emailcombo;

                                        SpinValDay.MaskType = MaskType.Numeric;                                        
                                        SpinValDay.Mask = "##;";
                                        grdEmailFax.Columns[3].EditSettings = SpinValDay;

                                        DateEmailFax = new DateEditSettings();
                                        DateEmailFax.Mask = "dd/MM/yyyy";
                                        DateEmailFax.MaskType = MaskType.DateTimeAdvancingCaret;
                                        DateEmailFax.MaskUseAsDisplayFormat = true;
                                        grdEmailFax.Columns[4].EditSettings = DateEmailFax;

                                        // The grid edits these filtered rows, while Save's update
                                        // branch checks and sends the whole _EmailAutomate list.
                                        grdEmailFax.ItemsSource = lstEmail;

                                        tblEmailFax.Focus();
                                        tblEmailFax.FocusedRowHandle = 0;
                                        grdEmailFax.CurrentColumn = gridColumn3;
                                        tblEmailFax.ShowEditor();
                                    }
                                    else
                                    {
                                        // No stored rows match this client in edit mode, so the
                                        // inputs are cleared and the user warned.
                                        ctxtClientCode.Text = "";
                                        ctxtClientName.Text = "";
                                        MessageHelper.Show("Email/ Fax details for Client Selected do not exist", "Email/ Fax Problem", ctxtClientCode);
                                        return;
                                    }
                                }
                            }
                            else
                            {
                                // No stored rows came back at all. If the list is null, the Where
                                // call below throws, which lands in the catch and is only logged.
                                if (ValueAddEdit == true)
                                {
                                    emailChk = _EmailAutomate.Where(x => x.CCLIENTCODE.Trim() == ctxtClientCode.Text).Select(x => x.CCLIENTCODE).FirstOrDefault();
                                    if (emailChk != null)
                                    {
                                        ctxtClientCode.Text = "";
                                        ctxtClientName.Text = "";                                       
                                        // Only reached when an existing client code is found
                                        // despite the empty reply, so the inputs are cleared and
                                        // the user warned.
                                        MessageHelper.Show("Email/ Fax details for Client Selected already exist", "Email/ Fax Problem", ctxtClientCode);
                                        return;
                                    }
                                    else
                                    {
                                        ctxtClientCode.IsEnabled = false;

                                        lstEmailLookup = new List<EmailreportlookupSC>();
                                        lstEmailLookup.Add(new EmailreportlookupSC()
                                        {
                                            CEMAIL = "Y",
                                            NINTERVALDAYS = 1,
                                            DSTARTDATE = DateTime.Now
                                        });
                                        lstEmailLookup.Add(new EmailreportlookupSC()
                                        {
                                            CEMAIL = "N"
                                        });
                                        Emailcombo = new ComboBoxEditSettings();
                                        Emailcombo.DisplayMember = "CEMAIL";
                                        Emailcombo.ValueMember = "CEMAIL";
                                        Emailcombo.ItemsSource = lstEmailLookup;
                                        Emailcombo.AutoComplete = true;
                                        Emailcombo.ImmediatePopup = true;
                                        grdEmailFax.Columns[2].EditSettings = Emailcombo;

                                        SpinValDay.MaskType = MaskType.Numeric;
                                        SpinValDay.Mask = "##;";
                                        grdEmailFax.Columns[3].EditSettings = SpinValDay;

                                        DateEmailFax = new DateEditSettings();
                                        DateEmailFax.Mask = "dd/MM/yyyy";
                                        DateEmailFax.MaskType = MaskType.DateTimeAdvancingCaret;
                                        DateEmailFax.MaskUseAsDisplayFormat = true;
                                        grdEmailFax.Columns[4].EditSettings = DateEmailFax;

                                        // Unlike the branch above, focus moves to the first lookup
                                        // row's CEMAIL editor only when one exists; an empty list
                                        // binds nothing to edit.
                                        grdEmailFax.ItemsSource = _Emaillookup;
                                        if (_Emaillookup != null && _Emaillookup.Count > 0)
                                        {
                                            Keyboard.Focus(grdEmailFax);
                                            grdEmailFax.CurrentItem = _Emaillookup[0];
                                            tblEmailFax.ShowEditor("CEMAIL");
                                        }
                                    }
                                }
                                // Edit mode with no stored rows at all clears the inputs and
                                // warns.
                                if (ValueAddEdit == false)
                                {

                                    ctxtClientCode.Text = "";
                                    ctxtClientName.Text = "";
                                    MessageHelper.Show("Email/ Fax details for Client Selected do not exist", "Email/ Fax Problem", ctxtClientCode);
                                    return;
                                }
                            }
                        }
                        // The Excel path uses the reply rows directly, not the grid's bound list.
                        if (e.UserState == "Excel")
                        {
                            if (lstGridRows != null && lstGridRows.Count > 0)
                            {
                                GenerateBrowseWindow();
                                mSearchBox.Open(true);
                                // Rows are sorted by account name and report code joined into one
                                // string. For example, name "AB" with code "C" gives "ABC", which
                                // sorts before name "A" with code "BZ" ("ABZ").
                                mSearchBox.GridControl.ItemsSource = lstGridRows.OrderBy(x => x.FIBSACCT + x.CREPORTCODE).ToList();

                                // The export goes ahead only when the bound grid shows at least
                                // one row.
                                if (mSearchBox.GridControl.VisibleRowCount > 0)
                                {
                                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                                    // Records the export in the option history without waiting for
                                    // the reply.
                                    mOptionHistory.OptionHistoryAsync("Master - General Master I", "Automate Email /Fax - Excel Click", 65);

                                    this.Cursor = Cursors.Wait;
                                    sRepHdr = "CLIENT WISE AUTOMATED EMAIL / FAX For the F.Y." + CurrentCompany.FinancialYear;
                                    // Two columns, each followed by a pipe, paired by position
                                    // with the two colours on the next line.
                                    lcFieldname = "FIBSACCT" + '|' + "CREPORTNAME" + '|';
                                    lcColorStyle = "Cyan" + '|' + "Yellow" + '|';
                                    // A non-blank return value is shown to the user as the
                                    // export's message.
                                    lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "ClientEmailFaxAutomated", "ClientEmailFaxAutomated", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
                                    if (!string.IsNullOrWhiteSpace(lcStr))
                                    {
                                        MessageHelper.Show(lcStr, "Excel");
                                    }
                                    // The cursor goes back to the arrow only when the export
                                    // returns. An exception inside it skips this line and goes to
                                    // the catch.
                                    this.Cursor = Cursors.Arrow;
                                }
                                else
                                {
                                    MessageHelper.Show("No records found for Export to Excel", "Excel");
                                }
                                // The search box is closed whether or not the export ran.
                                mSearchBox.Close();
                            }
                            else
                            {
                                MessageHelper.Show("No records found for Export to Excel", "Excel"); return;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Only detaches; the history call's outcome is not checked.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Shows "Auto Email Fax Data Inserted for the Client" or its Updated form. For either
        /// state it then commits the toolbar transaction and clears the form. On an error reported
        /// through ErrorHandle, the form keeps its data.
        /// </summary>
        void mExecute_ClientEmailFaxSaveCompleted(object sender, ClientEmailFaxSaveCompletedEventArgs e)
        {
            try
            {                
                mClient.ClientEmailFaxSaveCompleted -= new EventHandler<ClientEmailFaxSaveCompletedEventArgs>(mExecute_ClientEmailFaxSaveCompleted);
                IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, String.Empty, null, String.Empty))
                {
                    MessageHelper.Show("Auto Email Fax Data " + CurrCRUDState + " for the Client", "Auto Email Fax", ctxtClientCode);
                    if (Convert.ToString(CurrCRUDState) == "Inserted" || Convert.ToString(CurrCRUDState) == "Updated")
                    {
                        btnBasic.Focus();
                        btnBasic.CommitTransaction();
                        ClearControls();
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Leaving a non-blank code box starts the client lookup chain, and a blank box does
        /// nothing. The filter keeps rows whose Ldfibs code starts with the two characters "In" and
        /// whose own code matches the typed code with quotes doubled.
        /// </summary>
        private void ctxtClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtClientCode.Text))
            {
                tcMainstring = " and Substr(Ldfibs.Code,1,2)='In' and oowncode='" + ctxtClientCode.Text.Trim().Replace("'", "''") + "'";
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getEmailFaxAutomateCompleted += new EventHandler<getEmailFaxAutomateCompletedEventArgs>(mClient_getEmailFaxAutomateCompleted);
                mClient.getEmailFaxAutomateAsync(tcMainstring, "LostFoucs");
                IsLoading = true;
            }
        }

        /// <summary>
        /// Drops the reference once the print dialog closes, so OK and close leave no stale window
        /// behind.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// The dialog passes its options object as the sender, and the window is emptied and closed
        /// before the request. Index 2 goes to the report service and any other index to the master
        /// service. Both calls send the same arguments, with the option flags turned into 1 or 0.
        /// </summary>
        void _EmailRepo_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            dxWindow.Content = null;
            dxWindow.Close();
            if (_PrintOptionsSC.OutputIndex != 2)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getEmailFaxAutomateGridCompleted += new EventHandler<getEmailFaxAutomateGridCompletedEventArgs>(mClient_getEmailFaxAutomateGridCompleted);
                mClient.getEmailFaxAutomateGridAsync(string.Empty, true,
                                                     _PrintOptionsSC.cFileName, _PrintOptionsSC.AlphaSelFrom, _PrintOptionsSC.AlphaSelTo,
                                                     _PrintOptionsSC.CompNameFrom, _PrintOptionsSC.CompNameTo, _PrintOptionsSC.UdsSelTxt,
                                                     _PrintOptionsSC.NoofCopies, _PrintOptionsSC.OutputIndex,
                                                     _PrintOptionsSC.IsReportOrderAlpha ? 1 : 0, _PrintOptionsSC.IsRangeSelected ? 1 : 0,
                                                     _PrintOptionsSC.IsCompanyEntire ? 1 : 0, _PrintOptionsSC.IsClientEntire ? 1 : 0, _PrintOptionsSC.IsAlphabeticalSelected ? 1 : 0, CurrentCompany.Telnofen);
            }
            else if (_PrintOptionsSC.OutputIndex == 2)
            {
                mWindow = ServiceFactory.CreateMyReportsClient();
                mWindow.getEmailFaxAutomateGridCompleted += new EventHandler<ReportDataProxy.getEmailFaxAutomateGridCompletedEventArgs>(mWindow_getEmailFaxAutomateGridCompleted);
                mWindow.getEmailFaxAutomateGridAsync(string.Empty, true,
                                                     _PrintOptionsSC.cFileName, _PrintOptionsSC.AlphaSelFrom, _PrintOptionsSC.AlphaSelTo,
                                                     _PrintOptionsSC.CompNameFrom, _PrintOptionsSC.CompNameTo, _PrintOptionsSC.UdsSelTxt,
                                                     _PrintOptionsSC.NoofCopies, _PrintOptionsSC.OutputIndex,
                                                     _PrintOptionsSC.IsReportOrderAlpha ? 1 : 0, _PrintOptionsSC.IsRangeSelected ? 1 : 0,
                                                     _PrintOptionsSC.IsCompanyEntire ? 1 : 0, _PrintOptionsSC.IsClientEntire ? 1 : 0, _PrintOptionsSC.IsAlphabeticalSelected ? 1 : 0, CurrentCompany.Telnofen);
            }
            // One loading flag covers both branches; each completion handler clears it.
            IsLoading = true;
        }

        /// <summary>
        /// Excel needs rows bound in the grid, but it asks the service for rows with an empty
        /// filter rather than exporting the grid's own rows. The reply arrives at the shared grid
        /// handler under "Excel".
        /// </summary>
        private void btnBasic_ExcelClick()
        {            
            if (grdEmailFax.ItemsSource != null)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getEmailFaxAutomateGridCompleted += new EventHandler<getEmailFaxAutomateGridCompletedEventArgs>(mClientAdd_getEmailFaxAutomateGridCompleted);
                mClient.getEmailFaxAutomateGridAsync(string.Empty, false, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, 0, 0, 0, 0, 0, 0, 0, string.Empty, "Excel");
                IsLoading = true;
            }
        }

        /// <summary>
        /// Each radio button's caption picks the search filter. "All" sends only an ordering, "0-9"
        /// keeps names whose first character is outside ASCII 65–90, and any other caption is used
        /// as a name prefix. "Confirm" sends nothing, and errors are shown rather than logged.
        /// </summary>
        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                search.DataContext = null;
                search.ItemsSource = null;
                // The filter is reset first, so "Refresh" below queries with an empty filter.
                tcMainstring = string.Empty;
                lcFilter = ((ContentControl)sender).Content.ToString();
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        tcMainstring = "order by fibsacct";
                    else if (lcFilter == "0-9")
                        tcMainstring = " and Substr(Ldfibs.Code,1,2)='In' And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)";
                    else
                        tcMainstring = tcMainstring + " and Substr(Ldfibs.Code,1,2)='In' And fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";

                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getEmailFaxAutomateCompleted += new EventHandler<getEmailFaxAutomateCompletedEventArgs>(mClient_getEmailFaxAutomateCompleted);
                    mClient.getEmailFaxAutomateAsync(tcMainstring, "SearchWindow");
                    search.GridControl.ShowLoadingPanel = true;
                }

                // Refresh runs the lookup again with the filter emptied at the top of this method.
                if (lcFilter == "Refresh")
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getEmailFaxAutomateCompleted += new EventHandler<getEmailFaxAutomateCompletedEventArgs>(mClient_getEmailFaxAutomateCompleted);
                    tcMainstringClient = string.Empty;
                    mClient.getEmailFaxAutomateAsync(tcMainstring, "SearchWindow");
                   
                    search.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Removing SearchDone before adding it back keeps the single subscription from the
        /// constructor from growing on every close. The radio handler stays off until
        /// ClientBtn_Click adds it again.
        /// </summary>
        void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= search_SearchDone;
            search.RadioButtonChecked -= search_RadioButtonChecked;
            search.SearchDone += search_SearchDone;
            search.ItemsSource = string.Empty;
        }

        /// <summary>
        /// Copies the chosen client's code and name to the form and hides the dialog; a selection
        /// that is not a client row leaves the boxes as they were. Focus goes back to the code box,
        /// so leaving it afterwards runs the lookup.
        /// </summary>
        void search_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                var obj = search.GridControl.SelectedItem as getClientlisttable;

                if (obj != null)
                {
                    ctxtClientCode.Text = obj.OOWNCODE;
                    ctxtClientName.Text = obj.FIBSACCT;
                }
                ctxtClientCode.Focus();
                search.Hide();
                search.ItemsSource = null;
                search.DataContext = null;
                completedWork = false;
                // Dropped here because reopening the dialog adds it again, which would otherwise
                // double it.
                search.RadioButtonChecked -= search_RadioButtonChecked;
            }
        }

        /// <summary>
        /// Works only with rows bound. On the left-button answer, every "N" flag in the list for
        /// the current mode becomes "Y". The grid is unbound and rebound to that list so it redraws
        /// the changed values. The right-button answer leaves the rows as they are and returns
        /// focus to the grid.
        /// </summary>
        private void ChkEmail_Checked(object sender, RoutedEventArgs e)
        {
            if (grdEmailFax.ItemsSource != null)
            {
                ErrorWindow.Result emailConfirm = MessageHelper.Show("Do You Want Send Email To All Report", "Email confirmation", MsgBoxBtnType.btnYesNo);
                if (emailConfirm == ErrorWindow.Result.Left)
                {
                    if (ValueAddEdit == true)
                    {
                        List<EmailreportlookupSC> lstEmail = _Emaillookup.Select(x => x).ToList();
                        lstEmail.ForEach(y => y.CEMAIL = (_Emaillookup.Contains(y) && y.CEMAIL == "N" && y.CEMAIL == "N") ? "Y" : y.CEMAIL);
                        grdEmailFax.ItemsSource = null;
                        grdEmailFax.ItemsSource = _Emaillookup;
                    }
                    else if (ValueAddEdit == false)
                    {
                        List<EmailFaxAutomateSC> lstEmail = _EmailAutomate.Select(x => x).ToList();
                        lstEmail.ForEach(y => y.CEMAIL = (_EmailAutomate.Contains(y) && y.CEMAIL == "N" && y.CEMAIL == "N") ? "Y" : y.CEMAIL);
                        grdEmailFax.ItemsSource = null;
                        grdEmailFax.ItemsSource = _EmailAutomate;
                    }
                }

                if (emailConfirm == ErrorWindow.Result.Right)
                {
                    grdEmailFax.Focus();
                }
            }
        }

        /// <summary>
        /// Mirror of the checked handler. On the left-button answer, every "Y" flag in the current
        /// mode's list becomes "N" and the grid is rebound; the right-button answer only refocuses
        /// the grid.
        /// </summary>
        private void ChkEmail_Unchecked(object sender, RoutedEventArgs e)
        {
            if (grdEmailFax.ItemsSource != null)
            {
                ErrorWindow.Result emailConfirm = MessageHelper.Show("Do You Want Not Send Email To All Report", "Email confirmation", MsgBoxBtnType.btnYesNo);
                if (emailConfirm == ErrorWindow.Result.Left)
                {
                    if (ValueAddEdit == true)
                    {
                        List<EmailreportlookupSC> lstEmail = _Emaillookup.Select(x => x).ToList();
                        lstEmail.ForEach(y => y.CEMAIL = (_Emaillookup.Contains(y) && y.CEMAIL == "Y" && y.CEMAIL == "Y") ? "N" : y.CEMAIL);
                        grdEmailFax.ItemsSource = null;
                        grdEmailFax.ItemsSource = _Emaillookup;
                    }
                    else if (ValueAddEdit == false)
                    {
                        List<EmailFaxAutomateSC> lstEmail = _EmailAutomate.Select(x => x).ToList();
                        lstEmail.ForEach(y => y.CEMAIL = (_EmailAutomate.Contains(y) && y.CEMAIL == "Y" && y.CEMAIL == "Y") ? "N" : y.CEMAIL);
                        grdEmailFax.ItemsSource = null;
                        grdEmailFax.ItemsSource = _EmailAutomate;
                    }
                }
                if (emailConfirm == ErrorWindow.Result.Right)
                {
                    grdEmailFax.Focus();
                }
            }
        }

        /// <summary>
        /// Checks the focused row's cell as each edit lands. A CEMAIL of "N" locks gridColumn5 and
        /// gridColumn6, and any other value unlocks them. Days outside 1–30 and start dates outside
        /// the financial year only produce a warning; the value stays, and Save rejects it.
        /// </summary>
        private void tblEmailFax_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column == null)
                return;
            if (e.Column.FieldName == "CEMAIL")
            {
                if (Convert.ToString(grdEmailFax.GetCellValue(grdEmailFax.View.FocusedRowHandle, grdEmailFax.Columns["CEMAIL"])) == "N")
                {
                    gridColumn5.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    gridColumn6.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else
                {
                    gridColumn5.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gridColumn6.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
            if (e.Column.FieldName == "NINTERVALDAYS")
            {
                // An empty days cell converts to 0 and so triggers the warning.
                if (Convert.ToInt16(grdEmailFax.GetCellValue(grdEmailFax.View.FocusedRowHandle, grdEmailFax.Columns["NINTERVALDAYS"])) > 30 || Convert.ToInt16(grdEmailFax.GetCellValue(grdEmailFax.View.FocusedRowHandle, grdEmailFax.Columns["NINTERVALDAYS"])) < 1)
                {
                    ErrorWindow.Result result = MessageHelper.Show("Number of Days Should be between 1 - 30", "Days Problem", MsgBoxBtnType.btnOkOnly);
                    Dispatcher.BeginInvoke(() => { grdEmailFax.Focus(); });
                }
            }
            if (e.Column.FieldName == "DSTARTDATE")
            {
                // An empty date cell converts to DateTime.MinValue, which is before the year
                // start, so it warns here.
                if (Convert.ToDateTime(grdEmailFax.GetCellValue(grdEmailFax.View.FocusedRowHandle, grdEmailFax.Columns["DSTARTDATE"])) < ldStartsysdate)
                {
                    MessageHelper.Show("Activation date has to be between the dates specified in setup Parameters", "Activation Date Problem", grdEmailFax);

                }
                if (Convert.ToDateTime(grdEmailFax.GetCellValue(grdEmailFax.View.FocusedRowHandle, grdEmailFax.Columns["DSTARTDATE"])) > ldEndsysdate)
                {
                    MessageHelper.Show("Activation date has to be between the dates specified in setup Parameters", "Activation Date Problem", grdEmailFax);
                }

            }

        }

        /// <summary>
        /// Locks or unlocks gridColumn5 and gridColumn6 to match the newly focused row's CEMAIL,
        /// reading the row type that fits the current mode. Any value other than "Y" or "N", or a
        /// row of the other type, leaves the previous state.
        /// </summary>
        private void tblEmailFax_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            if (ValueAddEdit)
            {
                EmailreportlookupSC row = e.NewRow as EmailreportlookupSC;
                if (row == null)
                    return;

                if (row.CEMAIL == "Y")
                {
                    gridColumn5.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gridColumn6.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else if (row.CEMAIL == "N")
                {
                    gridColumn5.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    gridColumn6.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
            else
            {
                EmailFaxAutomateSC row = e.NewRow as EmailFaxAutomateSC;
                if (row == null)
                    return;

                if (row.CEMAIL == "Y")
                {
                    gridColumn5.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gridColumn6.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else if (row.CEMAIL == "N")
                {
                    gridColumn5.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    gridColumn6.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
        }

        /// <summary>
        /// Enter in the code box opens the client search.
        /// </summary>
        private void ctxtClientCode_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Return)
            {
                ClientBtn_Click(null, null);
            }
        }

        /// <summary>
        /// Space on the search button does the same. Both keys call the handler with null
        /// arguments, which ClientBtn_Click does not read.
        /// </summary>
        private void ClientBtn_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ClientBtn_Click(null, null);
            }
        }

        /// <summary>
        /// Clears the name and wires the radio filter handler for this showing. It then rebuilds
        /// the columns and opens the dialog modally; search_SearchDone or search_Closed removes the
        /// handler again.
        /// </summary>
        private void ClientBtn_Click(object sender, RoutedEventArgs e)
        {
            ctxtClientName.Text = string.Empty;
            search.RadioButtonChecked += search_RadioButtonChecked;
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        public string GetTitle()
        {
            return "Automate E-mail And Fax to Clients";
        }

        /// <summary>
        /// Returns null, so no control is named for initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Aborts any open proxies, detaches the handlers attached in code and nulls the fields.
        /// The control must not be used afterwards, since the search dialog, the grid and other
        /// members are gone.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                // All five completion handlers are removed from the current proxy, because it may
                // be serving any of the request types.
                mClient.getEmailButtonEnDeCompleted -= mClient_getEmailButtonEnDeCompleted;
                mClient.getEmailFaxAutomateCompleted -= mClient_getEmailFaxAutomateCompleted;
                mClient.getEmailFaxAutomateGridCompleted -= mClient_getEmailFaxAutomateGridCompleted;
                mClient.ClientEmailFaxSaveCompleted -= mExecute_ClientEmailFaxSaveCompleted;
                mClient.getEmailFaxAutomateGridCompleted -= mClientAdd_getEmailFaxAutomateGridCompleted;
                mClient = null;
            }
            if (mWindow != null)
            {
                mWindow.Abort();
                mWindow.getEmailFaxAutomateGridCompleted -= mWindow_getEmailFaxAutomateGridCompleted;
                mWindow = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            // The dialog's handlers are removed before the dialog itself is released below.
            search.Closed -= search_Closed;
            search.SearchDone -= search_SearchDone;
            search.RadioButtonChecked -= search_RadioButtonChecked;
            tblEmailFax.CellValueChanged -= tblEmailFax_CellValueChanged;
            tblEmailFax.FocusedRowChanged -= tblEmailFax_FocusedRowChanged;
            ctxtClientCode.KeyDown -= ctxtClientCode_KeyDown;
            ctxtClientCode.LostFocus -= ctxtClientCode_LostFocus;
            grdEmailFax.ItemsSource = null;
            _Client = null;
            _EmailAutomate = null;
            _Emaillookup = null;
            _EmailAutomate = null;
            mContainer = null;
            lstEmailLook = null;
            lstEmailAutomate = null;
            lstEmailLookup = null;
            lstShortcutInfo = null;
            loEmFxlookup = null;
            loEmFxAtm = null;
            loEmlookupDays = null;
            loEmDays = null;
            sRepHdr = null;
            lcFieldname = lcColorStyle = lcStr = null;
            FieldHeader = FieldName = ColumnVisible = ColumnWidth = DataType = ColumnSummary = null;
            lcFilter = null;
            search = null;
            mSearchBox = null;
            SpinValDay = null;
            dxWindow = null;
            _PrintOptionsSC = null;
            grdEmailFax = null;
            _EmailRepo = null;
        }

    }


}
