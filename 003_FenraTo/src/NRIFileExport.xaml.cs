/*
 * Builds a screen that collects a firm, a client or family code range, a date range, a bank code,
 * an account number and a file format, asks a remote service to build an export from them, shows
 * the returned rows in a grid and saves the returned zip bytes to disk. The constructor wires the
 * events and starts two async calls: a role lookup that decides whether Export is enabled, and a
 * SQL query whose XML result fills the firm combo. fnProceed validates the form and starts the
 * export call. Its completion handler stores the zip name and bytes in fields that Export_Click
 * later reads, so a save depends on a completed export call. A search dialog, driven by the mode
 * string in lcSearchCode, looks up client or family codes and writes the chosen code back into the
 * matching text box, and Dispose unhooks the handlers, aborts the service clients and drops the
 * references.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using Model;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for NRIFileExport.xaml
    /// </summary>
    public partial class NRIFileExport : BaseControl, IBaseControl
    {
        #region Declaration

        /// <summary>
        /// Data service client; fnProceed replaces it with a fresh instance for each export call,
        /// and Dispose unhooks both of its completion handlers before aborting it.
        /// </summary>
        ServiceReference1.Service1Client mClient = null;
        /// <summary>
        /// Master service client used only by the code search; grdSearch_Loaded creates it on each
        /// search.
        /// </summary>
        MasterProxy.MasterServiceClient mMast = null;
        /// <summary>
        /// Addon service client used for the role lookup and for the option-history calls made by
        /// Clear and Export.
        /// </summary>
        AddonProxy.AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Cached application object holding the login, firm, financial year and period strings
        /// read throughout the screen.
        /// </summary>
        private App app = (App)App.Current;
        /// <summary>
        /// Error string passed into each service call; the firm-list handler overwrites it with the
        /// returned error text, and each search click resets it to an empty string.
        /// </summary>
        string p_Error;
        /// <summary>
        /// Period actually sent to the export service; fnProceed fills it from either the
        /// application period or the two date pickers.
        /// </summary>
        DateTime ldStartDate, ldEndDate;
        /// <summary>
        /// File name for the save dialog; set to the returned zip name plus ".zip" when an export
        /// succeeds.
        /// </summary>
        string mcReturn;
        /// <summary>
        /// Raw zip bytes returned by the export call; Export_Click writes them unchanged to the
        /// chosen file.
        /// </summary>
        byte[] gcFileStream;
        /// <summary>
        /// Search mode: one of "lcStartCode", "lcEndCode", "lcStartFamily" or "lcEndFamily". It
        /// selects which text box seeds the search and which one receives the picked code.
        /// </summary>
        string lcSearchCode = string.Empty;
        /// <summary>
        /// Rows from the most recent code search, bound to grdSearch; null after a failed search.
        /// </summary>
        private List<tblld> lstSearch;
        /// <summary>
        /// Set to true when the UCC checkbox is toggled and back to false when search results
        /// arrive.
        /// </summary>
        bool lbUccCheck = false;
        /// <summary>
        /// Button name captured from the application when the control finishes loading.
        /// </summary>
        string lo_MdlBtn;

        #endregion

        #region Constructor

        /// <summary>
        /// Order matters here: the controls must exist before navCrud is assigned and the handlers
        /// are attached, and Export stays disabled until either the role lookup or a completed
        /// export enables it.
        /// </summary>
        public NRIFileExport()
        {
            try
            {
                InitializeComponent();
                // Marks navCrud as the action bar whose buttons the base control drives.
                _CurrActionControl = navCrud;
                ShortCutBind();

                //To Set Button Calls
                ButtonFuncCall();
                // Export starts disabled because there are no zip bytes to save until an export
                // call completes.
                navCrud.EnableButton(ButtonType.Export, false);
                GridColumGenerator();
                // Toggling UCC clears both client codes because the code search is filtered by the
                // UCC flag, so a code picked under the other setting may not match.
                chkUccCategory.Checked += (sender, e) => { lbUccCheck = true; ctxtStartClientCode.Text = string.Empty; ctxtEndClientCode.Text = string.Empty; };
                chkUccCategory.Unchecked += (sender, e) => { lbUccCheck = true; ctxtStartClientCode.Text = string.Empty; ctxtEndClientCode.Text = string.Empty; };
                chkEntireClient.Checked += chkEntireClient_Checked;
                chkEntireFamily.Checked += chkEntireFamily_Checked;
                this.dtpBankCode.KeyUp += new KeyEventHandler(dtpBankCode_KeyUp);
                this.dtpAccountNumber.KeyUp += new KeyEventHandler(dtpAccountNumber_KeyUp);
                this.cboFirmSelection.KeyDown += new KeyEventHandler(cboFirmSelection_KeyDown);
                this.cboFileFormat.KeyDown += new KeyEventHandler(cboFileFormat_KeyDown);
                // Starts the role lookup; its callback may enable Export based on the first
                // returned value.
                CheckRole();

                mClient = ServiceFactory.CreateService1Client();
                // Attaches the handler that fills the firm combo before the query below is sent,
                // so the result is not missed.
                this.mClient.LD_DataSetCompleted += new EventHandler<FenraTo.ServiceReference1.LD_DataSetCompletedEventArgs>(this.mClient_LD_DataSetCompleted);

                this.Loaded += new RoutedEventHandler(NRIFileExport_Loaded);
                // Picks the first file format so FileFormat is never empty on the first Refresh.
                cboFileFormat.SelectedIndex = 0;

                IsLoading = true;
                string ssqlmst = null;
                // Selects firm code (STR1) and firm name (STR2) for firms linked to the current
                // operator and financial year, excluding rows whose restrict flag is 'Y'. Single
                // quotes in the user id and year are doubled so they stay inside the SQL string
                // literals.
                ssqlmst = " Select tblFirmcreation.cUserfirmcode as STR1,tblFirmcreation.cFirmname as STR2 from tblFirmcreation,tblFirmoper tblFirmoper where tblFirmoper.cfirmnumber=tblFirmcreation.cUserFirmcode and tblFirmoper.crestrict!='Y' and tblFirmoper.cOperator='" + (((App)App.Current).gcUserid ?? string.Empty).Replace("'", "''") + "' and tblFirmoper.cLdfy='" + (((App)App.Current).gcFinancialYear ?? string.Empty).Replace("'", "''") + "' Order by tblFirmcreation.cFirmname ";
                // The query text goes to the service as UTF-16 bytes, and the result comes back
                // through mClient_LD_DataSetCompleted.
                mClient.LD_DataSetAsync(Encoding.Unicode.GetBytes(ssqlmst), p_Error);
                // For these two licence values, both dates default to the current time and the
                // bank code is pre-filled; for any other licence, the dates come from the
                // application period.
                if (app.lcLicVal == "SCB-000001" || app.lcLicVal == "UTI-000001")
                {
                    dtpStartDate.EditValue = System.DateTime.Now;
                    dtpEndDate.EditValue = System.DateTime.Now;

                    dtpBankCode.Text = "SCH";
                }
                else
                {
                    if (app.gcStartdate != null)
                    {
                        // Parses the application period strings as day/month/year; gcEnddate is
                        // parsed without its own null check, so it is expected to be set whenever
                        // gcStartdate is.
                        dtpStartDate.EditValue = System.DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        dtpEndDate.EditValue =  System.DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    }
                    else
                    {
                        // Formatting today as dd/MM/yyyy and parsing it back yields today at
                        // midnight, with no time part.
                        dtpStartDate.EditValue = System.DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        dtpEndDate.EditValue = System.DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    }
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        #endregion

        #region Method_Public

        /// <summary>
        /// Button functionality calls
        /// </summary>
        private void ButtonFuncCall()
        {
            //To Call Button Function
            navCrud.RefreshFunc = () => { fnProceed(); return true; };
            navCrud.ExportFunc = () => { Export_Click(); return true; };
            navCrud.ClearDataFunc = () => { ClearData_Click(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Opens the shortcut list filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// To perform the process mentioned in Menu
        /// </summary>
        private void fnProceed()
        {
            // Validates in a fixed order and stops at the first failure. Each failure shows a
            // message, moves focus to the offending control when the answer is Yes, and returns
            // without calling the service.
            try
            {
                string lcFirmNumber = ((App)App.Current).gcFirmnumber;
                string lcFinancialYear = ((App)App.Current).gcFinancialYear;
                string lcUserId = ((App)App.Current).gcUserid;
                string lcUserPass = ((App)App.Current).gcUserPass;

                // At least one firm must be selected, although the export call itself sends the
                // application's current firm number rather than the selection.
                if (cboFirmSelection.SelectedItems.Count == 0)
                {
                    var res = MessageHelper.Show("Please Select FirmCode to Retrieve Data");
                    if (res == ErrorWindow.Result.Yes)
                    { this.Dispatcher.BeginInvoke(() => { cboFirmSelection.Focus(); }); }
                    return;
                }

                // Client codes are checked only when a range is requested; with "entire client"
                // ticked, both codes are sent as empty strings.
                if (chkEntireClient.IsChecked == false)
                {

                    if (string.IsNullOrWhiteSpace(ctxtStartClientCode.Text))
                    {
                        var res = MessageHelper.Show("Start Client Code cannot be left Empty");
                        if (res == ErrorWindow.Result.Yes)
                        { this.Dispatcher.BeginInvoke(() => { ctxtStartClientCode.Focus(); }); }
                        return;
                    }
                    if (string.IsNullOrWhiteSpace(ctxtEndClientCode.Text))
                    {
                        var res = MessageHelper.Show("End Client Code cannot be left Empty");
                        if (res == ErrorWindow.Result.Yes)
                        { this.Dispatcher.BeginInvoke(() => { ctxtEndClientCode.Focus(); }); }
                        return;
                    }

                    // Uses an ordinal comparison, so codes are compared character by character.
                    // For example, start "A20" and end "A100" is rejected because '2' sorts after
                    // '1'.
                    if (string.Compare(ctxtStartClientCode.Text.ToString().Trim(), ctxtEndClientCode.Text.ToString().Trim(), StringComparison.Ordinal) > 0)
                    {
                        var res = MessageHelper.Show("Start Client Code cannot be greater than End Client code");
                        if (res == ErrorWindow.Result.Yes)
                        { this.Dispatcher.BeginInvoke(() => { ctxtEndClientCode.Focus(); }); }
                        return;
                    }
                }
                // Date checks apply only when a date range is requested. Otherwise the application
                // period is used further down.
                if (chkEntireDate.IsChecked == false)
                {

                    if ((dtpStartDate.Text.ToString().Trim()) == string.Empty)
                    {
                        var res = MessageHelper.Show("Start Date cannot be left Empty");
                        if (res == ErrorWindow.Result.Yes)
                        { this.Dispatcher.BeginInvoke(() => { dtpStartDate.Focus(); }); }
                        return;
                    }
                     
                    if ((dtpEndDate.Text.ToString().Trim()) == string.Empty)
                    {
                        var res = MessageHelper.Show("End Date cannot be left Empty");
                        if (res == ErrorWindow.Result.Yes)
                        { this.Dispatcher.BeginInvoke(() => { dtpEndDate.Focus(); }); }
                        return;
                    }

                    // Compares the pickers' DateTime values; equal dates pass, so a one-day range
                    // is allowed.
                    if (dtpEndDate.DateTime < dtpStartDate.DateTime)
                    {
                        var res = MessageHelper.Show("From Date cannot be Greater than To Date");
                        if (res == ErrorWindow.Result.Yes)
                        { this.Dispatcher.BeginInvoke(() => { dtpEndDate.Focus(); }); }
                        return;
                    }


                    // When an application period exists, the chosen range must lie inside it. The
                    // start is checked against gcStartdate and the end against gcEnddate, and both
                    // failures show the same range message.
                    if (app.gcStartdate != null)
                    {
                        string command;
                        command = string.Empty;
                        command = " From Date / To Date Should be in the Range ( " + app.gcStartdate.ToString() + " - " + app.gcEnddate.ToString() + " ) ";
                        if (Convert.ToDateTime(dtpStartDate.EditValue) < System.DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")))
                        {
                            var res = MessageHelper.Show(command);
                            if (res == ErrorWindow.Result.Yes)
                            { this.Dispatcher.BeginInvoke(() => { dtpStartDate.Focus(); }); }
                            return;
                        }
                        if (Convert.ToDateTime(dtpEndDate.EditValue) > System.DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")))
                        {
                            var res = MessageHelper.Show(command);
                            // Both range failures send focus to the start date picker.
                            if (res == ErrorWindow.Result.Yes)
                            { this.Dispatcher.BeginInvoke(() => { dtpStartDate.Focus(); }); }
                            return;
                        }
                    }
                }

                // The bank code is required in every mode, whatever the client and date settings.
                if (dtpBankCode.Text.Trim() == string.Empty)
                {
                    var res = MessageHelper.Show("Bank Code cannot be left Empty");
                    if (res == ErrorWindow.Result.Yes)
                    { this.Dispatcher.BeginInvoke(() => { dtpBankCode.Focus(); }); }
                    return;
                }


                // Val, Val2 and Val3 are 0/1 flags for the entire-client, entire-family and
                // entire-date boxes; they only decide which values are sent below.
                int Val = 0;
                int Val2 = 0;
                int chkPurSales = chkClbPurSls.IsChecked == true ? 1 : 0;
                int Val3 = 0;
                string ClientStart = string.Empty;
                string ClientEnd = string.Empty;
                string FamilyStart = string.Empty;
                string FamilyEnd = string.Empty;
                string BankCode = string.Empty;
                string AccountNo = string.Empty;
                string FileFormat = string.Empty;
                int UccVal = 0;
                int iExpcri = 0;

                if (chkEntireClient.IsChecked == true)
                { Val = 1; }
                if (chkEntireFamily.IsChecked == true)
                { Val2 = 1; }
                // With the flag set, empty strings are sent in place of the client range.
                if (Val == 1)
                {
                    ClientStart = string.Empty;
                    ClientEnd = string.Empty;
                }
                else
                {
                    ClientStart = ctxtStartClientCode.Text;
                    ClientEnd = ctxtEndClientCode.Text;
                }

                if (Val2 == 1)
                {
                    FamilyStart = string.Empty;
                    FamilyEnd = string.Empty;
                }
                else
                {
                    // Family codes are not validated above, so an unticked entire-family box sends
                    // whatever the two boxes hold, including empty text.
                    FamilyStart = ctxtStartFamilyCode.Text;
                    FamilyEnd = ctxtEndFamilyCode.Text;
                }
                if (chkEntireDate.IsChecked == true)
                { Val3 = 1; }
                if (Val3 == 1)
                {
                    // Entire-date mode takes the whole application period. ParseExact throws when
                    // gcStartdate is null, and the catch block below then logs the error and
                    // clears the loading state.
                    ldStartDate = System.DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    ldEndDate = System.DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                }
                else
                {
                    // The pickers' display text passes through Helper.year4Dig and is then parsed
                    // strictly as dd/MM/yyyy, so the display text must end up in that shape.
                    ldStartDate = System.DateTime.ParseExact(Helper.year4Dig(dtpStartDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    ldEndDate = System.DateTime.ParseExact(Helper.year4Dig(dtpEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                }

                BankCode = dtpBankCode.Text;
                AccountNo = dtpAccountNumber.Text;
                // The trimmed display text of the format combo is what the service receives.
                FileFormat = cboFileFormat.DisplayText.Trim();
                if (chkUccCategory.IsChecked == true)
                { UccVal = 1; }
                // Export criterion flag: 1 only when the combo text is exactly "Terminal Code",
                // otherwise 0.
                iExpcri = cboExpCri.Text == "Terminal Code" ? 1 : 0;
                // A blank branch code is sent as an empty string, and any other value is trimmed.
                var lcBranch = string.IsNullOrWhiteSpace(dtpBankBranchCode.Text) ? "" : dtpBankBranchCode.Text.Trim();
                Cursor = Cursors.Wait;
                IsLoading = true;
                mcReturn = string.Empty;
                // A fresh client is created and its completion handler attached before the call,
                // because the result event is raised on this instance.
                mClient = ServiceFactory.CreateService1Client();
                mClient.LD_GetNrifileExportCompleted += new EventHandler<FenraTo.ServiceReference1.LD_GetNrifileExportCompletedEventArgs>(mClient_LD_GetNrifileExportAsyncCompleted);
                // Convert.ToInt32 on a nullable checkbox state gives 1 for true and 0 for false or
                // null. The remaining arguments keep the service's positional order, so a change
                // here must match the service signature.
                mClient.LD_GetNrifileExportAsync(ldStartDate, ldEndDate, BankCode, ClientStart, ClientEnd, lcFirmNumber, AccountNo, FileFormat, lcFinancialYear, UccVal,
                    lcUserId, lcUserPass, app.gcDataString, p_Error, "", iExpcri, Convert.ToInt32(chkConsolidateTrd.IsChecked), Convert.ToInt32(chkClearingCor.IsChecked),
                    chkPurSales, FamilyStart, FamilyEnd, lcBranch);
                // Locks the filter controls while the export is pending; ClearData_Click or
                // ResetControls re-enables them.
                cboFirmSelection.IsEnabled = false;
                chkUccCategory.IsEnabled = false;
                chkEntireClient.IsEnabled = false;
                ctxtStartClientCode.IsEnabled = false;
                ctxtEndClientCode.IsEnabled = false;
                chkEntireDate.IsEnabled = false;
                dtpStartDate.IsEnabled = false;
                dtpEndDate.IsEnabled = false;
                dtpBankCode.IsEnabled = false;
                dtpAccountNumber.IsEnabled = false;
                cboFileFormat.IsEnabled = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Re-enables the filter controls and restores defaults: both "entire" boxes and UCC
        /// ticked, and bank code and account number cleared.
        /// </summary>
        private void ResetControls()
        {
            try
            {
                this.Cursor = Cursors.Arrow;
                this.cboFirmSelection.IsEnabled = true;
                this.chkEntireClient.IsEnabled = true;
                // Setting IsChecked to true raises chkEntireClient_Checked, which disables and
                // clears the two client code boxes.
                chkEntireClient.IsChecked = true;
                this.chkEntireDate.IsEnabled = true;
                chkEntireDate.IsChecked = true;
                this.chkUccCategory.IsEnabled = true;
                chkUccCategory.IsChecked = true;
                this.dtpBankCode.IsEnabled = true;
                dtpBankCode.Text = string.Empty;
                this.dtpAccountNumber.IsEnabled = true;
                dtpAccountNumber.Text = string.Empty;
                this.cboFileFormat.IsEnabled = true;
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Creates the addon client only if none exists, then asks for the roles of the NRIEXPORT
        /// option; the answer arrives in _AddonProxy_GetRolesDetailsCompleted.
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null) _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("NRIEXPORT", "", "");
        }
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "NRI File Export";
        }

        /// <summary>
        /// Returns null, so no control receives default focus from the host.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Unhooks each service handler with a matching delegate, aborts the client and nulls it so
        /// late callbacks find no subscriber. It then detaches UI handlers and drops control
        /// references, so the control cannot be used after this call.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.LD_DataSetCompleted -= new EventHandler<ServiceReference1.LD_DataSetCompletedEventArgs>(mClient_LD_DataSetCompleted);
                mClient.LD_GetNrifileExportCompleted -= new EventHandler<ServiceReference1.LD_GetNrifileExportCompletedEventArgs>(mClient_LD_GetNrifileExportAsyncCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (mMast != null)
            {
                mMast.getNRIFileExpClientCompleted -= new EventHandler<MasterProxy.getNRIFileExpClientCompletedEventArgs>(mMast_getNRIFileExpClientCompleted);
                mMast.Abort();
                mMast = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            // The grids' columns and sources are cleared before the fields are nulled, so the
            // bound lists are released.
            grConNRIDetails.Columns.Clear(); grConNRIDetails.ItemsSource = null; grConNRIDetails = null;
            grdSearch.Columns.Clear(); grdSearch.ItemsSource = null; grdSearch = null;
            GroupBox1 = null;
            grVwNRIDetails = null;
            lytBtns = null;
            dtpEndClientCode.Click -= ctxtEndClientCode_DefaultButtonClick; dtpEndClientCode = null;
            dtpStartClientCode.Click -= ctxtStartClientCode_DefaultButtonClick; dtpStartClientCode = null;
            dtpStartFamilyCode.Click -= ctxtStartFamilyCode_DefaultButtonClick; dtpEndDate = dtpStartDate = null;
            chkEntireClient.Checked -= chkEntireClient_Checked; chkEntireClient.Unchecked -= chkEntireClient_Unchecked; chkEntireClient = null;
            chkEntireDate.Checked -= chkEntireDate_Checked; chkEntireDate.Unchecked -= chkEntireDate_Unchecked; chkEntireDate = chkUccCategory = null;
            this.dtpBankCode.KeyUp -= dtpBankCode_KeyUp;
            this.dtpAccountNumber.KeyUp -= dtpAccountNumber_KeyUp;
            this.cboFirmSelection.KeyDown -= cboFirmSelection_KeyDown; this.cboFirmSelection.ItemsSource = null; cboFirmSelection = null;
            this.cboFileFormat.KeyDown -= cboFileFormat_KeyDown; this.cboFileFormat.ItemsSource = null; cboFileFormat = null;
            this.btnSrchCnfm.Click -= btnSrchCnfm_Click; btnSrchCncl.Click -= btnSrchCncl_Click; btnSrchCncl = btnSrchCnfm = null;
            this.tabControl.Items.Clear(); tabControl = null;
            TabNRIDetails = TabSelection = null;
            this.Loaded -= NRIFileExport_Loaded;
            app = null;
            navCrud = null;
            SearchView = null; ctxtEndClientCode = ctxtStartClientCode = null;
            colClientName = null; colClientCode = colBranch = null;
            dtpAccountNumber = dtpBankCode = null;
            // Clears the cached strings, zip bytes and search rows so the export data is not kept
            // alive after disposal.
            mcReturn = p_Error = lcSearchCode = null;
            this.lo_MdlBtn = null;
            gcFileStream = null;
            lstSearch = null;
            lbUccCheck = false;
            wndSearchWindow = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        #endregion
        /// <summary>
        /// Fills the shortcut help grid: Alt+R for Refresh and Alt+T for Export. Only the Export
        /// row carries the NRIEXPORT option name.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstsc = new List<tbllds>();
            lstsc.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstsc.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = "NRIEXPORT" });
            ShortcutKeyInfo.FillGrid(lstsc, true);
        }

        /// <summary>
        /// Completion of the export call. A transport error or a p_Error not starting with "99"
        /// goes to the error branch; otherwise the zip name and bytes are stored and the detail
        /// rows are shown.
        /// </summary>
        private void mClient_LD_GetNrifileExportAsyncCompleted(object sender, ServiceReference1.LD_GetNrifileExportCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> virList = null;
                // A p_Error shorter than two characters makes Substring throw, which the catch
                // below logs.
                if (DeCompressor.ErrorHandle(e.Error, "", null) && e.p_Error.Substring(0, 2) == "99")
                {
                    string ZipName = null;

                    if (e.Result != null)
                    {
                        ZipName = e.Result.ZipName;
                        // The bytes are stored before the "01~" check, so a message result still
                        // replaces any earlier export bytes.
                        gcFileStream = e.Result.ZipStream;
                        // A zip name starting with "01~" is treated as a message: it is shown as
                        // is and no file name is set.
                        if (ZipName.Substring(0, 3) == "01~")
                        {
                            IsLoading = false;
                            MessageHelper.Show(ZipName);
                            this.Cursor = Cursors.Arrow;
                            return;
                        }
                        // Because ".zip" is always appended, mcReturn is non-empty here, so the
                        // completion message and Export enabling follow every result that reaches
                        // this line.
                        mcReturn = ZipName + ".zip";

                        if (mcReturn.Trim() != string.Empty)
                        {
                            IsLoading = false;
                            this.Cursor = Cursors.Arrow;
                            MessageHelper.Show("Process Completed. Click Export to Download Data");
                            navCrud.EnableButton(ButtonType.Export, true);
                        }
                        List<NriExportGrid> res = new List<NriExportGrid>();
                        // The detail rows come from a second zip in loNriDetails, deserialized
                        // into NriExportGrid rows; the grid is updated only if that succeeds.
                        if (DeCompressor.Execute<List<NriExportGrid>>(new Model.clsZipFile { ZipName = e.loNriDetails.ZipName, ZipStream = e.loNriDetails.ZipStream }, out res))
                        {

                            this.grConNRIDetails.ItemsSource = res;
                        }
                    }
                    else
                    {
                        IsLoading = false;
                        MessageHelper.Show("No Details Exist for Critiria Selected by You");
                        this.Cursor = Cursors.Arrow;
                    }
                }
                else
                {
                    IsLoading = false;
                    if (!string.IsNullOrWhiteSpace(e.p_Error))
                        MessageHelper.Show(e.p_Error.Substring(3));
                    else
                        MessageHelper.Show("No Details Exist for Critiria Selected by You");
                    this.Cursor = Cursors.Arrow;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion of the firm query. On a "99" status it unzips the XML reply, reads the rows
        /// of table Ldtbl0 and binds them to the firm combo.
        /// </summary>
        private void mClient_LD_DataSetCompleted(object sender, ServiceReference1.LD_DataSetCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.LD_DataSetCompleted += new EventHandler<FenraTo.ServiceReference1.LD_DataSetCompletedEventArgs>(mClient_LD_DataSetCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null) && e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        string chr9 = e.Result.ZipName;
                        // A zip name starting with "01~" carries a message instead of data, and it
                        // is shown as is.
                        if (chr9.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(chr9);
                            return;
                        }
                        else
                        {
                            // Unzips the returned archive's .xml content into memory and loads it
                            // as an XML document.
                            MemoryStream ms = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                            StreamReader reader = new StreamReader(ms);
                            p_Error = e.p_Error;
                            var element = System.Xml.Linq.XDocument.Load(reader).Root;

                            // Runs once, for i = 0, so only table Ldtbl0 is read.
                            for (int i = 0; i <= 0; i++)
                            {
                                string tableId = "Ldtbl" + i.ToString();

                                if (element.Elements(tableId) != null)
                                {
                                    // Each row maps STR1 (firm code) and STR2 (firm name) from the
                                    // query; a row missing either element throws and is logged by
                                    // the catch.
                                    var lst = element.Elements(tableId).Select(xmldata => new tblld()
                                    {
                                        Str1 = xmldata.Element("STR1").Value,
                                        Str2 = xmldata.Element("STR2").Value,
                                    }).ToList();

                                    if (i == 0)
                                    {
                                        cboFirmSelection.ItemsSource = lst;
                                        // Shows the firm code and uses the firm name as the value,
                                        // matching the column order of the query.
                                        cboFirmSelection.DisplayMember = "Str1";
                                        cboFirmSelection.ValueMember = "Str2";
                                        // Selects the firm whose code equals the first
                                        // "|"-separated field of the login details; if several
                                        // rows match, the last one stays selected.
                                        for (int j = 0; j <= lst.Count - 1; j++)
                                        {
                                            if (lst[j].Str1.ToString() == app.Current_LoginDtl.Split(new string[] { "|" }, StringSplitOptions.None).GetValue(0).ToString())
                                            {
                                                cboFirmSelection.SelectedIndex = j;

                                            }
                                        }



                                    }
                                }
                            }
                        }
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Detaches itself first, so the role answer is handled once. On success, the first
        /// returned value, converted to bool, enables or disables Export.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                navCrud.EnableButton(ButtonType.Export, Convert.ToBoolean(e.Result[0]));

        }


        /// <summary>
        /// Captures the application's previous button name once the control is in the visual tree.
        /// </summary>
        private void NRIFileExport_Loaded(object sender, RoutedEventArgs e)
        {
            lo_MdlBtn = app.lo_OldBtnName;
        }

        #region ChangeEvents

        /// <summary>
        /// Ticking "entire client" disables and clears both code boxes, so fnProceed sends empty
        /// codes.
        /// </summary>
        private void chkEntireClient_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                ctxtStartClientCode.IsEnabled = false;
                ctxtEndClientCode.IsEnabled = false;
                ctxtStartClientCode.Text = string.Empty;
                ctxtEndClientCode.Text = string.Empty;
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        private void chkEntireClient_Unchecked(object sender, RoutedEventArgs e)
        {
            ctxtStartClientCode.IsEnabled = true;
            ctxtEndClientCode.IsEnabled = true;
        }

        /// <summary>
        /// Same pattern as the client box, applied to the family code range.
        /// </summary>
        private void chkEntireFamily_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                ctxtStartFamilyCode.IsEnabled = false;
                ctxtEndFamilyCode.IsEnabled = false;
                ctxtStartFamilyCode.Text = string.Empty;
                ctxtEndFamilyCode.Text = string.Empty;
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        private void chkEntireFamily_Unchecked(object sender, RoutedEventArgs e)
        {
            ctxtStartFamilyCode.IsEnabled = true;
            ctxtEndFamilyCode.IsEnabled = true;
        }

        /// <summary>
        /// Only toggles the pickers; their values are kept, and fnProceed ignores them while this
        /// box is ticked.
        /// </summary>
        private void chkEntireDate_Checked(object sender, RoutedEventArgs e)
        {
            dtpStartDate.IsEnabled = false;
            dtpEndDate.IsEnabled = false;
        }

        private void chkEntireDate_Unchecked(object sender, RoutedEventArgs e)
        {
            dtpStartDate.IsEnabled = true;
            dtpEndDate.IsEnabled = true;
        }

        #endregion

        #region SearchWindow

        /// <summary>
        /// Each code-box button sets the search mode, shows the search window and starts the lookup
        /// seeded by that box's current text.
        /// </summary>
        private void ctxtStartClientCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            p_Error = "";
            lcSearchCode = "lcStartCode";
            wndSearchWindow.ShowDialog();
            grdSearch_Loaded();
        }

        private void ctxtEndClientCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            p_Error = "";
            lcSearchCode = "lcEndCode";
            wndSearchWindow.ShowDialog();
            grdSearch_Loaded();
        }

        /// <summary>
        /// Only the start-family search relabels the two grid columns as Family Code and Family
        /// Name.
        /// </summary>
        private void ctxtStartFamilyCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            p_Error = "";
            lcSearchCode = "lcStartFamily";
            wndSearchWindow.ShowDialog();
            colClientCode.Header = "Family Code";
            colClientName.Header = "Family Name";
            grdSearch_Loaded();
        }
        private void ctxtEndFamilyCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            p_Error = "";
            lcSearchCode = "lcEndFamily";
            wndSearchWindow.ShowDialog();
            grdSearch_Loaded();
        }
        /// <summary>
        /// Builds the filter for the master search from the box named by lcSearchCode and sends it
        /// with the UCC flag; results arrive in mMast_getNRIFileExpClientCompleted. An unknown mode
        /// does nothing.
        /// </summary>
        private void grdSearch_Loaded()
        {
            try
            {
                string lcSearch = string.Empty;
                string lcFirm = ((App)App.Current).gcFirmnumber;
                string lcSearchType = null;
                string command = string.Empty;
                if (lcSearchCode == "lcStartCode" || lcSearchCode == "lcEndCode" || lcSearchCode == "lcStartFamily" || lcSearchCode == "lcEndFamily")
                {
                    lcSearchType = lcSearchCode;
                    if (lcSearchCode == "lcStartCode")
                    {
                        lcSearch = ctxtStartClientCode.Text;
                    }
                    else if (lcSearchCode == "lcEndCode")
                    {
                        lcSearch = ctxtEndClientCode.Text;

                    }
                    else if (lcSearchCode == "lcStartFamily")
                    {
                        lcSearch = ctxtStartFamilyCode.Text;
                    }
                    else if (lcSearchCode == "lcEndFamily")
                    {
                        lcSearch = ctxtEndFamilyCode.Text;

                    }
                    // Non-empty text becomes a prefix filter with single quotes doubled. For
                    // example, "AB" gives " and Fibsacct like 'AB%'".
                    if (!string.IsNullOrEmpty(lcSearch)) lcSearch = " and Fibsacct like '" + lcSearch.Replace("'", "''") + "%'";
                    // Family searches append "|" and the mode. For example, start family "AB"
                    // sends " and Fibsacct like 'AB%'|lcStartFamily", and empty text sends
                    // "|lcStartFamily".
                    if (lcSearchCode == "lcEndFamily" || lcSearchCode == "lcStartFamily") lcSearch = lcSearch + "|" + lcSearchCode;
                    grdSearch.ShowLoadingPanel = true;
                    // Confirm stays disabled until results arrive, so no row from a previous
                    // search can be picked while loading.
                    btnSrchCnfm.IsEnabled = false;
                    bool lbCheck;
                    lbCheck = chkUccCategory.IsChecked == true ? true : false;
                    mMast = ServiceFactory.CreateMasterClient();
                    mMast.getNRIFileExpClientCompleted += new EventHandler<MasterProxy.getNRIFileExpClientCompletedEventArgs>(mMast_getNRIFileExpClientCompleted);
                    mMast.getNRIFileExpClientAsync(lbCheck, lcSearch);

                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Binds the search rows when the call succeeds, deserialization succeeds and at least one
        /// row returns. Any other outcome shows the no-details message, and only the failure branch
        /// clears the grid.
        /// </summary>
        private void mMast_getNRIFileExpClientCompleted(object sender, MasterProxy.getNRIFileExpClientCompletedEventArgs e)
        {
            grdSearch.ShowLoadingPanel = false;
            List<tblld> virList = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<tblld>>(e.Result, out virList))
            {
                lstSearch = virList;
                if (virList.Count > 0)
                {
                    grdSearch.ItemsSource = lstSearch;
                    grdSearch.ExpandAllGroups();
                    btnSrchCnfm.IsEnabled = true;
                    grdSearch.View.AllowEditing = false;
                    grdSearch.ShowLoadingPanel = false;
                    // Resets the UCC toggle marker now that results match the current UCC setting.
                    lbUccCheck = false;
                }
                else
                {
                    grdSearch.ShowLoadingPanel = false;
                    MessageHelper.Show("No Details Exist for Criteria Selected By You");
                }
            }
            else
            {
                lstSearch = null;
                grdSearch.ItemsSource = lstSearch;
                grdSearch.ExpandAllGroups();
                btnSrchCnfm.IsEnabled = true;
                grdSearch.View.AllowEditing = false;
                grdSearch.ShowLoadingPanel = false;
                lbUccCheck = false;
                MessageHelper.Show("No Details Exist for Criteria Selected By You");
            }
        }

        private void btnSrchCncl_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                wndSearchWindow.Hide();
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Copies the code (Str1) of the focused row into the box named by the search mode, then
        /// hides the window; with no focused row it only hides.
        /// </summary>
        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (SearchView.FocusedRow as tblld != null)
                {
                    if (lcSearchCode == "lcStartCode")
                    {
                        ctxtStartClientCode.Text = (SearchView.FocusedRow as tblld).Str1;
                    }
                    else if (lcSearchCode == "lcEndCode")
                    {
                        ctxtEndClientCode.Text = (SearchView.FocusedRow as tblld).Str1;

                    }
                    else if (lcSearchCode == "lcStartFamily")
                    {
                        ctxtStartFamilyCode.Text = (SearchView.FocusedRow as tblld).Str1;
                    }
                    else if (lcSearchCode == "lcEndFamily")
                    {
                        ctxtEndFamilyCode.Text = (SearchView.FocusedRow as tblld).Str1;

                    }

                }
                wndSearchWindow.Hide();
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        #endregion

        #region Actions

        /// <summary>
        /// Logs the option use, re-enables the filters, clears the client codes and resets the file
        /// format to the first entry. The code boxes and date pickers stay disabled, matching the
        /// "entire" state.
        /// </summary>
        private void ClearData_Click()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.OptionHistoryAsync("Personal Addon I", " NRI File Export - ClearData Click", 2026);
            cboFirmSelection.IsEnabled = true;
            chkUccCategory.IsEnabled = true;
            chkEntireClient.IsEnabled = true;
            ctxtStartClientCode.Text = "";
            ctxtEndClientCode.Text = "";
            ctxtStartClientCode.IsEnabled = false;
            ctxtEndClientCode.IsEnabled = false;
            chkEntireDate.IsEnabled = true;
            dtpStartDate.IsEnabled = false;
            dtpEndDate.IsEnabled = false;
            dtpBankCode.IsEnabled = true;
            dtpAccountNumber.IsEnabled = true;
            cboFileFormat.IsEnabled = true;
            cboFileFormat.SelectedIndex = 0;
        }

        /// <summary>
        /// Logs the option use, then saves the stored zip bytes under the name chosen in a save
        /// dialog that defaults to mcReturn.
        /// </summary>
        private void Export_Click()
        {
            try
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                _AddonProxy.OptionHistoryAsync("Personal Addon I", " NRI File Export - Export Click", 2026);
                SaveFileDialog dialog = new SaveFileDialog();
                dialog.DefaultExt = "*.zip";
                dialog.Filter = "All files (*.Zip)|*.Zip";
                dialog.DefaultFileName = mcReturn;
                dialog.FilterIndex = 1;
                if (dialog.ShowDialog() == true)
                {
                    // Writes gcFileStream as raw bytes; a null stream throws, and the catch below
                    // logs it.
                    BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                    writer.Write(gcFileStream);
                    writer.Close();
                    var res = MessageHelper.Show(" Exported Successfully", "Download Completed", MsgBoxBtnType.YesNo);
                    // The saved file is opened through DeCompressor only when the answer equals
                    // ErrorWindow.Result.OK.
                    if (res == ErrorWindow.Result.OK)
                        DeCompressor.UnZipFileOpen(dialog.FileName);
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        private void btnExit_Click(object sender, RoutedEventArgs e)
        {
            this.IsLoading = false;
        }


        /// <summary>
        /// Caps the bank code at 10 characters after each key. For example, a 12-character entry
        /// keeps its first 10 characters and shows a warning.
        /// </summary>
        private void dtpBankCode_KeyUp(object sender, KeyEventArgs e)
        {
            try
            {
                if (dtpBankCode.Text.Length > 10)
                {
                    dtpBankCode.Text = dtpBankCode.Text.Substring(0, 10);
                    MessageHelper.Show("Bank Code Maximum Length should be 10");
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Caps the account number at 25 characters the same way; a 30-character entry keeps its
        /// first 25 characters.
        /// </summary>
        private void dtpAccountNumber_KeyUp(object sender, KeyEventArgs e)
        {
            try
            {
                if (dtpAccountNumber.Text.Length > 25)
                {
                    dtpAccountNumber.Text = dtpAccountNumber.Text.Substring(0, 25);
                    MessageHelper.Show("Bank Account Number Maximum Length should be 25");
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }

        }

        /// <summary>
        /// Space opens the firm combo's dropdown, giving keyboard access to the list.
        /// </summary>
        private void cboFirmSelection_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cboFirmSelection.ShowPopup();
            }

        }

        private void cboFileFormat_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cboFileFormat.ShowPopup();
            }
        }

        /// <summary>
        /// Confirm is enabled only while the focused search row is a tblld.
        /// </summary>
        private void SearchView_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                if (SearchView.FocusedRow as tblld != null)
                {
                    btnSrchCnfm.IsEnabled = true;
                }
                else
                {
                    btnSrchCnfm.IsEnabled = false;
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }

        }

        /// <summary>
        /// Describes the detail grid as parallel "|"-separated lists of header, field name, type,
        /// width, read-only flag and visibility. Position n in every list refers to the same
        /// column, so adding or removing a column means editing each list at the same position.
        /// </summary>
        private void GridColumGenerator()
        {
            try
            {
                string lcColName = string.Empty; string lcColFieldName = string.Empty;
                string lcColType = string.Empty; string lcColSize = string.Empty;
                string lcVisible = string.Empty; string lcReadOnly = string.Empty;
                SearchBox sbox = new SearchBox();
                lcColName = "Exch|Booktype|Settlement|Segment|Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Tran. Dt|Order No|Order Time|Trade No|Trade Time|Contract|Qty|BS|Market|Net Rate|" +
                    "Total Brok|Terminal Code|BSE Code|NSE Symbol|NSE Series|Operaton|SEBI Reg No.|Membership Code|Fin-Payin Date|Fin-Payout Date|Sec-Payin Dt|Sec-Payout Dt|Del Type|Prod.|Terminal No|" +
                    "Trans. Brok|Contract 1|Incl. STT|Incl Stax|Incl Ttax|Incl Stamp|Tot Brok |STT Chrg|Turn Chrg|Stamp Chrg|Tot CESS|Other Chrg|Acc No|Bank A/c Type|Final Chrg|" +
                    "Tot Chrg Alloc|STT Chrg Alloc|Stax Charg Acclo|CESS Chrg Alloc|Turn Chrg Alloc|Stamp Chrg Alloc|Other Tax Chrg Alloc|CESS Chrg Alloc|Trade Total|Trade Sum |No of Records|CGST Tax|SGST Tax|IGST Tax|UGST Tax|Grand CGST Tax|Grand SGST Tax|Grand IGST Tax|Grand UGST Tax";
                // Field names must match the NriExportGrid properties bound to the grid; this list
                // ends with "|".
                lcColFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CSEGMENT|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CISINCODE|DTRANSACTIONDATE|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|CCONTRACT|NQUANTITY|CBUYSELL|NMARKET|" +
                    "NNETRATE|NTOTBROK|CTERMINALCODE|CBSECODE|CNSESYMBOL|CNSESERIES|COPERATION|CSEBIREGISTRATIONNUMBER|CMEMBERSHIPCODE|DPAYINDATEFINANCE|DPAYOUTDATEFINANCE|DPAYINDATESECURITIES|DPAYOUTDATESECURITIES|" +
                    "CDELTYPE|NPRODUCTCODE|CTERMINALNUMBER|NSAUBROK|CCONTRACT1|CINCLSTT|CINCLSTAX|CINCLTTAX|CINCLSTAMP|NTOTALBROKCHARGE|NSTTCHARGE|NTURNCHARGE|NSTAMPCHARGE|NTOTALCESS|NOTHERCHARGE|CACNUMBER|" +
                    "CBANKACCOUNTTYPE|NFINALCHARGE|NTOTALCHGALLOC|NSTTCHGALLOC|NSTAXCHGALLOC|NCESSCHGALLOC|NTURNCHGALLOC|NSTAMPCHGALLOC|NOTHERTAXCHGALLOC|NCESSCHGALLOC1|NTRADETOTAL|NTRADESUMTOTAL|NNOOFRECORDS|" +
                    "NCGSTCHGALLOC|NSGSTCHGALLOC|NIGSTCHGALLOC|NUGSTCHGALLOC|";
                // Type codes are read by SearchBox.Generate, position by position against the
                // header list.
                lcColType = "C|C|C|C|C|C|C|C|C|D|C|C|C|C|C|N|C|N2|" +
                    "N2|N2|C|C|C|C|C|C|C|D|D|D|D|C|N|C|N2|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcColSize = "50|120|90|65|80|150|80|150|100|80|100|70|100|70|80|80|50|80|" +
                    "80|80|80|70|50|50|50|50|80|80|80|80|80|50|50|80|80|80|80|80|80|80|80|80|80|80|80|80|100|70|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                lcReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|" +
                    "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
                // Only the leading columns and a short run of tax columns near the end are
                // visible; the rest exist but are hidden.
                lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|" +
                    "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N";
                // SearchBox.Generate builds the grConNRIDetails columns from the six lists.
                sbox.Generate(lcColName, lcColFieldName, lcVisible, lcColSize, lcColType, lcReadOnly, grConNRIDetails);

            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }

        }
        #endregion
    }
}
