/*
 * Lets a user pick a client, load that client's scrip-specific valuation factors into an editable
 * grid, change, add or delete-flag rows, and send the changed rows back to the master service. It
 * can also upload a file for server-side import and open a separate browse tab. A client code must
 * first be confirmed, either by the service lookup in txtclCode_Validate or by a pick in the
 * client search window, and that enables Refresh. Refresh and Browse both go through
 * getScripvaluation, whose completion uses param.AngleSelcn to decide between filling the grid and
 * opening the browse tab. Grid edits pass through CellValueChanged and FocusedColumnChanged, which
 * detach themselves while scripvalidcd checks a scrip code and are reattached when that check
 * finishes. Rows carry a ChangedStatus flag that Save uses to choose what to send, and a rowhandle
 * that serves as their index in listScrip.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Data;
using System.Reflection.Emit;
using System.Windows.Documents;
using FenraTo.MasterProxy;
using Model;
using Microsoft.Win32;
using System.IO;
using DevExpress.Xpf.Controls;
namespace FenraTo.Master.ClientMaster
{
    public partial class ScripSpecificValuation : BaseControl, IBaseControl
    {
        #region VariableDeclaration
        /// <summary>
        /// Shared by load, save and file import. Each of those operations replaces it with a new
        /// client from ServiceFactory before subscribing, and Dispose aborts whichever client is
        /// current.
        /// </summary>
        MasterProxy.MasterServiceClient _proxymaster = null;
        /// <summary>
        /// Holds the answer to the Save confirmation prompt.
        /// </summary>
        private ErrorWindow.Result msg;
        /// <summary>
        /// Index of the row being worked on, copied from the row's own rowhandle property. It is
        /// used both as a position in listScrip and as a grid row handle, so each row's rowhandle
        /// must equal its position in the list. scripvalidcd also reads it when its reply arrives.
        /// </summary>
        private int rowhandle;
        /// <summary>
        /// Receives the decompressed container list from getScripvaluation; the rows themselves are
        /// inside the first container's ListItem.
        /// </summary>
        List<ListContainer> mlist = new List<ListContainer>();
        private ScripValuationGrid ScripSelected;
        /// <summary>
        /// Rows for the browse tab, filled only when param.AngleSelcn is 2.
        /// </summary>
        List<ScripValuationGridBrowse> listScripWindow = new List<ScripValuationGridBrowse>();
        # endregion
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        string UploadFilenm = string.Empty;
        private string NewFileName = string.Empty;
        #region ColumnGenerateClass
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Only ever cleared, after a successful save and in Dispose.
        /// </summary>
        private string CheckingScripCd = string.Empty;
        /// <summary>
        /// Client for scrip lookups. Both the scrip search window's radio handler and scripvalidcd
        /// replace it, so it always refers to whichever of those requests was started last.
        /// </summary>
        private MasterServiceClient mClient = null;
        private List<ListContainer> mListContainer = new List<ListContainer>();
        private List<GetCashCompanySearch> ListSearchComp = new List<GetCashCompanySearch>();
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        SearchBox mBrowseBox = new SearchBox();
        List<ListContainer> mContainer = new List<ListContainer>();
        List<CLDetMasterSC> listclients = new List<CLDetMasterSC>();
        /// <summary>
        /// Last client code the service confirmed or the search window supplied. txtclCode_Validate
        /// skips the service call when the typed code equals it, and it is emptied whenever the
        /// code proves blank or unknown.
        /// </summary>
        private string CheckingClCd = string.Empty;
        LDSearchWindow ClientSearchwindow = new LDSearchWindow();
        #endregion
        /// <summary>
        /// Used for both the exact client-code lookup and the client search window query; each call
        /// replaces it.
        /// </summary>
        private MasterServiceClient _ClientProxy = null;
        List<getSearchData> listudsclients = new List<getSearchData>();
        /// <summary>
        /// Wires the ribbon buttons and shortcut list, then starts with Refresh and Browse disabled
        /// so nothing can be loaded before a client code is confirmed. param must be set before any
        /// binding-dependent code runs, because it lives in LayoutRoot's DataContext.
        /// </summary>
        public ScripSpecificValuation()
        {
            InitializeComponent();
            param = new ScripSpecificValuationParam();
            _CurrActionControl = btnbasic;
            CrudNavigation();
            ShortCutBind();
            EnableButtons(false);
            viewScripvaluatn.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewScripvaluatn_FocusedColumnChanged);
            viewScripvaluatn.CellValueChanged += new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
            viewScripvaluatn.ShowingEditor += new ShowingEditorEventHandler(viewScripvaluatn_ShowingEditor);
            viewScripvaluatn.KeyDown += new System.Windows.Input.KeyEventHandler(viewScripvaluatn_KeyDown);
        }

        /// <summary>
        /// Backed by LayoutRoot.DataContext, so assigning a new object rebinds every field under
        /// LayoutRoot. The getter yields null when the DataContext holds something else.
        /// </summary>
        ScripSpecificValuationParam param
        {
            get { return LayoutRoot.DataContext as ScripSpecificValuationParam; }
            set
            {
                LayoutRoot.DataContext = value;
            }
        }

        /// <summary>
        /// Backed by the grid's ItemsSource, so assigning a list replaces the grid's rows. The
        /// getter yields null when ItemsSource is empty or is not a List&lt;ScripValuationGrid&gt;.
        /// </summary>
        List<ScripValuationGrid> listScrip
        {
            get { return gridScripvaluatn.ItemsSource as List<ScripValuationGrid>; }
            set
            {
                gridScripvaluatn.ItemsSource = value;
            }
        }
        /// <summary>
        /// Validation to check that Client Code is valid or not
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">Event Arg</param>
        private void txtclCode_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Runs the lookup only when validation is raised for a committed edit value, not for
            // other update sources.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValue)
            {
                // No service call is started while the control is closing.
                if (isClosing) return;
                // A blank code also empties the cached code, so the next non-blank code is always
                // sent to the service.
                if (string.IsNullOrWhiteSpace(param.ClientCode)) { CheckingClCd = string.Empty; AppControls.MessageHelper.Show("Enter Client Code", "Client Code Problem", txtclCode); return; }
                // For example, if "C001" was already confirmed, committing "C001" again makes no
                // call, while "C002" starts a new lookup.
                if (CheckingClCd != param.ClientCode)
                {
                    IsLoading = true;
                    // The reply is handled in _ClientProxy_getClientSearchbyClientCodeCompleted,
                    // which clears IsLoading and turns Refresh on or off depending on whether the
                    // client exists.
                    _ClientProxy = ServiceFactory.CreateMasterClient();
                    _ClientProxy.getClientSearchbyClientCodeCompleted += new EventHandler<getClientSearchbyClientCodeCompletedEventArgs>(_ClientProxy_getClientSearchbyClientCodeCompleted);
                    _ClientProxy.getClientSearchbyClientCodeAsync(param.ClientCode, "", null);
                }
            }
        }
        /// <summary>
        /// Cell value changed event for valuation Factor Change
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">Event Arg</param>
        void viewScripvaluatn_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // The edited row is marked as changed before any check runs. The flag stays set even
            // when a check below resets the value, so Save still sends the row.
            ScripSelected = e.Row as Model.ScripValuationGrid;
            rowhandle = ScripSelected.rowhandle;
            listScrip[rowhandle].ChangedStatus = true;
            // Both grid handlers are detached before scripvalidcd runs. scripvalidcd reattaches
            // them once the lookup finishes, or at once for a blank code, so writing the code and
            // name back into the row cannot start a second validation or focus check.
            if (e.Column.FieldName == "CSCRIPCODE")
            {
                viewScripvaluatn.CellValueChanged -= new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
                viewScripvaluatn.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viewScripvaluatn_FocusedColumnChanged);
                scripvalidcd(listScrip[rowhandle].CSCRIPCODE);
            }
            else if (e.Column.FieldName != "CSCRIPCODE")
            {
                // CellValueChanged stays detached through the range checks below and is reattached
                // after them, so any grid change event raised by a reset arrives while this
                // handler is off.
                viewScripvaluatn.CellValueChanged -= new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
                if (e.Column.FieldName == "NHAIRCUT")
                {
                    // Only values above 1 are rejected here. For example, 1.5 is shown as an error
                    // and reset to 0, while exactly 1 is kept.
                    if (listScrip[rowhandle].NHAIRCUT > 1)
                    {
                        MessageHelper.Show("Valuation Factor should be between 0 and 1", "Valuation factor", gridScripvaluatn, gridScripvaluatn.Columns["NHAIRCUT"]);
                        listScrip[rowhandle].NHAIRCUT = 0;
                    }
                }
                else if (e.Column.FieldName == "DVALIDITYDATE")
                {
                    viewScripvaluatn.CellValueChanged -= new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
                    // A cleared validity date is replaced with the current date and time rather
                    // than being left empty.
                    if (listScrip[rowhandle].DVALIDITYDATE == null)
                    {
                        MessageHelper.Show("Validity Date cannot be left Empty", "Date Problem", gridScripvaluatn, gridScripvaluatn.Columns["DVALIDITYDATE"]);
                        listScrip[rowhandle].DVALIDITYDATE = DateTime.Now;
                    }
                }
                else if (e.Column.FieldName == "NDPNORMALHAIRCUT")
                {
                    viewScripvaluatn.CellValueChanged -= new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
                    // This uses the same above-1 rule as NHAIRCUT: 1.2 becomes 0, while 0.8 stays.
                    if (listScrip[rowhandle].NDPNORMALHAIRCUT > 1)
                    {
                        MessageHelper.Show("Normal Valuation Factor should be between 0 and 1", "Valuation Problem", gridScripvaluatn, gridScripvaluatn.Columns["NDPNORMALHAIRCUT"]);
                        listScrip[rowhandle].NDPNORMALHAIRCUT = 0;
                    }
                }
                else if (e.Column.FieldName == "NDPSHORTHAIRCUT")
                {
                    viewScripvaluatn.CellValueChanged -= new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
                    // This uses the same above-1 rule for the short factor.
                    if (listScrip[rowhandle].NDPSHORTHAIRCUT > 1)
                    {
                        MessageHelper.Show("Short Valuation Factor should be between 0 and 1", "Valuation Problem", gridScripvaluatn, gridScripvaluatn.Columns["NDPSHORTHAIRCUT"]);
                        listScrip[rowhandle].NDPSHORTHAIRCUT = 0;
                    }
                }
                // Restores the single subscription. Repeated removals above do nothing extra,
                // because removing a handler that is not attached has no effect.
                viewScripvaluatn.CellValueChanged += new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
            }
        }

        /// <summary>
        /// Delete does not remove the row. After confirmation, the row is marked deleted
        /// (NDELRECORD = 1, RowState "U") and flagged as changed, so the next Save sends it to the
        /// service with the flag.
        /// </summary>
        void viewScripvaluatn_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Delete)
            {
                var msg = MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", MsgBoxBtnType.YesNo);
                if (msg == ErrorWindow.Result.Yes)
                {
                    // Uses the grid's current item rather than the shared rowhandle field, and
                    // indexes listScrip by that row's own rowhandle.
                    ScripValuationGrid ScripSelected = gridScripvaluatn.CurrentItem as ScripValuationGrid;
                    ScripSelected.RowState = "U";
                    listScrip[ScripSelected.rowhandle].NDELRECORD = 1;
                    listScrip[ScripSelected.rowhandle].ChangedStatus = true;
                }
            }
        }

        /// <summary>
        /// Blocks editing of any row already marked deleted, so flagged rows stay read-only until
        /// reloaded. Negative row handles, which are not data rows, are let through untouched.
        /// </summary>
        void viewScripvaluatn_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (e.Row != null)
            {
                ScripValuationGrid customer = e.Row as ScripValuationGrid;
                if (customer.NDELRECORD == 1)
                    e.Handled = e.Cancel = true;
            }
        }
        /// <summary>
        /// Get Row handle and Cell value on focused change
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">Event Arg</param>
        void viewScripvaluatn_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            #region GetRowHandle
            // When no data row is focused (negative handle), the previously stored rowhandle and
            // ScripSelected are kept.
            if (gridScripvaluatn.View.FocusedRowHandle >= 0)
            {
                ScripSelected = e.Source.SelectedRows[0] as ScripValuationGrid;
                rowhandle = ScripSelected.rowhandle;
            }
            // The handler detaches itself while it works. It reattaches itself at the end unless
            // it started scrip validation, in which case scripvalidcd takes over the reattaching.
            viewScripvaluatn.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viewScripvaluatn_FocusedColumnChanged);
            bool validating = false;
            // Leaving the scrip code column with no scrip name filled means the code has not been
            // confirmed yet, so it is validated now.
            if (e.OldColumn.FieldName == "CSCRIPCODE" && e.Source.FocusedRowData.Row != null)
            {
                if (string.IsNullOrWhiteSpace(listScrip[rowhandle].CSCRIPNAME))
                {
                    viewScripvaluatn.CellValueChanged -= new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
                    validating = true;
                    scripvalidcd(listScrip[rowhandle].CSCRIPCODE);
                }
                // A blank code is reported and its name cleared. scripvalidcd has already
                // reattached the handlers for this case without calling the service.
                if (string.IsNullOrWhiteSpace(listScrip[rowhandle].CSCRIPCODE))
                {
                    listScrip[rowhandle].CSCRIPNAME = string.Empty;
                    MessageHelper.Show("Company Code can not be left Empty", "No Company Code", gridScripvaluatn, gridScripvaluatn.Columns["CSCRIPCODE"]);
                }
            }

            if (!validating)
                viewScripvaluatn.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewScripvaluatn_FocusedColumnChanged);
            #endregion
        }
        /// <summary>
        /// Import Data from File
        /// </summary>
        private void Import()
        {
            // After a file is picked, the actual upload and later import run through UploadFile
            // and the upload control's completion event.
            OpenFileDialog openCsvFileDialog = new OpenFileDialog();
            openCsvFileDialog.Filter = "(*.*)|*.*";
            if (openCsvFileDialog.ShowDialog() == true)
            {
                Stream stream = (FileStream)openCsvFileDialog.OpenFile();
                UploadControl UploadProgressBar = new UploadControl();
                // Gives the upload a distinct server-side name made of a fixed prefix, a new Guid
                // and the picked file's extension. For example, a file named data.csv is uploaded
                // as ScripSpValutn followed by a Guid and then .csv.
                NewFileName = "ScripSpValutn" + Guid.NewGuid() + Path.GetExtension(openCsvFileDialog.FileName);
                // UploadFilenm receives the local file's own name, while the server-side name is
                // NewFileName.
                UploadFilenm = UploadFile(new FileInfo(openCsvFileDialog.FileName), NewFileName, UploadProgressBar, "btnPath1");
            }
        }
        /// <summary>
        /// Browse Scrip Valuation Details
        /// </summary>
        private void Browse()
        {
            // AngleSelcn 2 tells _proxymaster_getScripvaluationCompleted to open the browse tab
            // instead of filling the grid.
            param.AngleSelcn = 2;
            getScripvaluation();
        }
        /// <summary>
        /// Get Scrip Valuation Details from Service
        /// </summary>
        private void getScripvaluation()
        {
            // The reply goes to _proxymaster_getScripvaluationCompleted, which clears IsLoading
            // and re-enables Browse.
            IsLoading = true;
            _proxymaster = ServiceFactory.CreateMasterClient();
            _proxymaster.getScripvaluationCompleted += new EventHandler<getScripvaluationCompletedEventArgs>(_proxymaster_getScripvaluationCompleted);
            _proxymaster.getScripvaluationAsync(param);
        }
        /// <summary>
        /// Refresh the Scrip Valuation Details
        /// </summary>
        private void Refresh()
        {
            // Loads only when the bound fields under LayoutRoot pass validation. AngleSelcn 1
            // routes the result into the editable grid.
            if (MyValidationHelper.IsValid(LayoutRoot))
            {
                param.AngleSelcn = 1;
                getScripvaluation();
            }
        }
        /// <summary>
        /// Display Shortcut Key
        /// </summary>
        private void InfoClick()
        {
            // Setting the flag shows the shortcut list that ShortCutBind filled in the
            // constructor.
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Save Scrip Specific Valuation Factor Details
        /// </summary>
        private void Save()
        {
            // The checks run in order and stop at the first failure: grid validation errors first,
            // then an empty grid, then changed rows lacking a scrip code or name. Only after all
            // of them pass is the user asked to confirm.
            if (viewScripvaluatn.HasValidationError)
            {
                AppControls.MessageHelper.Show("Grid Control has Some Validation Error", "Validation Error", gridScripvaluatn);
                return;
            }
            if (listScrip.Count == 0)
            {
                AppControls.MessageHelper.Show("No data to Save", "No data");
                return;
            }
            // Only rows flagged by an edit or a delete are considered. Untouched rows are neither
            // checked nor sent.
            List<ScripValuationGrid> modifiedlist = listScrip.Where(p => p.ChangedStatus == true).ToList();
            foreach (ScripValuationGrid a in modifiedlist)
            {
                // The first changed row with a blank code or name is focused and blocks the save.
                // For example, a new row with code " " fails here because whitespace counts as
                // blank.
                if (string.IsNullOrWhiteSpace(a.CSCRIPCODE) || string.IsNullOrWhiteSpace(a.CSCRIPNAME))
                {
                    gridScripvaluatn.View.FocusedRowHandle = a.rowhandle;
                    AppControls.MessageHelper.Show("Enter Scrip Code/Name", "Scrip Validation Problem", gridScripvaluatn, gridScripvaluatn.Columns["CSCRIPCODE"]);
                    return;
                }
            }
            msg = AppControls.MessageHelper.Show("Would you like to Save Scrip Specific Valuation Details?", "Save", MsgBoxBtnType.YesNo);
            if (msg == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
                _proxymaster = ServiceFactory.CreateMasterClient();
                _proxymaster.SaveclientscripvalCompleted += new EventHandler<SaveclientscripvalCompletedEventArgs>(_proxymaster_SaveclientscripvalCompleted);
                // Sends the same filtered set of changed rows. The result is handled in
                // _proxymaster_SaveclientscripvalCompleted.
                _proxymaster.SaveclientscripvalAsync(listScrip.Where(p => p.ChangedStatus == true).ToList());
            }
        }
        #region UIControls

        /// <summary>
        /// Enable/Disable button in ribbon bar
        /// </summary>
        /// <param name="IsTrue">Enable/Disable true or false</param>
        private void EnableButtons(bool IsTrue)
        {
            // Only Refresh and Browse are toggled here; the other ribbon actions keep their state.
            btnbasic.EnableButton(ButtonType.Refresh, IsTrue);
            btnbasic.EnableButton(ButtonType.Browse, IsTrue);
        }
        #endregion
        /// <summary>
        /// Set Shortcut Key Value
        /// </summary>
        private void ShortCutBind()
        {
            // Fills the shortcut help list with rows of action, key and description, then hands
            // the list to the ShortcutKeyInfo grid.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SCRIPSPECVALUATION" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Delete", STr3 = "Delete Grid Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        /// <summary>
        /// Initialize Crud Event
        /// </summary>
        private void CrudNavigation()
        {
            // Hooks each ribbon action to its method. Every delegate returns true whatever the
            // method did, including when validation stops it early.
            btnbasic.RefreshFunc = () => { Refresh(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.SaveFunc = () => { Save(); return true; };
            btnbasic.BrowseFunc = () => { Browse(); return true; };
            btnbasic.ImportFunc = () => { Import(); return true; };
        }
        /// <summary>
        /// Builds a single upload item from the local file's read stream under the given FileName,
        /// starts the upload and returns the local file name. The handler address is derived from
        /// the app's current service URL by replacing "/service1.svc" with the import handler path.
        /// The import itself starts in UploadProgressBar_FileUploadCompleted. tcButton is not read
        /// here.
        /// </summary>
        public string UploadFile(System.IO.FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {

            // Clears earlier items so each upload sends exactly one file.
            UploadProgressBar.Items.Clear();
            System.IO.Stream stream = null;
            stream = vFileInfo.OpenRead();
            UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, stream,
                                                                             null));
            UploadProgressBar.WebHandlerUri = new Uri(((App)App.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
            UploadProgressBar.Visibility = Visibility.Visible;
            UploadProgressBar.StartUpload();
            IsLoading = true;
            UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
            return vFileInfo.Name;
        }
        #region UDS Client Search

        /// <summary>
        /// Button Event for Client Search Window
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">Event Arg</param>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            ClientUDS();
        }
        /// <summary>
        /// Bind Columns in the window
        /// </summary>
        private void ClientColumnGenerator()
        {
            // Each pipe-separated string lists one entry per column, matched by position across
            // headers, widths, alignments, bindings and summary settings. All six strings must
            // have the same number of entries, eight here.
            try
            {
                string strHeaders = string.Empty;
                string strWidth = string.Empty;
                string strAlignment = string.Empty;
                string strBindNames = string.Empty;
                string strSummaryItem = string.Empty;
                string strSummaryType = string.Empty;
                // Columns are cleared first because this runs every time the window is opened.
                ClientSearchwindow.Columns.Clear();
                ClientSearchwindow.Title = "Client Search Window";
                strHeaders = "Client Code|Client Name|Branch Code|Term Code|A/C Open Date|PAN Number|E-Mail|Mobile No.";
                strWidth = "80|250|120|120|120|180|180|150";
                strAlignment = "C|C|C|C|C|C|C|C";
                strBindNames = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|CTERMINALID|DACCOUNTOPENDON|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                strSummaryItem = "Y|Y|Y|Y|Y|Y|Y|Y";
                strSummaryType = "N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(strHeaders, strBindNames, strSummaryItem, strWidth, strAlignment, strSummaryType, ClientSearchwindow.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                // A failure while building the columns is only logged, and the window still opens.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Client Search Window
        /// </summary>
        private void ClientUDS()
        {
            // The handlers are added each time the window opens. ClientSearchwindow_Closed removes
            // the RadioButtonChecked and Closed subscriptions again.
            ClientSearchwindow.RadioButtonChecked += new EventHandler(ClientSearchwindow_RadioButtonChecked);
            ClientSearchwindow.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(ClientSearchwindow_SearchDone);
            ClientSearchwindow.Closed += new EventHandler(ClientSearchwindow_Closed);
            ClientColumnGenerator();
            ClientSearchwindow.ShowDialog();
        }
        /// <summary>
        /// Radio Button Event for Alphabetical search
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">Event Arg</param>
        void ClientSearchwindow_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Turns the clicked radio button's caption into a search key. "All" becomes
                // "Refresh", "0-9" stays as it is, and a letter becomes a prefix pattern, so "A"
                // becomes "A%".
                string str = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                // This add, together with the removal after the request is sent, leaves the
                // subscription count as it was when no exception occurs in between.
                ClientSearchwindow.RadioButtonChecked += new EventHandler(ClientSearchwindow_RadioButtonChecked);
                if (str == "All")
                {
                    str = "Refresh";
                }
                else if (str == "0-9")
                {
                    str = "0-9";
                }
                else
                {
                    str = str + "%";
                }
                _ClientProxy = ServiceFactory.CreateMasterClient();
                // The loading panel is turned off again in _ClientProxy_getSearchClientCompleted.
                ClientSearchwindow.GridControl.ShowLoadingPanel = true;
                _ClientProxy.getSearchClientCompleted += new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                _ClientProxy.getSearchClientAsync(str, "");
                ClientSearchwindow.RadioButtonChecked -= new EventHandler(ClientSearchwindow_RadioButtonChecked);
            }
            catch (Exception a)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(a.Message, a.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shows the client search results. An empty result clears the window's rows and shows a
        /// message instead of keeping old rows.
        /// </summary>
        void _ClientProxy_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            try
            {
                ClientSearchwindow.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Proceeds only when DeCompressor.ErrorHandle accepts the error value and the
                    // result decompresses into the client list.
                    if (DeCompressor.Execute<List<Model.getSearchData>>(e.Result, e.Error, out listudsclients))
                    {
                        if (listudsclients.Count == 0)
                        {
                            AppControls.MessageHelper.Show("No Data Found for Selection");
                            ClientSearchwindow.ItemsSource = null;
                            return;
                        }
                        ClientSearchwindow.ItemsSource = listudsclients;
                    }
                }
            }
            catch (Exception a)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(a.Message, a.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// UDS Search Done event
        /// </summary>
        /// <param name="completedWork">Search done true/false</param>
        void ClientSearchwindow_SearchDone(bool completedWork)
        {
            // On a confirmed pick, copies the client's code and name into param and also into
            // CheckingClCd. This makes a later txtclCode_Validate on the same code skip the
            // service call, and Refresh is enabled directly.
            try
            {
                if (completedWork)
                {
                    Model.getSearchData a = ClientSearchwindow.GridControl.SelectedItem as Model.getSearchData;
                    param.ClientCode = a.CCLIENTCODE;
                    param.ClientName = a.CCLIENTNAME;
                    CheckingClCd = a.CCLIENTCODE;
                    btnbasic.EnableButton(ButtonType.Refresh, true);
                    ClientSearchwindow.Hide();
                    completedWork = false;
                    return;
                }
            }
            catch (Exception a)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(a.Message, a.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Close Window Event
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">EvnetArg</param>
        void ClientSearchwindow_Closed(object sender, EventArgs e)
        {
            // Hides the window, drops its radio and close subscriptions, and moves focus back to
            // the client code box.
            try
            {
                ClientSearchwindow.Hide();
                ClientSearchwindow.RadioButtonChecked -= new EventHandler(ClientSearchwindow_RadioButtonChecked);
                ClientSearchwindow.Closed -= new EventHandler(ClientSearchwindow_Closed);
                // Focus is queued on the dispatcher so it happens after the closing window has
                // finished its own focus handling.
                Dispatcher.BeginInvoke(() => txtclCode.Focus());
            }
            catch (Exception a)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(a.Message, a.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion


        #region Scrip Valuation
        /// <summary>
        /// Handles the exact client-code lookup from txtclCode_Validate. An empty result empties
        /// the cache and disables Refresh, while a hit enables Refresh and stores the service's
        /// code and name.
        /// </summary>
        void _ClientProxy_getClientSearchbyClientCodeCompleted(object sender, getClientSearchbyClientCodeCompletedEventArgs e)
        {
            try
            {
                this.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                    {
                        // The client rows are inside the first container's ListItem; an empty
                        // container list would throw here and only be logged.
                        listclients = DeCompressor.Execute<List<CLDetMasterSC>>(mContainer[0].ListItem);
                        if (listclients.Count == 0)
                        {
                            CheckingClCd = string.Empty;
                            AppControls.MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", txtclCode);
                            btnbasic.EnableButton(ButtonType.Refresh, false);
                        }
                        else
                        {
                            btnbasic.EnableButton(ButtonType.Refresh, true);
                            // The cached code and param.ClientCode take the spelling the service
                            // returns, which can differ from what was typed.
                            CheckingClCd = listclients[0].Clientcode;
                            param.ClientCode = listclients[0].Clientcode;
                            param.ClientName = listclients[0].Clientname;
                        }
                    }

            }
            catch (Exception a)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(a.Message, a.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Builds three columns in the scrip search window's grid through the mBrowseBox column
        /// generator, using the same positional pipe format as ClientColumnGenerator. The title set
        /// here is replaced by ScripUDS, which calls this first.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                string strHeaders = "Company Code|Company Name|Demat";
                string strBindNames = "COMPANYCODE|TELNOFEN|COMPULSORYDEMAT";
                string strSummaryItem = "Y|Y|Y";
                string strWidth = "100|250|80";
                string strAlignment = "C|C|C";
                string strSummaryType = "N|N|N";
                mBrowseBox.Generate(strHeaders, strBindNames, strSummaryItem, strWidth, strAlignment, strSummaryType, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Opens the scrip search window with no rows. Rows appear only after a radio button is
        /// chosen and mSearchBox_RadioButtonChecked has queried the service.
        /// </summary>
        private void ScripUDS()
        {
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// Builds an extra condition on fibsacct from the clicked radio caption and queries the
        /// cash company master. The "Refresh" and "Confirm" captions start no query.
        /// </summary>
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            string whereCondn = string.Empty;
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            string str = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
            if (str != "Refresh" && str != "Confirm")
            {
                if (str == "All")
                    whereCondn = "";
                else if (str == "0-9")
                    whereCondn = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                else
                    whereCondn = " and fibsacct like '" + str.Replace("'", "''") + "%' ";
                mSearchBox.GridControl.ShowLoadingPanel = true;
                mClient.SearchCashCompanyMasterCompleted += new EventHandler<SearchCashCompanyMasterCompletedEventArgs>(mClient_SearchCashCompanyMasterCompleted);
                mClient.SearchCashCompanyMasterAsync("", whereCondn, "Button");
                // Pairs with the add at the start of the method, so the subscription count returns
                // to what it was before.
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            }
        }

        void mClient_SearchCashCompanyMasterCompleted(object sender, SearchCashCompanyMasterCompletedEventArgs e)
        {
            // The handler removes itself first, because mClient may be reused by scripvalidcd,
            // whose own lambda reacts to the same event.
            mClient.SearchCashCompanyMasterCompleted -= new EventHandler<SearchCashCompanyMasterCompletedEventArgs>(mClient_SearchCashCompanyMasterCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
                {
                    ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);
                    mSearchBox.Columns.Clear();
                    // Columns are rebuilt before the rows are set, so the new results bind to a
                    // fresh column set.
                    ScripColumnGenerator();
                    if (ListSearchComp.Count > 0)
                        mSearchBox.ItemsSource = ListSearchComp.OrderBy(f => f.TELNOFEN);
                    else
                    {
                        mSearchBox.ItemsSource = null;
                        AppControls.MessageHelper.Show("No Data Found for Selection");
                    }
                }
            }
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }


        /// <summary>
        /// On a confirmed pick, writes the scrip's code and name into the focused grid row, closes
        /// the window, then moves to the column at index 2 and opens its editor so entry can
        /// continue there.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    Model.GetCashCompanySearch a = mSearchBox.GridControl.SelectedItem as Model.GetCashCompanySearch;
                    gridScripvaluatn.SetCellValue(gridScripvaluatn.View.FocusedRowHandle, "CSCRIPCODE", a.COMPANYCODE);
                    gridScripvaluatn.SetCellValue(gridScripvaluatn.View.FocusedRowHandle, "CSCRIPNAME", a.TELNOFEN);
                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                    gridScripvaluatn.CurrentColumn = gridScripvaluatn.Columns[2];
                    gridScripvaluatn.View.ShowEditor();
                    return;
                }
            }
            catch (Exception a)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(a.Message, a.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Closing without a pick ends at the same place as a pick: the column at index 2 with its
        /// editor open.
        /// </summary>
        void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
            gridScripvaluatn.CurrentColumn = gridScripvaluatn.Columns[2];
            gridScripvaluatn.View.ShowEditor();
        }

        private void gescrip_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            ScripUDS();
        }
        /// <summary>
        /// Expects the caller to have detached CellValueChanged and FocusedColumnChanged and to
        /// have set rowhandle. Every path through this method, including service errors, reattaches
        /// both handlers.
        /// </summary>
        private void scripvalidcd(string scrpcode)
        {
            #region Scrip Code Validation
            mClient = ServiceFactory.CreateMasterClient();
            string whereCondn = string.Empty;
            // Builds the lookup condition with quotes doubled, and null is treated as empty. For
            // example, code AB'C becomes " and Oowncode = 'AB''C' ".
            whereCondn = " and Oowncode = '" + (scrpcode ?? string.Empty).Replace("'", "''") + "' ";
            // A blank code needs no service call. The row's code and name are cleared and the
            // handlers reattached right away.
            if (string.IsNullOrWhiteSpace(scrpcode))
            {
                gridScripvaluatn.SetCellValue(rowhandle, "CSCRIPCODE", string.Empty);
                gridScripvaluatn.SetCellValue(rowhandle, "CSCRIPNAME", string.Empty);
                gridScripvaluatn.RefreshRow(rowhandle);
                gridScripvaluatn.RefreshData();
                viewScripvaluatn.CellValueChanged += new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
                viewScripvaluatn.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewScripvaluatn_FocusedColumnChanged);
            }
            else
            {
                // The lambda is attached to the new client only, so it reacts to this one request.
                // It reads rowhandle when the reply arrives, not when the request was sent.
                mClient.SearchCashCompanyMasterCompleted += (ccd, eE) =>
                {
                    this.IsLoading = false;
                    if (DeCompressor.ErrorHandle(eE.Error))
                    {
                        if (DeCompressor.Execute<List<ListContainer>>(eE.Result, out mListContainer))
                        {
                            List<GetCashCompanySearch> ListCompSearch = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);
                            // On a hit, the row takes the first match's code and name. The code is
                            // rewritten in the form the service returns.
                            if (ListCompSearch.Count > 0)
                            {
                                gridScripvaluatn.SetCellValue(rowhandle, "CSCRIPCODE", ListCompSearch[0].COMPANYCODE);
                                gridScripvaluatn.SetCellValue(rowhandle, "CSCRIPNAME", ListCompSearch[0].TELNOFEN);
                                gridScripvaluatn.RefreshRow(rowhandle);
                                gridScripvaluatn.RefreshData();
                            }
                            else
                            {
                                // On a miss, the handlers are reattached, the row's code and name
                                // are cleared and a message is shown. The early return skips the
                                // reattach at the end of the lambda.
                                viewScripvaluatn.CellValueChanged += new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
                                viewScripvaluatn.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewScripvaluatn_FocusedColumnChanged);
                                gridScripvaluatn.SetCellValue(rowhandle, "CSCRIPCODE", string.Empty);
                                gridScripvaluatn.SetCellValue(rowhandle, "CSCRIPNAME", string.Empty);
                                gridScripvaluatn.RefreshRow(rowhandle);
                                gridScripvaluatn.RefreshData();
                                AppControls.MessageHelper.Show("Company Code Does Not Exist in the Scrip Master", "No Data", gridScripvaluatn, gridScripvaluatn.Columns["CSCRIPCODE"]);
                                return;
                            }
                        }
                    }
                    // Reached after a hit, or when the error check or decompression fails, so the
                    // handlers are never left detached.
                    viewScripvaluatn.CellValueChanged += new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
                    viewScripvaluatn.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewScripvaluatn_FocusedColumnChanged);
                };
                IsLoading = true;
                mClient.SearchCashCompanyMasterAsync("", whereCondn, "Button");
            }
            #endregion
        }
        #endregion
        #region Service Events
        /// <summary>
        /// ImportScripFile to get data from provided file
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">Event Arg</param>
        void _proxymaster_ImportScripFileCompleted(object sender, ImportScripFileCompletedEventArgs e)
        {
            // Shows the import result text returned by the service. Its meaning is not interpreted
            // here.
            this.IsLoading = false;
            _proxymaster.ImportScripFileCompleted -= new EventHandler<ImportScripFileCompletedEventArgs>(_proxymaster_ImportScripFileCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                    AppControls.MessageHelper.Show(e.Result.ToString());
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Upload Error Display
        /// </summary>
        /// <param name="sender">event Sender</param>
        /// <param name="e">Event Args</param>
        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Upload failures are only shown to the user; no import is started for them.
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Upload Completed Method to call Import Service Method
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">Event Arg</param>
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            IsLoading = false;
            // The item state is compared through its name text. Any state other than "Uploaded"
            // just clears the loading flag.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                IsLoading = true;
                _proxymaster = ServiceFactory.CreateMasterClient();
                _proxymaster.ImportScripFileCompleted += new EventHandler<ImportScripFileCompletedEventArgs>(_proxymaster_ImportScripFileCompleted);
                // The item name is the server-side NewFileName that Import gave to UploadFile,
                // which is how the service finds the uploaded file.
                _proxymaster.ImportScripFileAsync(e.ItemInfo.Name.ToString());
            }
        }
        /// <summary>
        /// Get Scrip Specific Valuation Details based on Selection
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">Event Arg</param>
        void _proxymaster_getScripvaluationCompleted(object sender, getScripvaluationCompletedEventArgs e)
        {
            // Handles both Refresh and Browse results, told apart by param.AngleSelcn. A failed
            // call or a failed decompression empties the grid.
            try
            {
                this.IsLoading = false;
                // Browse is enabled after any completed load, including a failed one.
                btnbasic.EnableButton(ButtonType.Browse, true);
                _proxymaster.getScripvaluationCompleted -= new EventHandler<getScripvaluationCompletedEventArgs>(_proxymaster_getScripvaluationCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mlist))
                {
                    if (param.AngleSelcn == 2)
                    {

                        listScripWindow = DeCompressor.Execute<List<ScripValuationGridBrowse>>(mlist[0].ListItem);
                        ScripSpecificValuationBrowse browse = new ScripSpecificValuationBrowse(listScripWindow);
                        // Only one browse tab is kept. If a tab titled "Browse Window" already
                        // exists, the newly built view is not added.
                        if (!base.ContainsTab("Browse Window"))
                            base.AddTabItem(browse, "Browse Window");
                    }
                    else
                    {
                        listScrip = DeCompressor.Execute<List<ScripValuationGrid>>(mlist[0].ListItem);
                        if (listScrip.Count == 0)
                        {
                            // An empty result still gets one row, with a space as code and the
                            // current date as validity, so the user can start typing.
                            listScrip.Add(new ScripValuationGrid() { CSCRIPCODE = " ", DVALIDITYDATE = DateTime.Now });
                        }
                        // Focus is queued on the dispatcher so it applies after the new rows are
                        // bound; the first column becomes current straight away.
                        Dispatcher.BeginInvoke(() => gridScripvaluatn.Focus());
                        gridScripvaluatn.CurrentColumn = gridScripvaluatn.Columns[0];
                    }
                }
                else
                {
                    gridScripvaluatn.ItemsSource = null;
                }
            }
            catch (Exception a)
            {
                gridScripvaluatn.ItemsSource = null;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(a.Message, a.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Save Scrip Specific Valuation Details
        /// </summary>
        /// <param name="sender">event sender</param>
        /// <param name="e">Event Arg</param>
        void _proxymaster_SaveclientscripvalCompleted(object sender, SaveclientscripvalCompletedEventArgs e)
        {
            // Handles the save reply. Only a result starting with "99" counts as success and
            // resets the screen; any other result shows nothing.
            this.IsLoading = false;
            _proxymaster.SaveclientscripvalCompleted += new EventHandler<SaveclientscripvalCompletedEventArgs>(_proxymaster_SaveclientscripvalCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // A result shorter than two characters throws inside the try and is only
                    // logged.
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        // After a successful save, the screen starts over: the client cache and
                        // param are cleared, the grid is emptied and Browse is disabled until the
                        // next load.
                        btnbasic.EnableButton(ButtonType.Browse, false);
                        CheckingClCd = CheckingScripCd = string.Empty;
                        param = new ScripSpecificValuationParam();
                        listScrip = new List<Model.ScripValuationGrid>();
                        AppControls.MessageHelper.Show("Client Specific valuation Factor Saved Successfully.", "Client Valuation Edition", txtclCode);
                    }
                }
            }
            catch (Exception a)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(a.Message, a.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Get Window title
        /// </summary>
        /// <returns>Window title</returns>
        public string GetTitle()
        {
            // Title shown for this screen.
            return "Client Scrip Specific Valuation Factor";
        }
        /// <summary>
        /// Control to focus
        /// </summary>
        /// <returns>client code</returns>
        public Control DefaultFocusableControl
        {
            // The client code box gets focus when the screen opens.
            get { return txtclCode; }
        }

        ///// <summary>
        ///// Dispose fields and unregister events in Scrip Specific Valuation
        ///// </summary>
        public void Dispose()
        {
            viewScripvaluatn.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viewScripvaluatn_FocusedColumnChanged);
            viewScripvaluatn.CellValueChanged -= new CellValueChangedEventHandler(viewScripvaluatn_CellValueChanged);
            viewScripvaluatn.ShowingEditor -= new ShowingEditorEventHandler(viewScripvaluatn_ShowingEditor);
            viewScripvaluatn.KeyDown -= new System.Windows.Input.KeyEventHandler(viewScripvaluatn_KeyDown);
            if (_ClientProxy != null)
            {
                // The client is aborted before its handlers are removed.
                _ClientProxy.Abort();
                _ClientProxy.getClientSearchbyClientCodeCompleted -= new EventHandler<getClientSearchbyClientCodeCompletedEventArgs>(_ClientProxy_getClientSearchbyClientCodeCompleted);
                _ClientProxy.getSearchClientCompleted -= new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
            }
            _ClientProxy = null;
            CheckingClCd = CheckingScripCd = null;
            if (ClientSearchwindow != null)
            {
                ClientSearchwindow.DataContext = null;
                if (ClientSearchwindow.GridControl != null)
                {
                    ClientSearchwindow.GridControl.Columns.Clear();
                    ClientSearchwindow.GridControl.DataContext = null;
                    ClientSearchwindow.GridControl.ItemsSource = null;
                }
                ClientSearchwindow.Columns.Clear();
            }
            ClientSearchwindow = null;
            gescrip.DefaultButtonClick -= new RoutedEventHandler(gescrip_DefaultButtonClick);
            gescrip = null;
            gvalutn.DataContext = null;
            gvalutn = null;
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.DataContext = null;
                if (grdColumnGenerate.GridControl != null)
                {
                    grdColumnGenerate.GridControl.DataContext = null;
                    grdColumnGenerate.GridControl.Columns.Clear();
                    grdColumnGenerate.GridControl.ItemsSource = null;
                    grdColumnGenerate.GridControl.ItemsSource = null;
                    grdColumnGenerate.GridControl = null;
                }
            }
            grdColumnGenerate = null;
            listclients.Clear();
            listclients = null;
            // listScrip is reset while the grid still exists, because its setter writes to
            // gridScripvaluatn.ItemsSource and would throw once the grid is null.
            listScrip = new List<ScripValuationGrid>();
            if (gridScripvaluatn != null)
            {
                gridScripvaluatn.DataContext = null;
                gridScripvaluatn.Columns.Clear();
                gridScripvaluatn.ItemsSource = null;
            }
            gridScripvaluatn = null;
            rowhandle = 0;
            listScripWindow.Clear();
            listScripWindow = null;
            ListSearchComp.Clear();
            ListSearchComp = null;
            listudsclients.Clear();
            listudsclients = null;
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            if (mBrowseBox != null)
            {
                mBrowseBox.DataContext = null;
                if (mBrowseBox.GridControl != null)
                {
                    mBrowseBox.GridControl.Columns.Clear();
                    mBrowseBox.GridControl.ItemsSource = null;
                }
                mBrowseBox.GridControl = null;
            }
            mBrowseBox = null;
            mContainer.Clear();
            mContainer = null;
            mlist.Clear();
            mlist = null;
            mListContainer.Clear();
            mListContainer = null;
            if (mSearchBox != null)
            {
                mSearchBox.DataContext = null;
                mSearchBox.Columns.Clear();
                if (mSearchBox.GridControl != null)
                {
                    mSearchBox.GridControl.Columns.Clear();
                    mSearchBox.GridControl.ItemsSource = null;
                }
            }
            mSearchBox = null;
            NewFileName = null;
            rowhandle = 0;
            txtclCode.DataContext = null;
            txtclCode.Clear();
            txtclCode = null;
            txtClName.DataContext = null;
            txtClName.Clear();
            txtClName = null;
            UploadFilenm = null;
            if (viewScripvaluatn != null)
            {
                viewScripvaluatn.DataContext = null;
                if (viewScripvaluatn.Grid != null)
                {
                    viewScripvaluatn.Grid.Columns.Clear();
                    viewScripvaluatn.Grid.ItemsSource = null;
                }
            }
            viewScripvaluatn = null;

            if (mClient != null)
            {
                mClient.Abort();
                mClient.SearchCashCompanyMasterCompleted -= new EventHandler<SearchCashCompanyMasterCompletedEventArgs>(mClient_SearchCashCompanyMasterCompleted);
            }
            mClient = null;
            if (_proxymaster != null)
            {
                // Any running load, save or import request is aborted before its completion
                // handlers are removed.
                _proxymaster.Abort();
                _proxymaster.ImportScripFileCompleted -= new EventHandler<ImportScripFileCompletedEventArgs>(_proxymaster_ImportScripFileCompleted);
                _proxymaster.getScripvaluationCompleted -= new EventHandler<getScripvaluationCompletedEventArgs>(_proxymaster_getScripvaluationCompleted);
                _proxymaster.SaveclientscripvalCompleted -= new EventHandler<SaveclientscripvalCompletedEventArgs>(_proxymaster_SaveclientscripvalCompleted);
            }
            _proxymaster = null;
            // Setting param to null clears LayoutRoot.DataContext through the setter, so this must
            // run before LayoutRoot itself is nulled.
            param = null;
            LayoutRoot.DataContext = null;
            this.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
        }
    }
}
