/*
 * A screen that works in one of two modes, chosen by the option string passed to the constructor.
 * With "brCashBankPa2196" it reads a CSV of payment-request status changes into the grid, then
 * uploads those rows and asks the day-to-day service to import them. With "brMainReport2532"
 * import and save are hidden, and refresh loads a mutual fund notional register from the main
 * reports service instead. The toolbar (crud) calls back into the import, save, info and refresh
 * handlers wired in CrudCall. Save stays disabled until an import succeeds, and the service result
 * re-enables import. Each async handler detaches itself when it fires, and Dispose detaches any
 * that remain.
 */
namespace FenraTo.DayToDay {
    using AppControls;
    using DevExpress.Xpf.Controls;
    using Model;
    using FenraTo.LDErrorWriter;
    using FenraTo.DayToDayProxy;
    using FenraTo.MainReportProxy;
    using Microsoft.Win32;
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Reflection;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Markup;

    public partial class PaymentModify : AppControls.BaseControl, AppControls.IBaseControl {
        /// <summary>
        /// Set to "Import" or "Save" by the toolbar callbacks just before the matching handler
        /// runs.
        /// </summary>
        private string CurrCRUDState = string.Empty;

        /// <summary>
        /// Kept in a field because fnSaveClick builds the name and the upload-completed handler
        /// later derives from it the file name it passes to the service.
        /// </summary>
        private string lcXmlFileName = string.Empty;

        /// <summary>
        /// Mode string from the constructor; it picks which buttons show, whether the grid gets
        /// generated columns, and the title.
        /// </summary>
        private string lcOption = string.Empty;

        private Uploader objUploader;

        /// <summary>
        /// Service clients are held in fields so their completion handlers can detach themselves
        /// and Dispose can abort them.
        /// </summary>
        private DayToDayServiceClient _Proxy = null;

        private MainReportsServiceClient _ProxyMain = null;

        /// <summary>
        /// Rebuilt as an empty list at the start of each import, then filled row by row as the CSV
        /// is validated.
        /// </summary>
        private List<ModModifyPayDetails> _ModModifyPayDetails = new System.Collections.Generic.List<Model.ModModifyPayDetails>();
        /// <summary>
        /// Filled through the out parameter of DeCompressor.Execute when the register data arrives.
        /// </summary>
        private List<MutFuNotionalRegSC> FillMutFuNotional = null;

        public PaymentModify(string tcOption) {
            this.InitializeComponent();
            this._CurrActionControl = this.crud;
            // lcOption must be set before CrudCall, which reads it to decide whether to attach the
            // grid Loaded handler.
            this.lcOption = tcOption;
            // CrudCall enables Import; the register branch below runs afterwards and turns Import
            // and Save off again for that mode.
            this.CrudCall();
            if (this.lcOption == "brMainReport2532") {
                this.crud.ShowRefresh = true;
                this.crud.ShowSave = false;
                this.crud.ShowImport = false;
                this.crud.EnableButton(AppControls.ButtonType.Save, false);
                this.crud.EnableButton(AppControls.ButtonType.Import, false);
                this.lygrid.Header = "Mutual Fund Notional Register";
                this.GridColumnGenerator();
            }
            this.RolesFlipInitalized();
        }

        private void RolesFlipInitalized() {
            this.ShortCutBind();
        }

        private void ShortCutBind() {
            // Each tbllds row feeds the shortcut help grid as name, key combination and
            // description; the Save row carries one extra value.
            List<tbllds> Lstshortcut = new System.Collections.Generic.List<tbllds>();
            Lstshortcut.Add(new tbllds {
                STr1 = "Import",
                    STr2 = "Alt + I",
                    STr3 = "Import Data"
            });
            Lstshortcut.Add(new tbllds {
                STr1 = "Save",
                    STr2 = "Alt + S",
                    STr3 = "Save Data",
                    STr4 = "PAYMENTREQUEST"
            });
            ShortcutKeyInfo.FillGrid(Lstshortcut, true);
        }

        private void CrudCall() {
            this.AllowMultipleInstance = false;
            // Each callback runs its handler and returns true straight away; import is
            // synchronous, but save and refresh finish later in async completion handlers.
            this.crud.ImportFunc = () => {
                this.CurrCRUDState = "Import";
                this.fnImportClick();
                return true;
            };
            this.crud.SaveFunc = () => {
                this.CurrCRUDState = "Save";
                this.fnSaveClick();
                return true;
            };
            this.crud.InfoFunc = () => {
                this.InfoClick();
                return true;
            };
            this.crud.RefreshFunc = () => {
                this.RefreshClick();
                return true;
            };
            // Start with only Import available; fnImportClick enables Save once a whole file has
            // been read.
            this.BtnEnableDissable(true, false);
            if (this.lcOption == "brCashBankPa2196") {
                // Only the payment mode gets an empty typed list on load; the register mode grid
                // stays unbound until refresh.
                this.grdModifyPayDetails.Loaded += grdModifyPayDetails_Loaded;
            }
        }

        private void GridColumnGenerator() {
            SearchBox chkInputs = new SearchBox();
            // The six strings are parallel pipe-separated lists read position by position:
            // position 18 is NTOTALAMOUNT, headed "Total Amount", width 100, type N2, read-only Y
            // and must-enter Y, so adding a column means adding an entry at the same position in
            // every string.
            string InputCol = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NVALLAN|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|NTOTALAMOUNT|CORDERNUMBER";
            InputCol = InputCol + "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cregioncode|Cregionname|Czonalcode|Czonalname|Cbranchname";
            InputCol = InputCol + "|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
            string ColumnHead = "Exchange|Booktype Code|Booktype|Settlement|Client Code|Client Name|Terminal Code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Scrip Code|Scrip Name|Total Amount|Order Number";
            ColumnHead = ColumnHead + "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
            ColumnHead = ColumnHead + "|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
            string ColumnWidth = "80|90|100|80|100|250|100|100|100|80|100|100|100|100|100|100|150|100|100";
            ColumnWidth = ColumnWidth + "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
            string ColType = "C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|C";
            ColType = ColType + "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
            string IsReadOnly = "Y|N|Y|Y|Y|Y|N|N|N|Y|N|N|N|N|N|Y|Y|Y|Y";
            IsReadOnly = IsReadOnly + "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            string MustEnter = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N";
            MustEnter = MustEnter + "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            chkInputs.Generate(ColumnHead, InputCol, IsReadOnly, ColumnWidth, ColType, MustEnter, this.grdModifyPayDetails, string.Empty, false, string.Empty, string.Empty);
        }

        private void grdModifyPayDetails_Loaded(object sender, System.Windows.RoutedEventArgs e) {
            // Runs every time the grid raises Loaded, each time replacing its source with a new
            // empty list.
            this.grdModifyPayDetails.ItemsSource = new System.Collections.Generic.List<Model.ModModifyPayDetails>();
        }

        private void BtnEnableDissable(bool Import, bool Save) {
            this.crud.EnableButton(AppControls.ButtonType.Import, Import);
            this.crud.EnableButton(AppControls.ButtonType.Save, Save);
        }

        private void InfoClick() {
            this.ShowShortcutKeyInfo = true;
        }

        private void RefreshClick() {
            this.IsLoading = true;
            // A new client is created on each refresh, and the handler is attached before the
            // async call so its completion is caught; IsLoading is cleared in that handler.
            this._ProxyMain = ServiceFactory.CreateMainReportsClient();
            this._ProxyMain.getMutFundNotRegisterCompleted += _ProxyMain_getMutFundNotRegisterCompleted;
            this._ProxyMain.getMutFundNotRegisterAsync(null);
        }

        private void _ProxyMain_getMutFundNotRegisterCompleted(object sender, MainReportProxy.getMutFundNotRegisterCompletedEventArgs e) {
            this.IsLoading = false;
            try {
                this._ProxyMain.getMutFundNotRegisterCompleted -= _ProxyMain_getMutFundNotRegisterCompleted;
                // The && skips Execute when ErrorHandle returns false; on success Execute writes
                // the list straight into FillMutFuNotional.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<MutFuNotionalRegSC>>(e.Result, out this.FillMutFuNotional)) {
                    if (this.FillMutFuNotional.Count == 0) {
                        // An empty string enumerates no items, so binding it leaves the grid with
                        // no rows.
                        this.grdModifyPayDetails.ItemsSource = string.Empty;
                        AppControls.MessageHelper.Show("Mutual Fund Notional Register Details does not exist");
                        return;
                    }
                    this.grdModifyPayDetails.ItemsSource = this.FillMutFuNotional;
                } else {
                    this.grdModifyPayDetails.ItemsSource = string.Empty;
                }
            } catch (Exception ex) {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void fnImportClick() {
            // Tracks the file line being checked so every message, including the catch block's,
            // can name it.
            int currLine = 0;
            try {
                OpenFileDialog dlg = new Microsoft.Win32.OpenFileDialog();
                dlg.Multiselect = false;
                // Only one .csv file can be picked; cancelling the dialog leaves the grid and
                // buttons as they were.
                dlg.Filter = "(*.csv)|*.csv";
                if (dlg.ShowDialog() == true) {
                    string line;
                    this._ModModifyPayDetails = new System.Collections.Generic.List<Model.ModModifyPayDetails>();
                    var file = dlg.OpenFile();
                    var sr = new StreamReader(file);
                    this.IsLoading = true;
                    line = string.Empty;
                    if (line == null) {
                        this.IsLoading = false;
                        return;
                    }
                    line = sr.ReadLine();
                    currLine = 1;
                    // Reading stops at end of file or at the first empty line, so rows after an
                    // empty line are not imported.
                    do {
                        line = sr.ReadLine();
                        if (!string.IsNullOrEmpty(line)) {
                            // The split has no quote handling, so a comma inside a field shifts
                            // every later column; each row needs at least eight fields, and fewer
                            // throws into the catch block with the line number.
                            var StrArray = line.Split(new string[] {
                                ","
                            }, System.StringSplitOptions.None);
                            currLine = currLine + 1;
                            // A token of 0 stops the import with a message, while a blank or
                            // non-numeric token makes Convert.ToInt32 throw and lands in the catch
                            // block instead.
                            if (System.Convert.ToInt32(StrArray[0]) == 0) {
                                this.IsLoading = false;
                                AppControls.MessageHelper.Show("Token Number cannot be left Blank or be O. Please check Line No. " + currLine.ToString());
                                return;
                            }
                            if (StrArray[1].Trim() == string.Empty) {
                                this.IsLoading = false;
                                AppControls.MessageHelper.Show("Client Code cannot be left Blank. Please check Line No. " + currLine.ToString());
                                return;
                            }
                            // Blankness is tested on the trimmed value but the status list is
                            // matched exactly and case-sensitively, so "pending" or " ACCEPTED" is
                            // rejected.
                            if (!(StrArray[3].Trim() == string.Empty)) {
                                this.IsLoading = false;
                                if (((StrArray[3] != "PENDING") && (StrArray[3] != "ACCEPTED")) && ((StrArray[3] != "REJECTED") && (StrArray[3] != "PARTIAL"))) {
                                    AppControls.MessageHelper.Show("New Status has to be PENDING/ACCEPTED/REJECTED/PARTIAL. Please check Line No. " + currLine.ToString());
                                    return;
                                }
                            } else if (StrArray[3].Trim() == string.Empty) {
                                this.IsLoading = false;
                                AppControls.MessageHelper.Show("New Status cannot be left Blank. Please check Line No. " + currLine.ToString());
                                return;
                            }
                            // The mode must be non-blank text that does not parse as a number:
                            // "CASH" passes, while "100" or "12.5" stops the import.
                            var CheckAlpha = StrArray[6].Trim();
                            double lnModeValue;
                            if (string.IsNullOrEmpty(CheckAlpha) || double.TryParse(CheckAlpha, out lnModeValue)) {
                                this.IsLoading = false;
                                AppControls.MessageHelper.Show("Accepted Mode cannot be left Blank or be Numeric Value. Please check Line No. " + currLine.ToString());
                                return;
                            }
                            if ((((StrArray[3] == "PENDING") || (StrArray[3] == "ACCEPTED")) || ((StrArray[3] == "REJECTED") || (StrArray[3] == "PARTIAL")))) {
                                // Column order in the file is token, client code, current status,
                                // new status, remark, voucher number, accepted mode, accepted
                                // amount; a blank or non-numeric amount throws into the catch
                                // block.
                                this._ModModifyPayDetails.Add(new ModModifyPayDetails {
                                    Token = System.Convert.ToInt32(StrArray[0]),
                                        ClientCode = StrArray[1],
                                        CurrentStatus = StrArray[2],
                                        NewStatus = StrArray[3],
                                        Remark = StrArray[4],
                                        VoucherNumber = StrArray[5],
                                        AcceptedMode = StrArray[6],
                                        AcceptedAmount = System.Convert.ToDouble(StrArray[7])
                                });
                            }
                        }
                    } while (!((line == null) || string.IsNullOrWhiteSpace(line)));
                    // After a complete read, Import is disabled and Save enabled, so the rows
                    // shown are what will be sent.
                    this.IsLoading = false;
                    this.BtnEnableDissable(false, true);
                    this.grdModifyPayDetails.ItemsSource = this._ModModifyPayDetails;
                }
            } catch (Exception ex) {
                this.IsLoading = false;
                // Any parse error puts the buttons back to import-only.
                this.BtnEnableDissable(true, false);
                AppControls.MessageHelper.Show("Error in Import File Line No.:-" + currLine + "- " + ex.Message);
            }
        }

        private void fnSaveClick() {
            // The as cast gives a typed list only when the grid is bound to a List of
            // ModModifyPayDetails.
            if (this.grdModifyPayDetails.ItemsSource != null) {
                this.IsLoading = true;
                string ModuleName = "Change Request Modify";
                List<ModModifyPayDetails> _Details = this.grdModifyPayDetails.ItemsSource as System.Collections.Generic.List<Model.ModModifyPayDetails>;
                // A fresh GUID per save gives each upload its own file name, e.g. "Change Request
                // Modify" followed by the GUID and ".txt".
                this.lcXmlFileName = ModuleName + System.Guid.NewGuid().ToString() + ".txt";
                var ssSource = ServerSerialization.Client.Serialize(_Details);
                // The rows are serialized, compressed and uploaded; the service call is made only
                // from the upload-completed handler, so it never starts before the file is on the
                // server.
                byte[] binbuffer = DeCompressor.GetCompressedByteArray(ssSource);
                objUploader = new Uploader(lcXmlFileName, binbuffer);
                objUploader.UploadError += objUploader_UploadError;
                objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                objUploader.StartUpload();
            } else {
                AppControls.MessageHelper.Show("Data has not been downloaded");
            }
        }

        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e) {
            this.objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            // Only the "Uploaded" state moves on to the service call; for any other state no call
            // is made.
            if (((object) e.ItemInfo.State).ToString() == "Uploaded") {
                this._Proxy = ServiceFactory.CreateDayToDayClient();
                this._Proxy.LDImport_PaymentRequestCompleted += _Proxy_LDImport_PaymentRequestCompleted;
                // The service receives the uploaded name with ".txt" swapped for ".xml"; a GUID
                // holds no ".txt", so only the suffix changes.
                this._Proxy.LDImport_PaymentRequestAsync(this.lcXmlFileName.Replace(".txt", ".xml"), null);
            }
        }

        private void objUploader_UploadError(object sender, UploadErrorEventArgs e) {
            // IsLoading is cleared, and the buttons are left as they were so Save can be tried
            // again.
            this.objUploader.UploadError -= objUploader_UploadError;
            AppControls.MessageHelper.Show(e.Message);
            this.IsLoading = false;
        }

        private void _Proxy_LDImport_PaymentRequestCompleted(object sender, DayToDayProxy.LDImport_PaymentRequestCompletedEventArgs e) {
            // IsLoading is cleared even when the call failed.
            this._Proxy.LDImport_PaymentRequestCompleted -= _Proxy_LDImport_PaymentRequestCompleted;
            this.IsLoading = false;
            var _result = new System.Collections.Generic.List<Model.ModModifyPayDetails>();
            // On success the returned rows replace the grid and only Import is enabled again; on
            // failure the grid and buttons are left as they were.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModModifyPayDetails>>(e.Result, out _result)) {
                this.BtnEnableDissable(true, false);
                this.grdModifyPayDetails.ItemsSource = _result;
            }
        }

        public string GetTitle() {
            string _Header = string.Empty;
            // Any option other than "brCashBankPa2196" gets the register title.
            if (this.lcOption == "brCashBankPa2196") {
                _Header = "Change Payment Request";
            } else {
                _Header = "Mutual Fund Notional Register";
            }
            return _Header;
        }

        public Control DefaultFocusableControl {
            get {
                return null;
            }
        }

        /// <summary>
        /// Handlers are detached before the proxies are aborted and the controls nulled, so a late
        /// completion or upload event cannot reach a grid that is already null.
        /// </summary>
        public void Dispose() {
            if (this._Proxy != null) {
                this._Proxy.LDImport_PaymentRequestCompleted -= _Proxy_LDImport_PaymentRequestCompleted;
                this._Proxy.Abort();
                this._Proxy = null;
            }
            if (this._ProxyMain != null) {
                this._ProxyMain.getMutFundNotRegisterCompleted -= _ProxyMain_getMutFundNotRegisterCompleted;
                this._ProxyMain.Abort();
                this._ProxyMain = null;
            }
            if (this.grdModifyPayDetails != null) {
                this.grdModifyPayDetails.Loaded -= grdModifyPayDetails_Loaded;
                this.grdModifyPayDetails.Columns.Clear();
                this.grdModifyPayDetails.ItemsSource = null;
                this.grdModifyPayDetails.DataContext = null;
                this.grdModifyPayDetails = null;
            }
            if (this.objUploader != null) {
                this.objUploader.UploadError -= objUploader_UploadError;
                this.objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                this.objUploader.DataContext = null;
                this.objUploader = null;
            }
            if (this._ModModifyPayDetails != null) {
                this._ModModifyPayDetails.Clear();
                this._ModModifyPayDetails = null;
            }
            this.lygrid.DataContext = null;
            this.lygrid = null;
            this.crud.DataContext = null;
            this.crud = null;
            this.vwModifyPaymentDetails.DataContext = null;
            this.vwModifyPaymentDetails = null;
            this.CurrCRUDState = null;
            this.lcXmlFileName = null;
            this.lcOption = null;
            if (this.FillMutFuNotional != null) {
                this.FillMutFuNotional.Clear();
                this.FillMutFuNotional = null;
            }
            this.DataContext = null;
            this.Content = null;
        }
    }
}
