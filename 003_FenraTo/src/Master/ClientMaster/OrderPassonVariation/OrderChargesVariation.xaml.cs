/*
 * Loads each client's order pass-on percentages for up to four sub-brokers into a grid, lets the
 * user edit only those four numeric columns, and sends changed rows back as a compressed upload
 * followed by a service call. Construction builds the columns, wires the crud toolbar delegates
 * and requests role buttons. Refresh fills the grid through FillDetails, Edit unlocks columns 11,
 * 14, 17 and 20, and Save sends the rows that the RowUpdated handler marked "U". Import is a
 * separate path: a picked file goes through an UploadControl to a handler URL and is then
 * processed by BulkRemiOrdUpload. The fields lcXmlFileName, tcMainFileName and iFleUploadName
 * carry file names from the start of an upload to its completion handlers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.MasterProxy;
using DevExpress.Xpf.LayoutControl;
using AppControls;
using FenraTo.Master.ClientMaster;


namespace FenraTo.Master.ClientMaster.OrderPassonVariation
{
    public partial class OrderChargesVariation : BaseControl, IBaseControl
    {

        #region Declaration
        /// <summary>
        /// Created anew on each Save and kept in a field so its completion handlers can detach
        /// themselves and Dispose can detach them too.
        /// </summary>
        private Uploader objUploader;
        /// <summary>
        /// Set on Save to a GUID plus ".txt"; the upload-completed handler swaps the extension when
        /// calling the service, e.g. "abc.txt" becomes "abc.xml".
        /// </summary>
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// File name without its directory, as returned by UploadFile for an import; null when
        /// opening the file failed.
        /// </summary>
        string iFleUploadName = string.Empty;
        /// <summary>
        /// Recreated for each grid load and each save notification; the completion handlers
        /// unsubscribe from whatever instance this field holds when they run.
        /// </summary>
        private MasterServiceClient loWebSrv = null;
        FenraTo.AddonProxy.AddonServiceClient _ProxyAddon = null;
        int? CurrentRecordNumber = new int?(1);
        int MaxRecordNumber = 0;
        /// <summary>
        /// Written by each crud delegate before its handler runs; SaveClick maps "Updated" and
        /// "Inserted" to an activity label.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Recreated on each Excel or Import click to record the click; its completion handler only
        /// unsubscribes.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Full path of the file picked in Import; passed to both BulkRemiOrdUpload and
        /// RemiserFileUpload, so it stays empty for a Save made before any import.
        /// </summary>
        string tcMainFileName = string.Empty;
        #endregion
        /// <summary>
        /// InitialValues must run after InitializeComponent because it indexes grid columns and
        /// wires the crud control created from XAML.
        /// </summary>
        public OrderChargesVariation()
        {
            base.AllowMultipleInstance = false;
            InitializeComponent();
            InitialValues();
        }
        #region InitialValues

        /// <summary>
        /// Columns are generated first because EnableDisableGridCol indexes Columns[11] through
        /// Columns[20] and would fail on a grid with fewer columns. IsLoading stays true until the
        /// role request returns, when Helper.RoleButton sets which crud buttons are available.
        /// </summary>
        private void InitialValues()
        {
            GridColumnGenerator();
            CrudCall();
            ShortCutBind();
            EnableDisableGridCol(false);
            IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += (src, s) =>
            {
                IsLoading = false;
                Helper.RoleButton(crud, s.RoleButton);
            };
            _ProxyAddon.CommonRolesDetailsAsync(string.Empty, "ORDERPASSONVARIATION", string.Empty, null);

        }

        #endregion

        #region ShortCutKeys

        /// <summary>
        /// Each delegate records its action in CurrCRUDState, runs the handler and returns true.
        /// Cancel reuses RefreshClick, so it drops unsaved grid edits by reloading from the
        /// service; Cancel and Info leave CurrCRUDState at its previous value.
        /// </summary>
        private void CrudCall()
        {
            _CurrCRUDControl = crud;

            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                EditClick();
                return true;
            };


            crud.ExcelFunc = () =>
            {
                CurrCRUDState = "Excel";
                ExcelClick();
                return true;
            };


            crud.SaveFunc = () =>
            {
                CurrCRUDState = "Save";
                SaveClick();
                return true;
            };


            crud.ImportFunc = () =>
            {
                CurrCRUDState = "Import";
                ImportClick();
                return true;
            };


            crud.RefreshFunc = () =>
            {
                CurrCRUDState = "Refresh";
                RefreshClick();
                return true;
            };


            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };


            crud.CancelFunc = () =>
            {
                RefreshClick();
                return true;
            };
        }

        /// <summary>
        /// Only fills the shortcut help grid shown by InfoClick; the key bindings themselves are
        /// not set here, and only the Edit row carries the module name in STr4.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lst = new List<tbllds>();
            lst.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = Convert.ToString("ORDERPASSONVARIATION") });
            lst.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lst.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lst.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lst.Add(new tbllds { STr1 = "Export", STr2 = "Alt + I", STr3 = "Import" });
            lst.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lst, true);
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Locks the pass-on columns and clears the grid before reloading, so stale rows are not
        /// editable while the request runs; IsLoading is cleared in
        /// loWebSrv_GetRemissierorderpassonCompleted.
        /// </summary>
        private void RefreshClick()
        {
            IsLoading = true;
            EnableDisableGridCol(false);
            grdOrderpassonvar.ItemsSource = null;
            FillDetails();
        }

        /// <summary>
        /// Exports only when the grid has data: the click is recorded through the add-on service,
        /// then the grid is written to a CSV synchronously and any non-empty result text is shown.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                this.Cursor = Cursors.Wait;
                DevExpress.Xpf.Grid.GridControl grdControl = grdOrderpassonvar;
                string gsHeaderText = "Remissier ORder Pass On Variation";
                string gsCriteria = "";
                string gsUserName = "";

                IsLoading = true;
                if (grdControl.ItemsSource != null)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Master", "Client Masters - Order pass on Variation - Excel Click", 2095);
                    string Result = TalteTra.ExportToExcel.ExportDataGrid(grdControl, "Order Charges Variation.csv", "RemOrdChgvar", gsHeaderText, CurrentCompany.Telnofen, gsCriteria, gsUserName, AppResources.XLVersion, 0, null);
                    if (!string.IsNullOrWhiteSpace(Result))
                    {
                        MessageHelper.Show(Result, "Excel");
                    }
                    this.Cursor = Cursors.Arrow;
                    IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                    IsLoading = false;
                }
                grdControl = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself from the current mOptionHistory client.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// With data loaded, applies one shared numeric mask "#0.00" (two decimals, shown in that
        /// format) to the four pass-on columns and unlocks them. Indices 11, 14, 17 and 20 are
        /// Order-Pass-On 1 to 4 in the order GridColumnGenerator lists them. Without data it calls
        /// crud.CommitTransaction and asks the user to refresh first.
        /// </summary>
        private void EditClick()
        {
            if (grdOrderpassonvar.ItemsSource != null)
            {
                DevExpress.Xpf.Editors.Settings.TextEditSettings textEdit = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
                textEdit.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                textEdit.Mask = "#0.00;";
                textEdit.MaskUseAsDisplayFormat = true;
                EnableDisableGridCol(true);
                grdOrderpassonvar.Columns[11].EditSettings = textEdit;
                grdOrderpassonvar.Columns[14].EditSettings = textEdit;
                grdOrderpassonvar.Columns[17].EditSettings = textEdit;
                grdOrderpassonvar.Columns[20].EditSettings = textEdit;
                textEdit = null;
            }
            else
            {
                crud.CommitTransaction();
                MessageHelper.Show("Please Click Refresh Button to Download Data", "Alert");
            }
        }

        /// <summary>
        /// CommitEditing runs first so a cell still being edited is written to its row before rows
        /// are filtered by RowState. The upload then proceeds asynchronously:
        /// objUploader_FileUploadCompleted notifies the service and
        /// loWebSrv_RemiserFileUploadCompleted reloads the grid.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                string Activity = string.Empty;
                vwOrderpassonvar.CommitEditing();
                switch (CurrCRUDState)
                {
                    case "Updated":
                        Activity = "Update";
                        break;
                    case "Inserted":
                        Activity = "Insert";
                        break;
                    default:
                        break;
                }
                IsLoading = true;
                // ItemsSource is only ever assigned a List of ModOrderPassonVariation by the load
                // handler; if it is null because no refresh ran, the Where call throws and the
                // catch clears IsLoading and shows the message.
                List<Model.ModOrderPassonVariation> lstTxn = (List<Model.ModOrderPassonVariation>)grdOrderpassonvar.ItemsSource;
                List<Model.ModOrderPassonUpload> lstOrderpassonvaristn = new List<Model.ModOrderPassonUpload>();
                // Only rows marked "U" are sent, and only the client code and four pass-on values
                // from each; rows marked "I" by RowUpdated are left out. An empty list is still
                // serialized and uploaded.
                foreach (var item in lstTxn.Where(x => x.RowState == "U"))
                {
                    lstOrderpassonvaristn.Add(new Model.ModOrderPassonUpload
                    {
                        CCLIENTCODE = item.CCLIENTCODE,
                        NORDERPASSON1 = item.NORDERPASSON1,
                        NORDERPASSON2 = item.NORDERPASSON2,
                        NORDERPASSON3 = item.NORDERPASSON3,
                        NORDERPASSON4 = item.NORDERPASSON4,
                    });
                }

                lcXmlFileName = Guid.NewGuid().ToString() + ".txt";
                // Serialized, then compressed, then uploaded under the GUID name.
                byte[] buffer = ServerSerialization.Client.Serialize(lstOrderpassonvaristn);
                byte[] CompressedData = DeCompressor.GetCompressedByteArray(buffer);
                objUploader = new Uploader(lcXmlFileName, CompressedData);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
                lstTxn = null;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// The click is recorded before the confirmation prompt, so it is recorded even when the
        /// user answers No. The file upload and the server-side processing continue in
        /// UploadProgressBar_FileUploadCompleted.
        /// </summary>
        private void ImportClick()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master", "Client Masters - Order pass on Variation - Import Click", 2095);
                ErrorWindow.Result msgresult = MessageHelper.Show("Do you want to Import Order Charges Variation?", "Import ", MsgBoxBtnType.YesNo);
                if (msgresult == ErrorWindow.Result.Yes)
                {
                    Microsoft.Win32.OpenFileDialog ofd = new Microsoft.Win32.OpenFileDialog();
                    UploadControl UploadProgressBar = new UploadControl();
                    ofd.Filter = "(*.*)|*.*";
                    ofd.Multiselect = false;
                    if (ofd.ShowDialog() == true)
                    {
                        tcMainFileName = ofd.FileName;
                        IsLoading = true;
                        // Returns null if opening the file fails; the upload then never starts and
                        // IsLoading is cleared.
                        iFleUploadName = UploadFile(new System.IO.FileInfo(ofd.FileName), ofd.FileName, UploadProgressBar, "btnPath1");
                        if (iFleUploadName == null) IsLoading = false;
                    }
                    UploadProgressBar = null;
                    ofd = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion ShortCutKeys

        #region Controlspecifictions

        /// <summary>
        /// Six pipe-separated lists of 21 entries each, matched by position: position 11, for
        /// example, is caption "Order-Pass-On 1", field NORDERPASSON1, width 80, type "N2" and
        /// editing "Y". Reordering any list shifts the hard-coded indices used by EditClick and
        /// EnableDisableGridCol.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox _SearchBox = new SearchBox();
                string columnsNameList = string.Empty;
                string columnsWidthList = string.Empty;
                string columnsTypeList = string.Empty;
                string columnsSummaryList = string.Empty;
                string columnsAllowEditing = string.Empty;
                string columnsDecimalPoint = string.Empty;
                columnsNameList = "Client Code|Client Name|Family Code|Branch Code|Sub Family|Dealer Code|Teamleader Code|Introducer Code|Relationship Code|Sub-Broker 1|Sub-Broker Name 1|Order-Pass-On 1|Sub-Broker 2|Sub-Broker Name 2|Order-Pass-On 2|Sub-Broker 3|Sub-Broker Name 3|Order-Pass-On 3|Sub-Broker 4|Sub-Broker-Name 4|Order-Pass-On 4";
                columnsWidthList = "80|130|80|80|80|80|80|80|80|100|100|80|100|100|80|100|100|80|100|100|80";
                columnsSummaryList = "CCLIENTCODE|CCLIENTNAME|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBBROKER1|CSUBROKERNAME1|NORDERPASSON1|CSUBBROKER2|CSUBROKERNAME2|NORDERPASSON2|CSUBBROKER3|CSUBROKERNAME3|NORDERPASSON3|CSUBBROKER4|CSUBROKERNAME4|NORDERPASSON4";
                columnsTypeList = "C|C|C|C|C|C|C|C|C|C|C|N2|C|C|N2|C|C|N2|C|C|N2";
                columnsAllowEditing = "Y|Y|N|Y|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                columnsDecimalPoint = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                _SearchBox.Generate(columnsNameList, columnsSummaryList, columnsAllowEditing, columnsWidthList, columnsTypeList, columnsDecimalPoint, grdOrderpassonvar, "", false, "", "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A new master client is created for each load; the completion handler binds the result
        /// and clears IsLoading.
        /// </summary>
        private void FillDetails()
        {
            IsLoading = true;
            loWebSrv = ServiceFactory.CreateMasterClient();
            loWebSrv.GetRemissierorderpassonCompleted += new EventHandler<GetRemissierorderpassonCompletedEventArgs>(loWebSrv_GetRemissierorderpassonCompleted);
            loWebSrv.GetRemissierorderpassonAsync(null);
        }

        /// <summary>
        /// Detaches itself so repeated saves don't stack handlers; only when the item state reads
        /// "Uploaded" does it ask the service to process the file, passing the ".xml" form of the
        /// GUID name.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    loWebSrv = ServiceFactory.CreateMasterClient();
                    loWebSrv.RemiserFileUploadCompleted += new EventHandler<MasterProxy.RemiserFileUploadCompletedEventArgs>(loWebSrv_RemiserFileUploadCompleted);
                    loWebSrv.RemiserFileUploadAsync(lcXmlFileName.Replace(".txt", ".xml"), tcMainFileName);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The else branch shows we.Error.Message, so DeCompressor.ErrorHandle returns true when
        /// the call had no error. On success the columns are locked, the grid is reloaded (which
        /// sets IsLoading again) and the service's result text is shown.
        /// </summary>
        private void loWebSrv_RemiserFileUploadCompleted(object sender, MasterProxy.RemiserFileUploadCompletedEventArgs we)
        {
            loWebSrv.RemiserFileUploadCompleted -= new EventHandler<MasterProxy.RemiserFileUploadCompletedEventArgs>(loWebSrv_RemiserFileUploadCompleted);
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(we.Error))
                {
                    EnableDisableGridCol(false);
                    FillDetails();
                    MessageHelper.Show(we.Result);
                }
                else
                {
                    MessageHelper.Show(we.Error.Message);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself, clears the busy state and shows the upload error text.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// A row with Sub Broker 1 filled is marked "U" for SaveClick. Without it, NORDERPASSON1 is
        /// reset to 0 and the row is marked "I", which SaveClick skips.
        /// </summary>
        private void vwOrderpassonvar_RowUpdated(object sender, DevExpress.Xpf.Grid.RowEventArgs e)
        {
            Model.ModOrderPassonVariation tblMaster = e.Row as Model.ModOrderPassonVariation;
            if (!string.IsNullOrWhiteSpace(tblMaster.CSUBBROKER1))
            {
                tblMaster.RowState = "U";
            }
            else 
            {
                MessageHelper.Show("Sub Broker 1 has not been Defined");
                tblMaster.NORDERPASSON1 = 0;
                tblMaster.RowState = "I";
            }
        }

        /// <summary>
        /// Maps the flag to DefaultBoolean for the four pass-on columns only; the other columns
        /// keep the editing setting GridColumnGenerator gave them.
        /// </summary>
        private void EnableDisableGridCol(bool p)
        {
            DevExpress.Utils.DefaultBoolean i;
            if (p) i = DevExpress.Utils.DefaultBoolean.True;
            else i = DevExpress.Utils.DefaultBoolean.False;
            grdOrderpassonvar.Columns[11].AllowEditing = i;
            grdOrderpassonvar.Columns[14].AllowEditing = i;
            grdOrderpassonvar.Columns[17].AllowEditing = i;
            grdOrderpassonvar.Columns[20].AllowEditing = i;
        }

        /// <summary>
        /// Sets the tooltip only once data is loaded; it is not removed later.
        /// </summary>
        private void vwOrderpassonvar_MouseEnter(object sender, MouseEventArgs e)
        {
            if (grdOrderpassonvar.ItemsSource != null)
            {
                ToolTipService.SetToolTip(grdOrderpassonvar, "Click Edit Button for Updation");
            }
        }

        /// <summary>
        /// Opens the file as a stream, makes it the control's only item, points the control at the
        /// import handler and starts the upload. Returns FileInfo.Name, the name without its
        /// directory, or null after logging if any step throws.
        /// </summary>
        string UploadFile(System.IO.FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string p2) //Upload File Started
        {
            try
            {
                UploadProgressBar.Items.Clear();
                System.IO.Stream fileStream = null;
                fileStream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, fileStream, null));
                // Example: a Current_Url ending in "/service1.svc" becomes the same base ending in
                // "/Handler/ImportHairCut.ashx".
                UploadProgressBar.WebHandlerUri = new Uri((App.Current as App).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Once the file is reported "Uploaded", asks the service to process it using the short
        /// name and the full local path; the grid is not reloaded after an import.
        /// </summary>
        private void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                MasterServiceClient loWebServer = ServiceFactory.CreateMasterClient();
                loWebServer.BulkRemiOrdUploadCompleted += new EventHandler<MasterProxy.BulkRemiOrdUploadCompletedEventArgs>(loWebServer_BulkRemiOrdUploadCompleted);
                loWebServer.BulkRemiOrdUploadAsync(iFleUploadName, tcMainFileName);
            }
        }

        /// <summary>
        /// Clears the busy state and shows whatever result text the bulk upload returned.
        /// </summary>
        private void loWebServer_BulkRemiOrdUploadCompleted(object sender, MasterProxy.BulkRemiOrdUploadCompletedEventArgs e)
        {
            IsLoading = false;
            MessageHelper.Show(e.Result);
        }

        /// <summary>
        /// Shows the upload error text and clears the busy state set in ImportClick.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }

        /// <summary>
        /// Negative row handles are not data rows and are skipped. The editor for a pass-on column
        /// is cancelled when the matching sub-broker code is blank, e.g. NORDERPASSON3 stays
        /// read-only while CSUBBROKER3 is empty.
        /// </summary>
        private void vwOrderpassonvar_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            Model.ModOrderPassonVariation row = e.Row as Model.ModOrderPassonVariation;
            if (e.Column == null) return;
            switch (e.Column.FieldName)
            {
                case "NORDERPASSON1":
                    if (string.IsNullOrWhiteSpace(row.CSUBBROKER1)) e.Cancel = true;
                    break;
                case "NORDERPASSON2":
                    if (string.IsNullOrWhiteSpace(row.CSUBBROKER2)) e.Cancel = true;
                    break;
                case "NORDERPASSON3":
                    if (string.IsNullOrWhiteSpace(row.CSUBBROKER3)) e.Cancel = true;
                    break;
                case "NORDERPASSON4":
                    if (string.IsNullOrWhiteSpace(row.CSUBBROKER4)) e.Cancel = true;
                    break;
            }
        }

        /// <summary>
        /// The list is bound only when the call had no error, the result deserializes and the list
        /// is not null; otherwise the grid stays empty as RefreshClick left it.
        /// </summary>
        private void loWebSrv_GetRemissierorderpassonCompleted(object sender, GetRemissierorderpassonCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.GetRemissierorderpassonCompleted -= new EventHandler<GetRemissierorderpassonCompletedEventArgs>(loWebSrv_GetRemissierorderpassonCompleted);
            List<Model.ModOrderPassonVariation> lst = null;
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute<List<Model.ModOrderPassonVariation>>(e.Result, out lst))
                    if (lst != null)
                    {
                        grdOrderpassonvar.ItemsSource = lst;
                        lst = null;
                    }
        }
        #endregion

        public string GetTitle()
        {
            return "Order Pass On Variation";
        }
        /// <summary>
        /// Keyboard focus starts on the grid.
        /// </summary>
        public Control DefaultFocusableControl { get { return grdOrderpassonvar; } }

        /// <summary>
        /// Aborts the service clients, detaches the handlers this class attached and drops its
        /// references; the RowUpdated, MouseEnter and ShowingEditor handlers are detached from
        /// vwOrderpassonvar before that field is set to null.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.GetRemissierorderpassonCompleted -= new EventHandler<GetRemissierorderpassonCompletedEventArgs>(loWebSrv_GetRemissierorderpassonCompleted);
                loWebSrv.Abort();
            }
            if (_ProxyAddon != null)
            {
                _ProxyAddon.Abort();
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            loWebSrv = null;
            _ProxyAddon = null;
            objUploader = null;
            lcXmlFileName = null;
            iFleUploadName = null;
            CurrCRUDState = null;
            tcMainFileName = null;
            vwOrderpassonvar.RowUpdated -= new DevExpress.Xpf.Grid.RowEventHandler(vwOrderpassonvar_RowUpdated);
            grdOrderpassonvar = null;
            LayoutRoot = null;
            crud = null;
            vwOrderpassonvar.MouseEnter -= new MouseEventHandler(vwOrderpassonvar_MouseEnter);
            vwOrderpassonvar.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(vwOrderpassonvar_ShowingEditor);
            vwOrderpassonvar = null;
            DataContext = null;
        }
    }
}
