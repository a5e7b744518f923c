using AppControls;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.IO;
using DevExpress.Xpf.Controls;
using FenraTo.ImportProxy;
using Model;
using FenraTo.AddonProxy;

namespace FenraTo.Import
{
    public partial class ImportPhysicalClient : BaseControl, IBaseControl
    {
        #region Fields
        /// <summary>
        /// One service client is shared by every call on the screen. CheckRole creates it only when
        /// it is null, and ImportClick replaces it on each run.
        /// </summary>
        private ImportProxy.ImportServiceClient loWebSrv = null;
        private UploadControl UploadVar = new UploadControl();
        private SearchBox grdColumnGenerate = new SearchBox();
        private Microsoft.Win32.OpenFileDialog objDialog = null;
        private SaveFileDialog objSFD = null;
        private StringBuilder strBuilder = null;
        private string lcVarFile = string.Empty;
        private string tcFormOption = string.Empty;
        private string tcFirmnumber = string.Empty;
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        private string selectedFirm = string.Empty;
        private string strFormat = string.Empty;
        private string lcFullPath = string.Empty;
        private string strStatus = string.Empty;
        private string tcOption = string.Empty;
        private List<GetFirmMaster> listFirm = null;
        private List<ODINWebContact> ODINlistbyquery = null;
        private List<GetFirmMaster> _temp = null;
        private List<string> lstFields = null;
        private List<ClientUpdationResultSC> lstClientUpdationResult = null;
        private List<clsZipFile> result = null;
        private List<ListContainer> mContainer = null;
        private List<ModBankMapDetail> _BankMap = null;
        private List<ODINWebContact> mMatchedList = null;
        private bool lOptionEnable = false;
        private AddonServiceClient mAddonProxy = null;
        #endregion

        #region Constructor
        /// <summary>
        /// The option must be stored before CallConstruct and PageLoad run, because both of them
        /// pick controls, shortcuts and service calls from tcFormOption.
        /// </summary>
        public ImportPhysicalClient(string lcOption)
        {
            tcFormOption = lcOption;
            CallConstruct();
            PageLoad();
        }
        /// <summary>
        /// Here tcFormOption stays empty, so every option check falls through to the
        /// physical-client marking path (the final else branches).
        /// </summary>
        public ImportPhysicalClient()
        {
            CallConstruct();
            PageLoad();
        }
        #endregion

        #region Buttonclick

        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                objDialog = new Microsoft.Win32.OpenFileDialog();
                objDialog.Filter = "(*.*)|*.*";
                objDialog.Multiselect = false;
                if (objDialog.ShowDialog() == true)
                {
                    IsLoading = true;
                    lcVarFile = UploadFile(new System.IO.FileInfo(objDialog.FileName), objDialog.FileName, UploadVar);
                    ctxtFilename.Text = lcVarFile;
                }
            }
            catch (Exception loError)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ActionButtonclick
        /// <summary>
        /// Firm checks apply only to the 2FA export. All other options go straight to ImportClick.
        /// </summary>
        private void btnBasic_ImportClick()
        {
            try
            {
                if (tcFormOption.Equals("brftmenu2172"))
                {
                    // ItemsSource is filled by loWebSrv_ODINfirmlistCompleted. Until that list
                    // arrives, listFirm is null and the exception is logged by the catch below.
                    listFirm = leFirm.ItemsSource as List<GetFirmMaster>;
                    _temp = new List<GetFirmMaster>();
                    _temp = listFirm.Where(p => (p.CUSERFIRMCODE.Equals(CurrentCompany.Firmnumber) || !p.CUSERFIRMCODE.Equals(CurrentCompany.Firmnumber)) && p.NSelect.Equals(true)).ToList();

                    if (!tcFormOption.Equals("brftmenu2172") && _temp.Count <= 1)
                    {
                        MessageHelper.Show("Select Atleast Two Firms with Default Firm", "Import", leFirm);
                        return;
                    }
                    _temp = new List<GetFirmMaster>();
                    // The 2FA export goes ahead only when the logged-in company's own firm is
                    // among the ticked firms.
                    _temp = listFirm.Where(p => p.CUSERFIRMCODE.Equals(CurrentCompany.Firmnumber) && p.NSelect.Equals(true)).ToList();
                    if (_temp.Count == 0)
                    {
                        MessageHelper.Show("Default Firm must be Selected", "Import", leFirm);
                        return;
                    }
                }
                ImportClick();
            }
            catch (Exception loError)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// One entry point serves every menu option. The branch taken decides which service call is
        /// made and which completed handler fills the grid.
        /// </summary>
        private void ImportClick()
        {
            try
            {
                // Only the file name goes to the service. The file itself must already have been
                // sent through the upload handler in UploadFile.
                lcVarFile = ctxtFilename.Text;
                // 1 means "All Dates" is ticked, and the start and end dates are then disabled in
                // the UI.
                int lnNeglectActive = nchkEntDate.IsChecked == true ? 1 : 0;
                IsLoading = true;
                EnableDisable(false);
                btnBasic.EnableButton(ButtonType.Import, false);
                loWebSrv = ServiceFactory.CreateImportClient();
                if (tcFormOption.Equals("brftmenu2171"))
                {
                    EnableDisable(true);
                    loWebSrv.ODINWebMappingCompleted += loWebSrv_ODINWebMappingCompleted;
                    loWebSrv.ODINWebMappingAsync(tcFirmnumber, lcVarFile, txtEmailId.Text, txtMobileNo.Text, dtxtDOB.DateTime, lnNeglectActive, dtxtStartDate.DateTime, dtxtEndDate.DateTime, null);
                }
                else if (tcFormOption.Equals("brftmenu2172"))
                {
                    // Convert.ToInt16 throws on text outside the short range. The catch below logs
                    // it and re-enables the controls.
                    short lnVendno = Convert.ToInt16(nspnVendNo.Text);
                    short lnLog = Convert.ToInt16(nspnLoglvl.Text);
                    loWebSrv.getOdin2faexportCompleted += loWebSrv_getOdin2faexportCompleted;
                    loWebSrv.getOdin2faexportAsync(tcFirmnumber, lnNeglectActive, dtxtStartDate.DateTime, dtxtEndDate.DateTime, lnVendno, lnLog, null);
                }
                else if (tcFormOption.Equals("brftmenu2302"))
                {
                    int lnNeglectInactive = nchkIncDorAc.IsChecked == true ? 1 : 0;
                    // Convert.ToInt32 on a nullable bool gives 0 when the check box is null, 1
                    // when checked and 0 when unchecked.
                    int lnchkTimeSelection = Convert.ToInt32(chkTimeSelection.IsChecked);
                    DateTime tcStartDate = dteStartDate.DateTime;
                    DateTime tcEndDate = dteEndDate.DateTime;
                    loWebSrv.BankmappingCompleted += loWebSrv_BankmappingCompleted;
                    // The time-range dates are sent even when the time selection is off. The
                    // lnchkTimeSelection flag tells the service whether to use them.
                    loWebSrv.BankmappingAsync(lcVarFile, tcFirmnumber, string.Empty, lnNeglectInactive, tcFormOption, tcStartDate, tcEndDate, lnchkTimeSelection, null);
                    gcOdinContact.ItemsSource = null;
                    IsLoading = true;
                    // The flipper timer runs until loWebSrv_BankmappingCompleted stops it, whether
                    // that handler succeeds or fails.
                    lcFliper.StartTimer();
                }
                else if (tcFormOption.Equals("brexrupee2831"))
                {
                    // No file is used for this option. A fixed name is passed in the file-name
                    // argument, and the dates are today with time selection 0.
                    lcVarFile = "RupeeSeedBankMapping";
                    int lnNeglectInactive = nchkIncDorAc.IsChecked == true ? 1 : 0;
                    loWebSrv.BankmappingCompleted += loWebSrv_BankmappingCompleted;
                    loWebSrv.BankmappingAsync(lcVarFile, tcFirmnumber, string.Empty, lnNeglectInactive, tcFormOption, DateTime.Today, DateTime.Today, 0, null);
                    gcOdinContact.ItemsSource = null;
                    IsLoading = true;
                    lcFliper.StartTimer();
                }
                else if (tcFormOption.Equals("brHRTBlockDe2550") || tcFormOption.Equals("brHRTBlockDe2551"))
                {
                    IsLoading = true;
                    loWebSrv.UpdateClientMasterCompleted += loWebSrv_UpdateClientMasterCompleted;
                    // The same label is passed twice. "HRT Block Import" goes with 2550, and "HRT
                    // Block Response" goes with 2551.
                    loWebSrv.UpdateClientMasterAsync(lcVarFile, tcFormOption == "brHRTBlockDe2550" ? "HRT Block Import" : "HRT Block Response",tcFormOption == "brHRTBlockDe2550" ? "HRT Block Import" : "HRT Block Response");
                }
                else
                {
                    // An empty file name is checked only on this physical-client path. The other
                    // branches send whatever ctxtFilename holds.
                    if (string.IsNullOrWhiteSpace(lcVarFile))
                    {
                        IsLoading = false;
                        MessageHelper.Show(" File Name can not be Left Empty");
                        btnBasic.EnableButton(ButtonType.Import, true);
                        return;
                    }
                    DateTime loDate = DateTime.Today;
                    loWebSrv.ImportPhysicalClientCompleted += loWebSrv_ImportPhysicalClientCompleted;
                    loWebSrv.ImportPhysicalClientAsync(lcVarFile, CurrentCompany.Firmnumber, null);
                }

            }
            catch (Exception loError)
            {
                EnableDisable(true);
                IsLoading = false;
                btnBasic.EnableButton(ButtonType.Import, true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Events
        private void LayoutRoot_KeyUp(object sender, KeyEventArgs e)
        {
            // Ctrl+Shift+M calls ImportClick directly, so the firm checks in btnBasic_ImportClick
            // are not run on this path.
            if (e.Key == Key.M && DevExpress.Xpf.Core.Keyboard2.IsControlPressed && DevExpress.Xpf.Core.Keyboard2.IsShiftPressed)
            {
                if (!lOptionEnable && (tcFormOption.Equals("brPersonalAd2077") || tcFormOption.Equals("brHRTBlockDe2550")
                    || tcFormOption.Equals("brHRTBlockDe2551") || tcFormOption.Equals("brftmenu2171")
                    || tcFormOption.Equals("brftmenu2172"))) return;
                btnBasic.EnableButton(ButtonType.Import, false);
                ImportClick();
            }
        }
        private void leFirm_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (leFirm.ItemsSource != null)
            {
                SetSelectedFirm();
            }
        }
        #endregion

        #region Methods

        /// <summary>
        /// The firm codes of the ticked firms are joined with commas, for example "01,03". When
        /// nothing is ticked, tcFirmnumber keeps its previous value.
        /// </summary>
        private void SetSelectedFirm()
        {
            listFirm = leFirm.ItemsSource as List<GetFirmMaster>;
            selectedFirm = string.Join(",", listFirm.Where(x => x.NSelect == true).Select(y => y.CUSERFIRMCODE));
            leFirm.Text = selectedFirm;
            if (!string.IsNullOrEmpty(selectedFirm)) tcFirmnumber = selectedFirm;
        }
        private void Filldetails()
        {
            loWebSrv = ServiceFactory.CreateImportClient();
            loWebSrv.ODINfirmlistCompleted += loWebSrv_ODINfirmlistCompleted;
            loWebSrv.ODINfirmlistAsync(null);
            IsLoading = true;

        }
        /// <summary>
        /// Writes one pipe-delimited line per contact to the chosen file, then restores the buttons
        /// whether the user saved or cancelled.
        /// </summary>
        private void ExporttoCSV(List<ODINWebContact> mExportlist)
        {
            try
            {
                objSFD = new SaveFileDialog();
                objSFD.DefaultExt = "*.txt";
                objSFD.Filter = "All files (*.*)|*.*";
                objSFD.DefaultFileName = "ODIN Web Contact Mapping.txt";
                int lnRow = 0;
                lcFullPath = string.Empty;
                if (objSFD.ShowDialog() == true)
                {
                    // The format is the file's extension, upper-cased. For example, "out.csv"
                    // gives "CSV", while "my.data.txt" gives "TXT", which FormatField treats as
                    // the default.
                    strFormat = System.IO.Path.GetExtension(objSFD.FileName).TrimStart('.').ToUpper();
                    strBuilder = new StringBuilder();
                    lstFields = new List<string>();
                    foreach (ODINWebContact lioDataTable in mExportlist)
                    {
                        lstFields.Clear();
                        // Each row starts with a literal "2". The fixed runs of pipes fill the
                        // column positions that carry no data, so the column order in the file
                        // must stay as written.
                        lstFields.Add("2");
                        lstFields.Add(FormatField(lioDataTable.CTERMINALCODE, strFormat, "s73"));
                        lstFields.Add(FormatField(lioDataTable.Groupcode, strFormat, "s73"));
                        lstFields.Add("|||||||||");
                        lstFields.Add(FormatField(lioDataTable.Mobile, strFormat, "s73"));
                        // Email.ToLower throws when Email is null, which ends the whole export in
                        // the catch.
                        lstFields.Add(FormatField(lioDataTable.Email.ToLower(), strFormat, "s73"));
                        lstFields.Add("||||||||||");
                        // The date of birth is always written as MM/dd/yyyy, whatever the culture
                        // of the machine.
                        lstFields.Add(FormatField(Convert.ToDateTime(lioDataTable.DDATEOFBIRTH).ToString("MM/dd/yyyy"), strFormat, "s73"));
                        lstFields.Add("||||||||");
                        lnRow++;
                        BuildStringOfRow(strBuilder, lstFields, strFormat, null);
                    }
                    int iSize = strBuilder.Length;
                    // OpenFile gives the stream of the file picked in the dialog. The writer is
                    // flushed and closed before the open prompt, so the file is complete when it
                    // is opened.
                    System.IO.StreamWriter writer = new System.IO.StreamWriter(objSFD.OpenFile());
                    for (var i = 0; i < iSize; i++)
                    {
                        if (strBuilder[i] == Convert.ToChar("$"))
                        {

                            i++;
                            writer.Write("");
                        }
                        else
                        {
                            writer.Write(strBuilder[i]);
                        }
                    }
                    writer.Flush();
                    writer.Close();
                    writer.Dispose();
                    ErrorWindow.Result loRes = MessageHelper.Show("File Exported Successfully", "Download Completed", MsgBoxBtnType.OkOpen);
                    // Open passes the saved file to DeCompressor.UnZipFileOpen, the same call used
                    // for the zip and csv saves.
                    if (loRes == ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(objSFD.FileName);
                }
                IsLoading = false;
                btnBasic.EnableButton(ButtonType.Import, true);
                EnableDisable(true);
            }
            catch (Exception loError)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                btnBasic.EnableButton(ButtonType.Import, true);
                EnableDisable(true);
            }
        }
        /// <summary>
        /// For XML, the value is trimmed and wrapped in a styled cell. For CSV, line breaks are
        /// removed so a value cannot split a row. Any other format returns the value unchanged.
        /// </summary>
        private static string FormatField(string data, string format, string lcStyle)
        {
            switch (format)
            {
                case "XML":
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"String\">{0}</Data></Cell>", System.Security.SecurityElement.Escape(data.Trim()));
                case "CSV":
                    return string.Format("{0}", data.Replace("\"", "\"\"\"").Replace("\n", "").Replace("\r", "")); ;
                default:
                    return data;
            }
        }
        private void BuildStringOfRow(StringBuilder strBuilder, List<String> lstFields, string strFormat, string lcStyle)
        {
            // Fields are joined with "|" and each row ends with a line break.
            strBuilder.AppendLine(string.Join("|", lstFields.ToArray()));
        }
        private static string NumberFormatField(string data, string format, string lcStyle)
        {
            return string.Format("{0}", data.Replace("\"", "\"\"\"").Replace("\n", "").Replace("\r", ""));
        }
        private void EnableDisable(bool p_Opt)
        {
            leFirm.IsEnabled = p_Opt;
            btnPath.IsEnabled = p_Opt;
            ctxtFilename.IsEnabled = p_Opt;
        }
        /// <summary>
        /// Sends the picked file to the upload handler and returns its name, or null when opening
        /// or starting the upload throws. That null is then shown as the file name.
        /// </summary>
        private string UploadFile(System.IO.FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {
                UploadProgressBar.Items.Clear();
                Stream objStream = null;
                prgBar.Visibility = Visibility.Visible;

                objStream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, objStream, null));
                // The handler address comes from the service address by replacing "/service1.svc".
                // A service URL without that segment is used unchanged.
                UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += UploadProgressBar_UploadError;
                // These handlers are added on every browse, so a second upload adds another
                // subscription. UploadedSuccessfully removes its own.
                UploadedSuccessfully += ImportPhysicalClient_UploadedSuccessfully;
                UploadProgressBar.TotalUploadCompleted += UploadProgressBar_TotalUploadCompleted;
                UploadProgressBar.FileUploadCompleted += UploadProgressBar_FileUploadCompleted;
                UploadProgressBar.TotalUploadCompleted += UploadProgressBar_TotalUploadCompleted;
                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }
            catch (Exception loError)
            {
                IsLoading = false;
                prgBar.Visibility = Visibility.Collapsed;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        private event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        private void ImportPhysicalClient_UploadedSuccessfully(object sender, UploadItemEventArgs e)
        {
            // The handler detaches first, so one raise of UploadedSuccessfully runs it only once.
            UploadedSuccessfully -= ImportPhysicalClient_UploadedSuccessfully;
            if (UploadVar.Items.Count > 0)
            {
                IsLoading = false;
                prgBar.Visibility = Visibility.Collapsed;
                btnBasic.EnableButton(ButtonType.Import, true);
            }
        }
        private void UploadProgressBar_UploadControlProgressChanged(object sender, UploadControlProgressChangedArgs e)
        {
            prgBar.Value = Convert.ToDouble(((UploadControl)sender).ItemInfo.Progress);
        }
        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            MessageHelper.Show(e.Message);
            prgBar.Visibility = Visibility.Collapsed;
        }
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            IsLoading = false;
            if (UploadedSuccessfully != null)
            {
                UploadedSuccessfully(sender, e);
            }
        }
        void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            if (UploadVar.Items.Count > 0)
            {
                IsLoading = false;
                // For these options, the Import button stays tied to the role result held in
                // lOptionEnable. For the other options it is enabled after every upload.
                btnBasic.EnableButton(ButtonType.Import, tcFormOption.Equals("brftmenu2171") || tcFormOption.Equals("brPersonalAd2077")
                    || tcFormOption.Equals("brHRTBlockDe2550") || tcFormOption.Equals("brHRTBlockDe2551") ? lOptionEnable : true);
            }

        }

        /// <summary>
        /// The six pipe-separated strings are read position by position by Generate. Each one must
        /// have the same number of entries as lcFieldName, for example 5 for web contact mapping.
        /// </summary>
        private void Gridcolumngenerator()
        {
            if (tcFormOption.Equals("brftmenu2171"))
            {
                lcFieldHeader = "User Id|Group Id|Email Id|Mobile No|Date Of Birth";
                lnColumnWidth = "120|150|100|300|100";
                lcDataType = "C|C|C|C|D";
                lcFieldName = "Clientcode|Groupcode|Email|Mobile|DDATEOFBIRTH";
                lcColumnVisible = "Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N";
            }
            else if (tcFormOption.Equals("brftmenu2172"))
            {
                lcFieldHeader = "Client Code|CTCL Branch|Token|Vendor|Application|Login Level|Transaction Level";
                lnColumnWidth = "90|100|50|90|90|90|130";
                lcDataType = "C|C|C|C|C|C|C";
                lcFieldName = "CLIENTCODE|CTCLBRANCHCODE|TOKEN|VENDOR|APPLICATION|LOGINLEVEL|TRANSACTIONLEVEL";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N";
            }
            else if (tcFormOption.Equals("brexrupee2831"))
            {
                lcFieldHeader = "Client Code|Client Name|Branch Code|Bank Code|Bank Name|Bank Acc. No.|IFSC Code";
                lnColumnWidth = "85|220|100|70|120|150|100";
                lcDataType = "C|C|C|C|C|C|C";
                lcFieldName = "OOWNCODE|CCLIENTNAME|BRCODE|BANKCODE|BANKNAME|BANKACCOUNTNUMBER|IFSCCODE";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N";
            }
            else if (tcFormOption.Equals("brftmenu2302"))
            {
                lcFieldHeader = "Client Code|Client Name|CTCL IP Address|CTCL Branch Code|ODIN Bank Code|Bank Name|City|Bank Acc. No.|Customer ID|Bank Acc.Type|Default|Product Code|Deletion flag";
                lnColumnWidth = "85|150|100|70|85|150|50|100|80|60|75|75|75";
                lcDataType = "C|C|C|C|C|C|C|C|C|N|N|C|N";
                lcFieldName = "OOWNCODE|CCLIENTNAME|CCTCLIPADDRESS|CTCLBRANCHCODE|CODINBANKCODE|BANKNAME|CITY|BANKACCOUNTNUMBER|CUSTOMERID|BANKACCOUNTTYPE|NDEFAULT|CPGPRODUCT|NPRESERVE";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (tcFormOption.Equals("brHRTBlockDe2550") || tcFormOption.Equals("brHRTBlockDe2551"))
            {
                lcFieldHeader = "Client Code|Remark|Reason";
                lnColumnWidth = "100|200|300";
                lcDataType = "C|C|C";
                lcFieldName = "oOwnCode|cResult|cReason";
                lcColumnVisible = "Y|Y|Y";
                lcColumnSummary = "N|N|N";
            }
            // When no option matches, the strings keep their initial empty values.
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcOdinContact, "", false, "", "");
        }
        #endregion

        #region IBaseControl Methods
        /// <summary>
        /// InitializeComponent must run before Actionfunction, because Actionfunction uses btnBasic
        /// and other XAML controls.
        /// </summary>
        void CallConstruct()
        {
            InitializeComponent();
            _CurrActionControl = btnBasic;
            Actionfunction();
        }
        /// <summary>
        /// Bank mapping and rupee seed options show only Export, and Export runs the same
        /// btnBasic_ImportClick flow. All other options use Import. Import starts disabled, except
        /// for 2FA, until an upload or the role check enables it.
        /// </summary>
        void Actionfunction()
        {
            ShortCutBind();
            if (tcFormOption.Equals("brHRTBlockDe2550") || tcFormOption.Equals("brHRTBlockDe2551")) btnBasic.SampleFileFunc = () => { return CommandSampleFile(); };
            if (tcFormOption.Equals("brftmenu2302") || tcFormOption.Equals("brexrupee2831"))
            {
                if (tcFormOption == "brftmenu2302") lgtimeselection.Visibility = Visibility.Visible;
                btnBasic.ShowImport = false;
                btnBasic.ShowExport = true;
                btnBasic.ExportFunc = () => { btnBasic_ImportClick(); return true; };
            }
            else
            {
                btnBasic.ImportFunc = () => { btnBasic_ImportClick(); return true; };
                if (tcFormOption == "brftmenu2172") grpFileUpload.Visibility = Visibility.Collapsed;
                else
                    btnBasic.EnableButton(ButtonType.Import, false);
            }
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }
        
        /// <summary>
        /// Sample files exist only for the two HRT options. For other options the call does nothing
        /// and still returns true.
        /// </summary>
        private bool CommandSampleFile()
        {
            string FormName = " ";
            string Extension = " ";
            if (tcFormOption.Equals("brHRTBlockDe2550") || tcFormOption.Equals("brHRTBlockDe2551"))
            {
                if (tcFormOption.Equals("brHRTBlockDe2550"))
                {
                    FormName = "Import-HRT-Block";
                    Extension = "Pipe Delimited";
                }
                else if (tcFormOption.Equals("brHRTBlockDe2551"))
                {
                    FormName = "Import-HRT-Response";
                    Extension = "Pipe Delimited";
                }
                mAddonProxy = ServiceFactory.CreateAddonServiceClient();
                // The control is passed as the user state of the async call.
                mAddonProxy.getSampleFilesAsync(FormName, Extension, this, null);
            }
            return true;
        }
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// STr4 holds the same role codes that CheckRole sends to GetRolesDetailsAsync for each
        /// option.
        /// </summary>
        void ShortCutBind()
        {
            var table = new List<tbllds>();
            if (tcFormOption.Equals("brftmenu2302") || tcFormOption.Equals("brexrupee2831"))
                table.Add(new tbllds
                {
                    STr1 = "Export",
                    STr2 = "Alt + I",
                    STr3 = "Export Data",
                    STr4 = ""
                });
            else if (tcFormOption.Equals("brPersonalAd2077"))
                table.Add(new tbllds
                {
                    STr1 = "Import",
                    STr2 = "Alt + E",
                    STr3 = "Import Data",
                    STr4 = "IMPORTPHYSICALCLIENT"
                });
            else if (tcFormOption.Equals("brHRTBlockDe2550") || tcFormOption.Equals("brHRTBlockDe2551"))
                table.Add(new tbllds
                {
                    STr1 = "Import",
                    STr2 = "Alt + E",
                    STr3 = "Import Data",
                    STr4 = "HRTBLOCKIMPORT"
                });
            else if (tcFormOption.Equals("brftmenu2171"))
                table.Add(new tbllds
                {
                    STr1 = "Import",
                    STr2 = "Alt + E",
                    STr3 = "Import Data",
                    STr4 = "IMPODINWEBCONTACT"
                });
            else if (tcFormOption.Equals("brftmenu2172"))
                table.Add(new tbllds
                {
                    STr1 = "Import",
                    STr2 = "Alt + E",
                    STr3 = "Import Data",
                    STr4 = "IMPORTODIN2FA"
                });
            else
                table.Add(new tbllds
                {
                    STr1 = "Import",
                    STr2 = "Alt + E",
                    STr3 = "Import Data",
                    STr4 = ""
                });
            ShortcutKeyInfo.FillGrid(table, false);
        }
        void PageLoad()
        {

            // CheckRole is started before any layout changes. Its answer can arrive later and then
            // enable or disable Import.
            if (tcFormOption.Equals("brHRTBlockDe2550") || tcFormOption.Equals("brHRTBlockDe2551")) btnBasic.ShowSampleFile = true;
            listFirm = new List<GetFirmMaster>();
            CheckRole();
            // Round-tripping through an en-GB string gives today's date at midnight.
            dtxtStartDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtxtEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            nchkEntDate.EditValueChanged += nchkEntDate_EditValueChanged;
            if (tcFormOption.Equals("brftmenu2171") || tcFormOption.Equals("brftmenu2172") || tcFormOption.Equals("brftmenu2302") || tcFormOption.Equals("brexrupee2831"))
            {
                // Mobile and email inputs are hidden for bank mapping. The flipper is shown only
                // for bank mapping.
                layBank.Visibility = tcFormOption == "brftmenu2302" ? Visibility.Collapsed : Visibility.Visible;
                lytFlip.Visibility = tcFormOption != "brftmenu2302" ? Visibility.Collapsed : Visibility.Visible;
                if (tcFormOption.Equals("brftmenu2302"))
                {
                    lblFirmdet.Width = 200;
                    lytIncDormAc.Width = 150;
                    lytIncDormAc.Visibility = Visibility.Visible;
                }
                if( tcFormOption.Equals("brexrupee2831"))
                {
                    lblFirmdet.Width = 200;
                    lytIncDormAc.Width = 150;
                    lytIncDormAc.Visibility = Visibility.Visible;
                    grpFileUpload.Visibility = Visibility.Collapsed;
                    layBank.Visibility = Visibility.Collapsed;
                    lblFirmdet.VerticalAlignment = VerticalAlignment.Center;
                    lytIncDormAc.VerticalAlignment = VerticalAlignment.Center;
                    // Report code for the rupee seed grid layout. Its meaning lies outside this
                    // screen.
                    gvOdinContact.ReportCode = "1017";
                }
                leFirm.IsReadOnly = false;
                // The firm list is requested before the grid columns are generated. The grid is
                // filled only by later service results.
                Filldetails();
                Gridcolumngenerator();
                gcOdinContact.Visibility = Visibility.Visible;
                if (tcFormOption.Equals("brftmenu2171"))
                {
                    lytDOB.Visibility = layDate.Visibility = Visibility.Visible;
                    dtxtDOB.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lblFirmdet.Width = 210;
                    lyVendNo.Visibility = lyLogin.Visibility = Visibility.Collapsed;
                }
                if (tcFormOption.Equals("brftmenu2172"))
                {
                    layBank.Orientation = Orientation.Horizontal;
                    layDate.Visibility = Visibility.Visible;
                    layDate.Margin = new Thickness(0,-10,0,0);
                    lblFirmdet.Width = 200;
                }
                // Focus is queued on the dispatcher so it is set after the layout is applied
                // during construction.
                base.Dispatcher.BeginInvoke(() =>
                {
                    leFirm.Focus();
                });
            }
            else if (tcFormOption.Equals("brHRTBlockDe2550") || tcFormOption.Equals("brHRTBlockDe2551"))
            {
                layBank.Visibility = Visibility.Collapsed;
                lytFlip.Visibility = Visibility.Collapsed;
                lblFirmdet.Visibility = leFirm.Visibility = Visibility.Collapsed;
                Gridcolumngenerator();
                gcOdinContact.Visibility = Visibility.Visible;
            }
            else
            {
                // Physical-client marking runs against CurrentCompany.Firmnumber, so the firm
                // picker is read-only and hidden here.
                leFirm.IsReadOnly = true;
                lblFirmdet.Visibility = Visibility.Collapsed;
                gcOdinContact.Visibility = Visibility.Collapsed;
            }
        }

        private void nchkEntDate_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            dtxtStartDate.IsEnabled = dtxtEndDate.IsEnabled = !(nchkEntDate.IsChecked.Value);
        }
        /// <summary>
        /// Only the upload-style options check rights. Bank mapping and rupee seed exports never
        /// call GetRolesDetails.
        /// </summary>
        private void CheckRole()
        {
            if (tcFormOption.Equals("brPersonalAd2077") || tcFormOption.Equals("brHRTBlockDe2550")
                || tcFormOption.Equals("brHRTBlockDe2551") || tcFormOption.Equals("brftmenu2171")
                || tcFormOption.Equals("brftmenu2172"))
            {
                // The client may already exist if CheckRole runs after a call has started. It is
                // reused so the handler is attached to the same instance.
                if (loWebSrv == null) loWebSrv = ServiceFactory.CreateImportClient();
                loWebSrv.GetRolesDetailsCompleted += loWebSrv_GetRolesDetailsCompleted;
                if (tcFormOption.Equals("brHRTBlockDe2550") || tcFormOption.Equals("brHRTBlockDe2551")) loWebSrv.GetRolesDetailsAsync("HRTBLOCKIMPORT", "", "", null);
                else if (tcFormOption.Equals("brftmenu2171")) loWebSrv.GetRolesDetailsAsync("IMPODINWEBCONTACT", "", "", null);
                else if (tcFormOption.Equals("brftmenu2172")) loWebSrv.GetRolesDetailsAsync("IMPORTODIN2FA", "", "", null);
                else loWebSrv.GetRolesDetailsAsync("IMPORTPHYSICALCLIENT", "", "", null);
            }
        }
        #endregion

        #region Webmethod events
        private void loWebSrv_UpdateClientMasterCompleted(object sender, UpdateClientMasterCompletedEventArgs e)
        {
            // Buttons and loading state are reset before the result is read, so they are restored
            // even when the result cannot be unpacked.
            btnBasic.EnableButton(ButtonType.Import, true);
            btnPath.IsEnabled = true;
            IsLoading = false;
            try
            {
                strStatus = string.Empty;
                tcOption = string.Empty;
                if (tcFormOption.Equals("brHRTBlockDe2550")) tcOption = "HRT Block : " + lcVarFile;
                else tcOption = "HRT Response : " + lcVarFile;

                lstClientUpdationResult = new List<ClientUpdationResultSC>();
                // DeCompressor.Execute unpacks the compressed result into the list. A false
                // return, or a service error, takes the else branch.
                if (e.Error == null && DeCompressor.Execute<List<ClientUpdationResultSC>>(e.Result, out lstClientUpdationResult, true, "", ""))
                {
                    if (lstClientUpdationResult.Count > 0)
                    {
                        gcOdinContact.ItemsSource = lstClientUpdationResult;
                        MessageHelper.Show(tcOption + " file Imported Successfully");
                    }
                    else
                        MessageHelper.Show("No Record for " + tcOption + " Import");
                }
                else
                {
                    MessageHelper.Show(e.Error.Message);
                }
            }
            catch (Exception loError)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void loWebSrv_BankmappingCompleted(object sender, BankmappingCompletedEventArgs e)
        {
            try
            {
                // The timer is stopped and the handler detached first. Because ImportClick adds
                // this handler again on each run, detaching here keeps one result per call.
                lcFliper.StopTimer();
                loWebSrv.BankmappingCompleted -= loWebSrv_BankmappingCompleted;
                IsLoading = false;
                EnableDisable(true);
                result = null;
                mContainer = new List<ListContainer>();
                if (e.Error == null)
                {
                    result = e.Result;
                }
                // result[0] carries the zip name and bytes, and result[1] carries the packed
                // container list. On a service error, result stays null.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(result[1], out mContainer, true, "", ""))
                {
                    // When the zip name contains "No Data Found", the save prompt is skipped, but
                    // the grid below is still filled from the container.
                    if(!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                    { 
                    ErrorWindow.Result loRes = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                    if (loRes == ErrorWindow.Result.Yes)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.zip";
                        // FilterIndex 1 selects the first filter pair of this string.
                        objSFD.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                        objSFD.DefaultFileName = e.Result[0].ZipName;
                        objSFD.FilterIndex = 1;
                        if (objSFD.ShowDialog() == true)
                        {
                            System.IO.BinaryWriter loBWriter = new System.IO.BinaryWriter(objSFD.OpenFile());
                            loBWriter.Write(e.Result[0].ZipStream);
                            loBWriter.Close();
                            ErrorWindow.Result loRes1 = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OkOpen);
                            if (loRes1 == ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                }
                    // The first container holds the bank mapping rows shown in the grid.
                    _BankMap = DeCompressor.Execute<List<ModBankMapDetail>>(mContainer[0].ListItem);
                    gcOdinContact.ItemsSource = _BankMap;
                }
            }
            catch (Exception loError)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void loWebSrv_getOdin2faexportCompleted(object sender, getOdin2faexportCompletedEventArgs e)
        {
            // The handler detaches first, so the next export does not call it twice.
            loWebSrv.getOdin2faexportCompleted -= loWebSrv_getOdin2faexportCompleted;
            IsLoading = false;
            EnableDisable(true);
            btnBasic.EnableButton(ButtonType.Import, true);
            try
            {
                mContainer = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true, "", ""))
                {
                    // Container 0 holds the grid rows. Container 1 holds the CSV bytes, which are
                    // written to disk without changes.
                    gcOdinContact.ItemsSource = DeCompressor.Execute<List<ODIN2FAupload>>(mContainer[0].ListItem);
                    Byte[] loData = mContainer[1].ListItem;
                    ErrorWindow.Result loRes = MessageHelper.Show("Do you want to Export the Details? ", "", MsgBoxBtnType.YesNo);
                    if (loRes == ErrorWindow.Result.Yes)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.csv";
                        objSFD.Filter = "All files (*.csv)|*.csv";
                        string lcFolder = "ODIN2FAUploadfile.csv";
                        objSFD.DefaultFileName = lcFolder;
                        if (objSFD.ShowDialog() == true)
                        {
                            System.IO.BinaryWriter loBWriter = new System.IO.BinaryWriter(objSFD.OpenFile());
                            loBWriter.Write(loData);
                            loBWriter.Close();
                            ErrorWindow.Result loRes1 = MessageHelper.Show("Csv file Downloaded Successfully", "Download Completed", MsgBoxBtnType.OkOpen);
                            if (loRes1 == ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                }
            }
            catch (Exception loError)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void loWebSrv_ODINfirmlistCompleted(object sender, ODINfirmlistCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // The firm list is loaded once per page load, so the handler is removed after the
                // first answer.
                loWebSrv.ODINfirmlistCompleted -= loWebSrv_ODINfirmlistCompleted;
                listFirm = new List<GetFirmMaster>();
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<GetFirmMaster>>(e.Result, out listFirm, true, "", ""))
                {
                    if (listFirm.Count > 0)
                    {
                        foreach (GetFirmMaster objFirm in listFirm)
                        {
                            // The logged-in company's firm is pre-ticked, which matches the
                            // "Default Firm must be Selected" rule for 2FA.
                            if (objFirm.CUSERFIRMCODE == CurrentCompany.Firmnumber)
                            {
                                objFirm.NSelect = true;
                            }
                        }
                        leFirm.ItemsSource = listFirm;
                        // Sets the lookup text and tcFirmnumber from the pre-ticked firms without
                        // waiting for the popup to close.
                        SetSelectedFirm();
                    }
                }
            }
            catch (Exception loError)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void loWebSrv_ODINWebMappingCompleted(object sender, ODINWebMappingCompletedEventArgs e)
        {
            loWebSrv.ODINWebMappingCompleted -= loWebSrv_ODINWebMappingCompleted;
            mContainer = new List<ListContainer>();
            mMatchedList = new List<ODINWebContact>();
            ODINlistbyquery = new List<ODINWebContact>();
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true, "", ""))
                {
                    // Container 0 holds the web contact rows. An empty list or a declined export
                    // re-enables the controls here, while an accepted export leaves that to ExporttoCSV.
                    ODINlistbyquery = DeCompressor.Execute<List<ODINWebContact>>(mContainer[0].ListItem);
                    if (ODINlistbyquery.Count > 0)
                    {
                        gcOdinContact.ItemsSource = ODINlistbyquery;
                        ErrorWindow.Result loRes = MessageHelper.Show("Do you want to Export the Details? ", "", MsgBoxBtnType.YesNo);
                        if (loRes == ErrorWindow.Result.Yes)
                            ExporttoCSV(ODINlistbyquery);
                        else
                            btnBasic.EnableButton(ButtonType.Import, true);
                    }
                    else
                    {
                        MessageHelper.Show("No Details are exist");
                        IsLoading = false;
                        EnableDisable(true);
                        btnBasic.EnableButton(ButtonType.Import, true);
                    }
                }
            }
            catch (Exception loError)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
                btnBasic.EnableButton(ButtonType.Import, true);
            }
        }
        private void loWebSrv_ImportPhysicalClientCompleted(object sender, ImportPhysicalClientCompletedEventArgs e)
        {
            try
            {
                loWebSrv.ImportPhysicalClientCompleted -= loWebSrv_ImportPhysicalClientCompleted;
                btnBasic.EnableButton(ButtonType.Import, true);
                EnableDisable(true);
                // ErrorHandle returns true when the call had no error. Only then is success
                // shown.
                if (DeCompressor.ErrorHandle(e.Error, "") == true)
                {
                    MessageHelper.Show("Physical Clients Uploaded Successfully", "Import", "Successful");
                }
                IsLoading = false;
            }
            catch (Exception loError)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
            }
        }
        void loWebSrv_GetRolesDetailsCompleted(object sender, FenraTo.ImportProxy.GetRolesDetailsCompletedEventArgs e)
        {
            loWebSrv.GetRolesDetailsCompleted -= loWebSrv_GetRolesDetailsCompleted;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // The first result item is read as a boolean right. It is kept in lOptionEnable so
                // later upload completions do not override the role.
                lOptionEnable = Convert.ToBoolean(e.Result[0]);
                btnBasic.EnableButton(ButtonType.Import, Convert.ToBoolean(e.Result[0]));
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
            }
        }
        #endregion

        #region Global Methods
        public string GetTitle()
        {
            if (tcFormOption.Equals("brftmenu2171")) return "ODIN Web Contact Mapping";
            else if (tcFormOption.Equals("brftmenu2172")) return "ODIN 2FA Upload";
            else if (tcFormOption.Equals("brftmenu2302")) return "ODIN Bank Mapping Export";
            else if (tcFormOption.Equals("brexrupee2831")) return "Rupee Seed Bank Mapping";
            else if (tcFormOption.Equals("brHRTBlockDe2550")) return "HRT Block Import";
            else if (tcFormOption.Equals("brHRTBlockDe2551")) return "Import HRT Response";
            else return "Updating Physical Marking";
        }
        public Control DefaultFocusableControl
        {
            get
            {
                if (tcFormOption.Equals("brftmenu2171") || tcFormOption.Equals("brftmenu2172") || tcFormOption.Equals("brftmenu2302") || tcFormOption.Equals("brexrupee2831")) return leFirm;
                else
                    return btnPath;
            }
        }

        /// <summary>
        /// Aborts any pending service call and detaches every completed handler before the
        /// references are dropped, so no callback reaches controls that have been set to null.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                // Abort is called before the handlers are detached, so a call that is still
                // running cannot complete into this control.
                loWebSrv.Abort();
                loWebSrv.UpdateClientMasterCompleted -= loWebSrv_UpdateClientMasterCompleted;
                loWebSrv.BankmappingCompleted -= loWebSrv_BankmappingCompleted;
                loWebSrv.getOdin2faexportCompleted -= loWebSrv_getOdin2faexportCompleted;
                loWebSrv.ImportPhysicalClientCompleted -= loWebSrv_ImportPhysicalClientCompleted;
                loWebSrv.ODINWebMappingCompleted -= loWebSrv_ODINWebMappingCompleted;
                loWebSrv.ODINfirmlistCompleted -= loWebSrv_ODINfirmlistCompleted;
                loWebSrv.GetRolesDetailsCompleted -= loWebSrv_GetRolesDetailsCompleted;
                loWebSrv = null;
            }

            layoutItems.KeyUp -= LayoutRoot_KeyUp;
            leFirm.PopupClosed -= leFirm_PopupClosed;
            nchkEntDate.EditValueChanged -= nchkEntDate_EditValueChanged;
            if (listFirm != null)
                listFirm.Clear();
            listFirm = null;

            if (ODINlistbyquery != null)
                ODINlistbyquery.Clear();
            ODINlistbyquery = null;

            if (_temp != null)
                _temp.Clear();
            _temp = null;

            if (lstFields != null)
                lstFields.Clear();
            lstFields = null;

            if (lstClientUpdationResult != null)
                lstClientUpdationResult.Clear();
            lstClientUpdationResult = null;

            if (result != null)
                result.Clear();
            result = null;

            if (mContainer != null)
                mContainer.Clear();
            mContainer = null;

            if (_BankMap != null)
                _BankMap.Clear();
            _BankMap = null;

            if (mMatchedList != null)
                mMatchedList.Clear();
            mMatchedList = null;

            leFirm.ItemsSource = null;
            gcOdinContact.ItemsSource = null;

            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            selectedFirm = null;
            strFormat = null;
            lcFullPath = null;
            strStatus = null;
            tcOption = null;


            grdColumnGenerate = null;
            UploadVar = null;
            UploadedSuccessfully = null;
            layoutItems = null;
            lyoutTop = null;
            lblFirmdet = null;
            leFirm = null;
            grpFileUpload = null;
            ctxtFilename = null;
            btnPath = null;
            layBank = null;
            txtMobileNo = null;
            txtEmailId = null;
            nchkEntDate = null;
            dtxtStartDate = dtxtEndDate = null;
            nspnVendNo = nspnLoglvl = null;
            layDate = null;
            btnBasic = null;
            lytFlip = null;
            lcFliper = null;
            gcOdinContact = null;
            gvOdinContact = null;
            dtxtDOB = null;
            // Label and Content are cleared before the layout items are released, so the hosted
            // editors are detached from them.
            lyLogin.Label = null;
            lyLogin.Content = null;
            lyLogin = null;
            lytDOB.Label = null;
            lytDOB.Content = null;
            lytDOB = null;
            lytIncDormAc.Label = null;
            lytIncDormAc.Content = null;
            lytIncDormAc = null;
            lytProgressBar.Label = null;
            lytProgressBar.Content = null;
            lytProgressBar = null;
            lyVendNo.Label = null;
            lyVendNo.Content = null;
            lyVendNo = null;
            nchkIncDorAc = null;
            prgBar = null;
            // Resetting the option means any later check on this instance falls through to the
            // physical-client branches.
            tcFirmnumber = string.Empty;
            tcFormOption = string.Empty;
        }
        #endregion
    }
}
