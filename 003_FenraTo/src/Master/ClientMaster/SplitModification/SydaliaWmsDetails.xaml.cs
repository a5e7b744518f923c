/*
 * Loads client rows for one of three modes chosen by the constructor option, lets the user edit
 * them in a grid, and saves the edited rows by uploading them as a file and then asking the server
 * to apply that file. Construction runs PageLoad, which fills the shortcut help list, requests the
 * role that enables or disables Save, hooks the navigation bar callbacks, and builds the grid
 * columns for the mode. Refresh fetches rows for the client code text and mode, then gives the
 * mode's flag column a combo editor. Search opens a picker whose radio buttons request a filtered
 * client list, and the ticked client codes are joined into the client code box. Every service call
 * replaces loWebSrv, and each completion handler detaches itself through that field.
 */
using AppControls;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Controls;
using System.ServiceModel;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;

namespace FenraTo.Master.ClientMaster.SplitModification
{
    public partial class SydaliaWmsDetails : BaseControl, IBaseControl
    {
        #region "Pub, Pvt vars, Event declaration"
        /// <summary>
        /// Uploader for the current save, replaced on each save; its handlers detach from it
        /// through this field when they fire.
        /// </summary>
        Uploader objUploader = null;
        /// <summary>
        /// One search window reused for every search; PageLoad and SearchClick attach its handlers.
        /// </summary>
        LDSearchWindow gcUds = new LDSearchWindow();
        /// <summary>
        /// Mode string set once by the constructor to "DpDetails", "BankDetails" or "_2or3inone";
        /// it selects the columns, title, editor rules and the mode sent to the server.
        /// </summary>
        string Option = string.Empty;
        App app = (App)Application.Current;
        /// <summary>
        /// Recreated by each of the three master service calls, so the completion handlers and
        /// Dispose act on the client of the latest call.
        /// </summary>
        MasterServiceClient loWebSrv = null;
        /// <summary>
        /// Created lazily by CheckRole on its first call and pointed at app.Current_Url.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient _AddonProxy = null;
        #endregion

        #region "Load & Other Methods"
        /// <summary>
        /// Any option other than the two listed codes, including null, gives the "_2or3inone" mode;
        /// for example "brclisplit1394" gives "BankDetails".
        /// </summary>
        public SydaliaWmsDetails(string lcOption)
        {
            InitializeComponent();            
            AllowMultipleInstance = false;
            _CurrActionControl = navCrud;
            if (lcOption == "brclisplit1391")
                Option = "DpDetails";
            else if (lcOption == "brclisplit1394")
                Option = "BankDetails";//BANKDTLS
            else
                Option = "_2or3inone";
            // Must run after Option is set, because GridColumnGenerator and the role handling
            // depend on the mode.
            PageLoad();
        }
        /// <summary>
        /// The six pipe-separated strings are parallel, so entry n of each describes column n. In
        /// DP mode, entry 9 is header "Dp Code", field CCLIDPCODE, width 80, format "C" and editing
        /// "Y". DP and Bank modes have 17 entries per list, and the third mode has 9.
        /// </summary>
        private void GridColumnGenerator()
        {
            string tcColumns = string.Empty;
            string tcFields = string.Empty;
            string tcColumnLength = string.Empty;
            string tcFormat = string.Empty;
            string tcAllowEditing = string.Empty;
            string tcStatus = string.Empty;
            SearchBox sb = new SearchBox();
            // Clearing first keeps columns from piling up if the method runs again.
            grWMSDet.Columns.Clear();
            if (Option == "DpDetails")
            {
                // The editing flags mark Client Code, Client Name and every column from the mode's
                // own fields onward as editable, and the six columns from Branch Code to Sub
                // Family as not editable.
                tcColumns = "Client Code|Client Name|Branch Code|Terminal Code|Family|SubCode|Group code|Sub Family|Dp Code|Dp Id|Benificiary Account Name|Exchange|POA|Rest.|WMS|Product Code|Product Desc";
                tcFields = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE|CFAMILY|CSUBCODE|CGROUPCODE|CSUBFAMILY|CCLIDPCODE|CCLIDPID|CBENIFICIARYACCTNAME|CEXCHANGE|CPOWEROFATTORNEY|CRESTRICTOUTGOING|CWMSFLAG|NPRODUCTCODE|CPRODUCTDESCRIPTION";
                tcColumnLength = "80|250|50|70|70|70|70|70|80|80|250|70|40|40|50|40|120";
                tcFormat = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|NF|C";
                tcAllowEditing = "Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                tcStatus = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (Option == "BankDetails")
            {
                tcColumns = "Client Code|Client Name|Branch Code|Terminal Code|Family|SubCode|Group code|Sub Family|Bank Code|Bank Name|Account No|Bank A/c Type|Bank Branch |MICR Code|WMS|Product Code|Product Desc";
                tcFields = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE|CFAMILY|CSUBCODE|CGROUPCODE|CSUBFAMILY|CBANKCODE|CBANKNAME|CBANKACCOUNTNUMBER|CBANKACCOUNTTYPE|CBANKBRANCHCODE|CMICRBANKCODE|CWMSFLAG|NPRODUCTCODE|CPRODUCTDESCRIPTION";
                tcColumnLength = "80|250|50|70|70|70|70|70|80|150|100|80|100|100|60|40|120";
                tcFormat = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|NF|C";
                tcAllowEditing = "Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                tcStatus = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else
            {
                // The third mode shows only the identity columns plus C2OR3INONE, which receives
                // its combo editor once a refresh succeeds.
                tcColumns = "Client Code|Client Name|Branch Code|Terminal Code|Family|SubCode|Group code|Sub Family|A/c Type";
                tcFields = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE|CFAMILY|CSUBCODE|CGROUPCODE|CSUBFAMILY|C2OR3INONE";
                tcColumnLength = "80|250|50|70|70|70|70|70|80";
                tcFormat = "C|C|C|C|C|C|C|C|C";
                tcAllowEditing = "Y|Y|N|N|N|N|N|N|Y";
                tcStatus = "N|N|N|N|N|N|N|N|N";
            }
            // The widths string is passed before the formats string, matching the order used in
            // SearchGridColumnGenerator.
            sb.Generate(tcColumns, tcFields, tcAllowEditing, tcColumnLength, tcFormat, tcStatus, grWMSDet);
        }
        /// <summary>
        /// Each lambda returns true after running its handler whatever the outcome, so the bar
        /// treats a declined Save or an empty search as handled.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.SearchFunc = () => { SearchClick(); return true; };
            navCrud.SaveFunc = () => { SaveClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }
        #region "Shortcut"
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// STr1 is the action, STr2 the key and STr3 the description; only the Save entry carries
        /// STr4, set to "CLIENTEDT", the same code CheckRole sends to the role lookup.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lc = new List<tbllds>();
            lc.Add(new tbllds { STr1 = "Search", STr2 = "Alt + X", STr3 = "Search Data" });
            lc.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lc.Add(new tbllds { STr1 = "Save", STr2 = "Alt + P", STr3 = "Save Data", STr4 = "CLIENTEDT" });
            lc.Add(new tbllds { STr1 = "Select Rows", STr2 = "Shift + Down Arrow", STr3 = "Select Grid Rows" });
            lc.Add(new tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lc.Add(new tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lc.Add(new tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(lc, true);
        }
        #endregion
        /// <summary>
        /// The completion handler is added on every call and removed when it fires, so each request
        /// is answered once. Until the reply arrives, Save keeps whatever state the navigation bar
        /// had.
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                var r = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = r;
            }
            _AddonProxy.GetRolesDetailsCompleted += _AddonProxy_GetRolesDetailsCompleted;
            _AddonProxy.GetRolesDetailsAsync("CLIENTEDT", "", "");
        }
        /// <summary>
        /// Role checking is asynchronous, so the Save button state is set later by
        /// _AddonProxy_GetRolesDetailsCompleted.
        /// </summary>
        private void PageLoad()
        {
            ShortCutBind();
            CheckRole();
            ButtonFuncCall();
            GridColumnGenerator();
            grVwWMSDet.CellValueChanged += grVwWMSDet_CellValueChanged;
            gcUds.Closed += gcUds_Closed;
            gcUds.SearchDone += gcUds_SearchDone;
            // While the export box is checked, the client code box cannot be typed into and Fetch
            // is disabled; unchecking reverses both.
            chkExportDet.Checked += (s, e) =>
            {
                txtClientCode.IsReadOnly = true;
                navCrud.EnableButton(ButtonType.Fetch, false);
            };
            chkExportDet.Unchecked += (s, e) =>
            {
                txtClientCode.IsReadOnly = false;
                navCrud.EnableButton(ButtonType.Fetch, true);
            };
            // Set after the handlers are attached, so the Checked handler applies the read-only
            // state when the value changes to true.
            chkExportDet.IsChecked = true;
        }
        #endregion
        #region "Functions"
        /// <summary>
        /// Requests the client list from table "Fibsacct", with tcSubString as the where clause and
        /// the fixed paging values shown. loWebSrv_getWMSClientlisttableCompleted loads the result
        /// into the search window's grid.
        /// </summary>
        private void SearchClick(string tcSubString)
        {
            int tnskip = 1;
            int tntake = 0;
            string tcOption = string.Empty;
            string tctable = "Fibsacct";
            string tcwhrclause = tcSubString;
            string tccondition = string.Empty;
            string tntype = "Oracle";
            IsLoading = true;
            loWebSrv = ServiceFactory.CreateMasterClient();
            loWebSrv.getWMSClientlisttableCompleted += loWebSrv_getWMSClientlisttableCompleted;
            loWebSrv.getWMSClientlisttableAsync(tnskip, tntake, tcOption, tctable, tcwhrclause, tccondition, tntype);
        }
        /// <summary>
        /// Rebuilt before every search. The NSelect column holds the tick boxes that
        /// gcUds_SearchDone reads to pick rows.
        /// </summary>
        public void SearchGridColumnGenerator()
        {
            gcUds.Columns.Clear();
            gcUds.Title = "Search Window";
            string tcColumns = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
            string tcFields = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DealerCode|SUBCODE";
            string tcAllowEditing = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
            string tcWidth = "50|100|250|90|90|90|90|90|90";
            string tcAlignment = "K|C|C|C|C|C|C|C|C|";
            string tcStatus = "N|N|N|N|N|N|N|N|N|";
            SearchBox sb = new SearchBox();
            sb.Generate(tcColumns, tcFields, tcAllowEditing, tcWidth, tcAlignment, tcStatus, gcUds.GridControl);
        }
        /// <summary>
        /// Removing before adding keeps a single SearchDone subscription however many times the
        /// window closes.
        /// </summary>
        private void gcUds_Closed(object sender, EventArgs e)
        {
            gcUds.SearchDone -= gcUds_SearchDone;
            gcUds.SearchDone += gcUds_SearchDone;
        }
        /// <summary>
        /// Joins the OOWNCODE of each ticked row with commas; for example, ticked rows "A01" and
        /// "B02" build "A01,B02," and the trailing comma is cut to give "A01,B02". The window hides
        /// only when at least one row is ticked. If ItemsSource is null or not a
        /// List&lt;getClientlisttable&gt;, the cast or Where throws, and the exception is only
        /// written to the error log.
        /// </summary>
        private void gcUds_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    var selectedemployees = ((List<getClientlisttable>)gcUds.ItemsSource).Where(obj => obj.NSelect).ToList();
                    if (selectedemployees != null && selectedemployees.Count > 0)
                    {
                        var clientcode = string.Empty;
                        foreach (var drRow in selectedemployees)
                            clientcode += drRow.OOWNCODE + ",";
                        // With at least one row the string always ends in a comma, so dropping the
                        // last character removes exactly that comma.
                        if (!string.IsNullOrWhiteSpace(clientcode))
                            txtClientCode.Text = clientcode.Substring(0, clientcode.Length - 1);
                        completedWork = false;
                        gcUds.Hide();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Sends the uploaded file's name with the mode; the completion handler stops the loading
        /// state and the flipper timer started here.
        /// </summary>
        private void WMSUpdateData(string FileName)
        {
            IsLoading = true;
            myFlipper.StartTimer();
            loWebSrv = ServiceFactory.CreateMasterClient();
            loWebSrv.WMSUpdateDataCompleted += loWebSrv_WMSUpdateDataCompleted;
            loWebSrv.WMSUpdateDataAsync(FileName, Option);
        }
        #endregion

        #region "UI Events"
        /// <summary>
        /// Sends the raw client code text with the mode; after a search this can be a comma-joined
        /// list of codes.
        /// </summary>
        private void RefreshClick()
        {
            string tSub_code = txtClientCode.Text;
            IsLoading = true;
            myFlipper.StartTimer();
            loWebSrv = ServiceFactory.CreateMasterClient();
            loWebSrv.get2or3dpdetailsCompleted += loWebSrv_get2or3dpdetailsCompleted;
            loWebSrv.get2or3dpdetailsAsync(tSub_code, Option);
        }
        /// <summary>
        /// The radio handler is removed before being added, so repeated searches do not stack
        /// subscriptions before the modal window opens.
        /// </summary>
        private void SearchClick()
        {
            SearchGridColumnGenerator();
            gcUds.RadioButtonChecked -= gcUds_RadioButtonChecked;
            gcUds.RadioButtonChecked += gcUds_RadioButtonChecked;
            gcUds.ShowDialog();
        }
        /// <summary>
        /// After the user confirms, only rows whose CHANGEFLAG was set by
        /// grVwWMSDet_CellValueChanged are sent. If the grid source is not a
        /// List&lt;SydaliaWMSdetSC&gt;, for example before any refresh, loScheme is null and the
        /// "no data" message is shown. The changed rows are compressed to bytes and uploaded under
        /// a unique "WmsDp_&lt;guid&gt;.txt" name, and that prefix is used in every mode.
        /// </summary>
        private void SaveClick()
        {
            ErrorWindow.Result loResult = MessageHelper.Show("Save Data", "Permanent Data Store", MsgBoxBtnType.YesNo);
            if (loResult == (ErrorWindow.Result.Yes))
            {

                var loScheme = ((DataControlBase)grWMSDet).ItemsSource as List<SydaliaWMSdetSC>;
                var loChanged = loScheme == null ? null : loScheme.Where(x => x.CHANGEFLAG).ToList();
                if (loChanged != null && loChanged.Count > 0)
                {
                    byte[] compressFile = DeCompressor.ExecuteCompressInByte(loChanged);
                    string tcFilename = "WmsDp_" + Guid.NewGuid().ToString() + ".txt";
                    objUploader = new Uploader(tcFilename, compressFile);
                    // Both handlers belong to this new uploader; FileUploadCompleted then drives
                    // WMSUpdateData.
                    objUploader.UploadError += objUploader_UploadError;
                    objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                    objUploader.StartUpload();
                }
                else
                {
                    MyMessageHelper.ShowConfirmation("No Data is selecetd for Save");
                }

            }
        }
        /// <summary>
        /// "Refresh" and "Confirm" do nothing, and "All" applies no filter. "0-9" keeps accounts
        /// whose first character code is below 65 or above 90, that is, not an uppercase ASCII
        /// letter. Any other label, for example "B", becomes the prefix filter "And Ldfibs.Fibsacct
        /// like 'B%' ", with single quotes doubled.
        /// </summary>
        private void gcUds_RadioButtonChecked(object sender, EventArgs e)
        {
            string tcSubString = string.Empty;
            string tnValue = ((ContentControl)sender).Content.ToString();
            if (tnValue != "Refresh" & tnValue != "Confirm")
            {
                if (tnValue == "All") tcSubString = "";

                else if (tnValue == "0-9") tcSubString = "And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)";

                else tcSubString = "And Ldfibs.Fibsacct like '" + tnValue.Replace("'", "''") + "%' ";

                SearchClick(tcSubString);
            }
        }
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= objUploader_UploadError;
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Any edit marks the row for saving, even an edit that restores the original value.
        /// </summary>
        private void grVwWMSDet_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            var data = grWMSDet.GetRow(e.RowHandle) as SydaliaWMSdetSC;
            if (data != null)
                data.CHANGEFLAG = true;
        }
        /// <summary>
        /// In DP mode, editing is allowed only when the selected row's CCLIDPCODE equals
        /// "IN300360"; in the other two modes, or with no selected row, it is always allowed. The
        /// test looks at the selected item rather than at e.Row.
        /// </summary>
        private void grVwWMSDet_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            if (grWMSDet.SelectedItem != null)
            {
                SydaliaWMSdetSC lodata = (SydaliaWMSdetSC)grWMSDet.SelectedItem;
                if (lodata.CCLIDPCODE == "IN300360" || Option == "_2or3inone" || Option == "BankDetails")
                    e.Cancel = false;
                else
                    e.Cancel = true;
            }
            else
                e.Cancel = false;

        }
        #endregion

        #region "Web Service Events"
        /// <summary>
        /// Shows any error. Otherwise the first result element, converted to Boolean, enables or
        /// disables Save; a null or empty result leaves Save unchanged.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                navCrud.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
        }
        /// <summary>
        /// Success is recognised by the state's string "Uploaded", and the uploaded item's name is
        /// handed to WMSUpdateData so the server applies that exact file. Any other state only
        /// shows a message.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                WMSUpdateData(e.ItemInfo.Name);
            }
            else
            {
                MessageHelper.Show("File has not been uploaded");
            }
        }
        /// <summary>
        /// With &amp;&amp;, the grid is set only when ErrorHandle succeeds and the payload is
        /// unpacked.
        /// </summary>
        void loWebSrv_getWMSClientlisttableCompleted(object sender, FenraTo.MasterProxy.getWMSClientlisttableCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getWMSClientlisttableCompleted -= loWebSrv_getWMSClientlisttableCompleted;
            List<getClientlisttable> loResult = null;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty)
                 && DeCompressor.Execute(e.Result, out loResult))
                ((DataControlBase)gcUds.GridControl).ItemsSource = loResult;
        }
        /// <summary>
        /// The success message appears only when ErrorHandle accepts the reply.
        /// </summary>
        void loWebSrv_WMSUpdateDataCompleted(object sender, FenraTo.MasterProxy.WMSUpdateDataCompletedEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            loWebSrv.WMSUpdateDataCompleted -= loWebSrv_WMSUpdateDataCompleted;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                MessageHelper.Show("Records Updated Successfully");
        }
        /// <summary>
        /// On success, binds the rows and then makes the mode's flag column editable with a combo
        /// box. GridColumnGenerator creates C2OR3INONE only in the third mode and CWMSFLAG only in
        /// the other two, so each indexer finds its column. SydaliaWMSdetSC objects serve only as
        /// holders for the choices; because DisplayMember and ValueMember are both CWMSFLAG, the
        /// cell stores the chosen string.
        /// </summary>
        void loWebSrv_get2or3dpdetailsCompleted(object sender, FenraTo.MasterProxy.get2or3dpdetailsCompletedEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            loWebSrv.get2or3dpdetailsCompleted -= loWebSrv_get2or3dpdetailsCompleted;
            List<SydaliaWMSdetSC> loResult = new List<SydaliaWMSdetSC>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty)
                && DeCompressor.Execute(e.Result, out loResult))
            {
                grWMSDet.ItemsSource = loResult;
                if (Option == "_2or3inone")
                {
                    grWMSDet.Columns["C2OR3INONE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    var lo3in2Flag = new List<SydaliaWMSdetSC>();
                    // The third mode offers a blank, "2 in 1" and "3 in 1"; the other modes offer
                    // "Y" and "N".
                    lo3in2Flag.Add(new SydaliaWMSdetSC { CWMSFLAG = " " });
                    lo3in2Flag.Add(new SydaliaWMSdetSC { CWMSFLAG = "2 in 1" });
                    lo3in2Flag.Add(new SydaliaWMSdetSC { CWMSFLAG = "3 in 1" });
                    var cmbEditor = new ComboBoxEditSettings();
                    cmbEditor.DisplayMember = "CWMSFLAG";
                    cmbEditor.ValueMember = "CWMSFLAG";
                    cmbEditor.ItemsSource = lo3in2Flag;
                    cmbEditor.AutoComplete = true;
                    grWMSDet.Columns["C2OR3INONE"].EditSettings = cmbEditor;
                    cmbEditor = null;
                    lo3in2Flag = null;
                }
                else
                {
                    grWMSDet.Columns["CWMSFLAG"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    var loWMSFlag = new List<SydaliaWMSdetSC>();
                    loWMSFlag.Add(new SydaliaWMSdetSC { CWMSFLAG = "Y" });
                    loWMSFlag.Add(new SydaliaWMSdetSC { CWMSFLAG = "N" });
                    var cmbEditor = new ComboBoxEditSettings();
                    cmbEditor.DisplayMember = "CWMSFLAG";
                    cmbEditor.ValueMember = "CWMSFLAG";
                    cmbEditor.ItemsSource = loWMSFlag;
                    cmbEditor.AutoComplete = true;
                    grWMSDet.Columns["CWMSFLAG"].EditSettings = cmbEditor;
                    loWMSFlag = null;
                    cmbEditor = null;
                }
            }
        }
        #endregion
        #region "UIElements"
        /// <summary>
        /// Maps the mode to a title; any mode other than the two named ones gives "2 or 3 in One".
        /// </summary>
        public string GetTitle()
        {
            string tcTitle = string.Empty;
            if (Option == "DpDetails")
                tcTitle = "DP Details";
            else if (Option == "BankDetails")
                tcTitle = "Bank Details";
            else
                tcTitle = "2 or 3 in One";
            return tcTitle;
        }
        public Control DefaultFocusableControl
        {
            get
            {
                return chkExportDet;
            }
        }
        /// <summary>
        /// Detaches the handlers from the latest service client and aborts it, aborts and drops the
        /// addon proxy, then clears fields and named elements. No other member should run
        /// afterwards, because the grid, window and navigation fields are null.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.getWMSClientlisttableCompleted -= loWebSrv_getWMSClientlisttableCompleted;
                loWebSrv.WMSUpdateDataCompleted -= loWebSrv_WMSUpdateDataCompleted;
                loWebSrv.get2or3dpdetailsCompleted -= loWebSrv_get2or3dpdetailsCompleted;
                loWebSrv.Abort();
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;
            }
            grVwWMSDet.CellValueChanged -= grVwWMSDet_CellValueChanged;
            grVwWMSDet.ShowingEditor -= grVwWMSDet_ShowingEditor;
            gcUds.RadioButtonChecked -= gcUds_RadioButtonChecked;
            gcUds.Closed -= gcUds_Closed;
            gcUds.SearchDone -= gcUds_SearchDone;
            loWebSrv = null;
            objUploader = null;
            gcUds = null;
            Option = null;
            layOutMain = null;
            grpSelection = null;
            chkExportDet = null;
            txtClientCode = null;
            navCrud = null;
            layoutFlip = null;
            myFlipper = null;
            grWMSDet = null;
            grVwWMSDet = null;
        }
        #endregion
    }
}
