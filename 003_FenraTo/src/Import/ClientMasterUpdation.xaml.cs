/*
 * Runs a screen for bulk updates of client master data. A grid lists a fixed set of update kinds,
 * and the user picks a file for each row. The file's lines are counted and the file is sent
 * through an upload control, and Save then passes every loaded row to the import service. Each
 * service reply carries the row's update kind, which the reply handler uses to find its row, fill
 * in the success count, percent and status, and add a tab with a grid of result rows. Those grids
 * and their sheet names are collected so Export to Excel can write them into one workbook. A role
 * check run at construction enables or disables the grids and toolbar actions.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using TalteTra;
using Model;
using DevExpress.Xpf.Controls;
using System.IO;
using DevExpress.Data;
using AppControls;
using System.Text.RegularExpressions;
using DevExpress.Xpf.Docking;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.ImportProxy;
using Microsoft.Win32;
using DevExpress.Xpf.Editors;
using System.Timers;
using FenraTo.SystemSupportProxy;
using FenraTo.DayToDayProxy;

namespace FenraTo.Import
{
    /// <summary>
    /// Interaction logic for ClientMasterUpdation.xaml
    /// </summary>
    public partial class ClientMasterUpdation : BaseControl, IBaseControl
    {
        #region Global Variable

        /// <summary>
        /// Import service client for the latest Save request; SaveClick replaces it once per row it
        /// sends, so after a multi-row Save it refers only to the last one created.
        /// </summary>
        ImportProxy.ImportServiceClient loWebSrv = null;
        /// <summary>
        /// Role key sent to the role check and attached to the Save shortcut entry; Dispose blanks
        /// it.
        /// </summary>
        string strRoleName = "INTTRADINGCLIMPORT";
        StreamReader sr = null;
        /// <summary>
        /// Column builder shared by GridColumnGenerator; each call replaces it with a new instance.
        /// </summary>
        SearchBox grdColumnGenerate = null;

        string strReportHeader = string.Empty;
        /// <summary>
        /// Pipe-separated column specs filled by GridColumnGenerator; all six strings must hold the
        /// same number of fields, four here, one per column.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string UploadedStatus = string.Empty;
        string strStatus = string.Empty;
        /// <summary>
        /// Name of the .txt file picked up in the CKYC document folder; its line count is the one
        /// shown as the row's total.
        /// </summary>
        string cDocFile = string.Empty;
        /// <summary>
        /// Semicolon-joined list of every file uploaded from the CKYC document folder; SaveClick
        /// sends this list in place of the grid's file name for that row.
        /// </summary>
        string cDocumentFile = string.Empty;
        /// <summary>
        /// Typed view of the grid's ItemsSource; the getter yields null if the grid is bound to
        /// anything other than a List of this type.
        /// </summary>
        public List<ClientUpdationRequestSC> ClientUpdationRequest
        {
            get
            {
                return grdClientUpdation.ItemsSource as List<ClientUpdationRequestSC>;
            }
            set
            {
                grdClientUpdation.ItemsSource = value;
            }
        }
        DayToDayServiceClient locontract = null;
        Microsoft.Win32.OpenFileDialog objOFD = null;
        UploadControl UploadVar1 = null;
        TabItem tbiNewTab = null;
        GridControl grdNewGrid = null;
        EvraNex tvNewView = null;
        /// <summary>
        /// Result grids built by the reply handler, in arrival order, with lstSheetNames holding
        /// one matching sheet name each; both are recreated on every Save.
        /// </summary>
        List<GridControl> lstGrdAutoResponse = null;
        List<string> lstSheetNames = null;
        List<tbllds> lstShortcutInfo = null;
        List<ClientUpdationResultSC> lstClientUpdationResult = null;
        /// <summary>
        /// Filled from the system-support reply started in PageLoad; until that reply arrives it
        /// stays null.
        /// </summary>
        List<SampleFiles> loSampleFiles = null;
        SystemSupportServiceClient mClient = null;
        #endregion

        /// <summary>
        /// PageLoad must run first so the grid has rows and columns before the toolbar delegates,
        /// shortcuts and role check are wired up.
        /// </summary>
        public ClientMasterUpdation()
        {
            InitializeComponent();
            PageLoad();
            _CurrActionControl = navCrud;
            ButtonFuncCall();
            ShortCutBind();
            CheckRole();
        }

        #region User Defined Function
        private void PageLoad()
        {
            // Assigning the property sets the grid's ItemsSource, so the Add calls below go
            // straight into the bound list.
            ClientUpdationRequest = new List<ClientUpdationRequestSC>();
            // The update kinds must stay unique: every later row lookup uses FirstOrDefault on
            // cBulkUpdationOption, and the reply handler finds its row by that text alone.
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Address Details", cSampleFile = "CMAddressDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Telephone Details", cSampleFile = "CMTelephoneDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Default DP ID", cSampleFile = "CMDefaultDPID", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "AML Details", cSampleFile = "CMAMLDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "User-Defined Details", cSampleFile = "CMUserDefinedDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "NBFC Details", cSampleFile = "CMNBFCDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Name Details", cSampleFile = "CMNameDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Email Details", cSampleFile = "CMEmailDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "PAN Details", cSampleFile = "CMPANDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Beneficiary Charges", cSampleFile = "CMBeneficiaryChgs", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Client Group Details", cSampleFile = "CMGroupDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Contract Details", cSampleFile = "CMContractDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Bank Details", cSampleFile = "CMBankDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Segment Details", cSampleFile = "CMSegmentDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Reference Details", cSampleFile = "CMReferenceDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Interest Information", cSampleFile = "CMInterestDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "HRT Client", cSampleFile = "CMHRTDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Commodity Information", cSampleFile = "CMCommodityInformation", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Client CKYC Details", cSampleFile = "CMCKYCDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Client CKYC Document Details", cSampleFile = "CMCKYCDocDetails", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Client Segmentwise PAN Status - BSE", cSampleFile = "CLIENTSEGMENTWISEPANSTATUSBSE", cInternalFileFormat = "Pipe Delimited", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Client Segmentwise PAN Status - NSE", cSampleFile = "CLIENTSEGMENTWISEPANSTATUSNSE", cInternalFileFormat = "Pipe Delimited", });
            // The last two kinds are marked as comma-separated CSV, and
            // btnFileName_DefaultButtonClick refuses non-CSV files for them.
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Client Nominee Detail Import", cSampleFile = "CLIENTNOMINEEDETAILSIMPORT", cInternalFileFormat = "Csv Comma Seperated", });
            ClientUpdationRequest.Add(new ClientUpdationRequestSC() { cBulkUpdationOption = "Client Bulk Income Update", cSampleFile = "CLIENTBULKINCOMEUPDATE", cInternalFileFormat = "Csv Comma Seperated", });
            grdClientUpdation.DataContext = ClientUpdationRequest;

            // dgAutoResponse gets the same four result columns that each per-reply grid gets
            // later.
            this.GridColumnGenerator(dgAutoResponse);
            // Only the sample file column is switched to editable here; other columns keep
            // whatever the markup sets.
            grdClientUpdation.Columns["cSampleFile"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getImportExchangeTransdateCompleted += new EventHandler<getImportExchangeTransdateCompletedEventArgs>(mClient_getImportExchangeTransdateCompleted);
            // Fires and forgets; the reply lands in mClient_getImportExchangeTransdateCompleted,
            // which fills loSampleFiles. The string argument is passed as given.
            mClient.getImportExchangeTransdateAsync(System.DateTime.Now, "brImportUtil1690|CSV Comma Seperated", null);
        }

        void mClient_getImportExchangeTransdateCompleted(object sender, getImportExchangeTransdateCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> lstClient = new List<ListContainer>();
            // The handler detaches itself, so it runs once per PageLoad.
            mClient.getImportExchangeTransdateCompleted -= new EventHandler<getImportExchangeTransdateCompletedEventArgs>(mClient_getImportExchangeTransdateCompleted);
            // Both checks must pass: ErrorHandle for the transport error, then Execute to unpack
            // the compressed result into lstClient; only the first container's ListItem is
            // unpacked into sample-file entries.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstClient))
            {
                loSampleFiles = DeCompressor.Execute<List<SampleFiles>>(lstClient[0].ListItem);
            }
            lstClient = null;
        }

        private void vwClTrnUpload_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column == null)
                return;
            ExchSpanMarginSC loSpanTradeUploadSC = e.Row as ExchSpanMarginSC;

            if (loSpanTradeUploadSC == null)
                return;
            // Only a row whose Nselect flag is set triggers FindSampleFiles; any other row passed
            // to the handler is ignored.
            if (loSpanTradeUploadSC.Nselect)
            {
                FindSampleFiles();
            }
            loSpanTradeUploadSC = null;
        }

        private void FindSampleFiles()
        {
            ClientUpdationRequestSC loClientUpdation = grdClientUpdation.SelectedItem as ClientUpdationRequestSC;
            if (loClientUpdation == null)
                return;
            // Clears the flag on the grid's selected request row before it is set again below.
            loClientUpdation.IsFileExists = false;
            SampleFiles loInfo = new SampleFiles();
            if (loInfo != null)
                loClientUpdation.IsFileExists = true;
        }
        #endregion

        #region Buttonfunc
        private void ButtonFuncCall()
        {
            // Each delegate runs its action and returns true whatever happens inside it; SaveClick
            // catches its own exceptions and logs them.
            navCrud.SaveFunc = () =>
            {
                SaveClick();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            navCrud.ExportToExcelFunc = () =>
            {
                ExportToExcelClick();
                return true;
            };
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // Each entry gives the label, key, description and, for Save only, the role the action
            // belongs to.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = strRoleName });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        private void SaveClick()
        {
            try
            {
                //This is for if we are rising save functionality again and agin it will again need to execute.
                TabItem[] arrTabItems = new TabItem[tbAutoUploadResponse.Items.Count];
                tbAutoUploadResponse.Items.CopyTo(arrTabItems, 0);
                foreach (TabItem tbiTabItem in arrTabItems)
                {
                    // Only the default tab named tbiAddressDetails survives; it is shown again and
                    // selected so the result area starts empty for this Save.
                    if (tbiTabItem.Name != "tbiAddressDetails")
                    {
                        tbAutoUploadResponse.Items.Remove(tbiTabItem);
                    }
                }
                tbiAddressDetails.Visibility = Visibility.Visible;
                tbAutoUploadResponse.SelectedIndex = 0;

                // New lists on every Save, so Export to Excel only sees grids from the current
                // run.
                lstGrdAutoResponse = new List<GridControl>();
                lstSheetNames = new List<string>();

                int intIndex;

                //- Reset All Values
                foreach (var ClientUpdationReq in ClientUpdationRequest)
                {
                    intIndex = grdClientUpdation.GetRowHandleByListIndex(ClientUpdationRequest.IndexOf(ClientUpdationRequest.FirstOrDefault(x => x.cBulkUpdationOption == ClientUpdationReq.cBulkUpdationOption)));
                    // A row that already has a status was handled in an earlier Save. Its file
                    // name and counts are cleared, so the send loop below skips it until the user
                    // picks a file again.
                    if (ClientUpdationReq.cStatus != string.Empty)
                    {
                        grdClientUpdation.SetCellValue(intIndex, "cFileName", string.Empty);
                        grdClientUpdation.SetCellValue(intIndex, "cTotalRecords", 0);
                        grdClientUpdation.SetCellValue(intIndex, "cSuccessRecords", 0);
                        grdClientUpdation.SetCellValue(intIndex, "cSuccessPercent", 0);
                        grdClientUpdation.SetCellValue(intIndex, "cStatus", string.Empty);
                    }
                }
                string strFilePath = string.Empty;
                // Reads the last dialog's file; if no file was picked yet objOFD is null, and the
                // exception drops into the catch, which logs it and clears the busy flag.
                strFilePath = new FileInfo(objOFD.FileName).DirectoryName.ToString();
                foreach (var ClientUpdationReq in ClientUpdationRequest)
                {
                    //--uploading bulk updation file
                    if (ClientUpdationReq.cFileName != null && ClientUpdationReq.cFileName != string.Empty && ClientUpdationReq.cTotalRecords != 0)
                    {
                        intIndex = grdClientUpdation.GetRowHandleByListIndex(ClientUpdationRequest.IndexOf(ClientUpdationRequest.FirstOrDefault(x => x.cBulkUpdationOption == ClientUpdationReq.cBulkUpdationOption)));
                        grdClientUpdation.SetCellValue(intIndex, "cStatus", "In Process");
                        if (ClientUpdationReq.cBulkUpdationOption == "Client CKYC Document Details")
                            ClientUpdationReq.cFileName = cDocumentFile;

                        // A fresh client per row, each with its own handler subscription; several
                        // requests can be in flight at once and finish in any order.
                        loWebSrv = ServiceFactory.CreateImportClient();
                        IsLoading = true;
                        loWebSrv.UpdateClientMasterCompleted += new EventHandler<UpdateClientMasterCompletedEventArgs>(loWebSrv_UpdateClientMasterCompleted);
                        // The update kind is passed both as the request argument and as UserState;
                        // the reply handler reads UserState to find the row it belongs to.
                        loWebSrv.UpdateClientMasterAsync(ClientUpdationReq.cFileName, ClientUpdationReq.cBulkUpdationOption, ClientUpdationReq.cBulkUpdationOption);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ExportToExcelClick()
        {
            // Nothing is exported until at least one reply has added a result grid.
            if (lstGrdAutoResponse != null && lstGrdAutoResponse.Count > 0)
            {
                strReportHeader = string.Format("Client Master Updation Details for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                // One sheet per result grid, named from lstSheetNames in the same order.
                TalteTra.ExportToExcel.ExportDataGrids(lstGrdAutoResponse, "ClientMasterUpdation", lstSheetNames, strReportHeader, CurrentCompany.Telnofen, "cClientName", "Cyan", AppResources.XLVersion);

            }
        }

        /// <summary>
        /// Counts the file's lines into intRecordCount, then queues the same stream for upload and
        /// starts it. It returns only the file's name, without its folder, which is what the server
        /// side is given later.
        /// </summary>
        private string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, out int intRecordCount)
        {
            UploadProgressBar.Items.Clear();

            Stream fileStream = null;

            fileStream = vFileInfo.OpenRead();
            //-- to get tot records
            sr = new StreamReader(fileStream, false);
            intRecordCount = 0;
            // The count includes every line, header included. For a CSV with a header and 50 data
            // lines this gives 51, and callers that know a header is present subtract one.
            while (sr.ReadLine() != null)
            {
                intRecordCount = intRecordCount + 1;
            }
            // Rewinds the stream after the counting pass so the upload starts from the first byte.
            fileStream.Position = 0;
            UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, fileStream));

            // The upload handler address is built from the app's service address by swapping the
            // "/service1.svc" part for "/UploadHandler.ashx" and keeping everything else.
            UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/UploadHandler.ashx"));
            UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
            UploadProgressBar.Visibility = Visibility.Visible;
            UploadProgressBar.StartUpload();
            IsLoading = true;

            // Completion only clears the busy flag; the caller has already stored the returned
            // name and count before the upload finishes.
            UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_TotalUploadCompleted);

            return Path.GetFileName(vFileInfo.Name);
        }

        private void GridColumnGenerator(GridControl grdAutoResponse)
        {
            grdColumnGenerate = new SearchBox();
            lcFieldHeader = "Client Code|Client Name|Result|Reason";
            lcColumnWidth = "100|250|100|400";
            lcDataType = "C|C|C|C";
            lcFieldName = "oOwnCode|cClientName|cResult|cReason";
            lcColumnVisible = "Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N";
            // Generate takes the specs in the order header, field, visible, width, type, summary;
            // the grid argument receives the columns.
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdAutoResponse, "", false);
        }

        public void CheckRole()
        {
            // The check is skipped for this one user id, so for it the grids and buttons keep
            // their default enabled state.
            if (CurrentUser.Userid != "LDBO")
            {
                locontract = ServiceFactory.CreateDayToDayClient();
                locontract.RoleCheckCompleted += new EventHandler<RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
                locontract.RoleCheckAsync(strRoleName, strRoleName);
            }
        }

        /// <summary>
        /// Only the Info and Excel buttons are switched; Save is left as it is.
        /// </summary>
        private void EnableDisableCrudActions(bool optVal)
        {
            navCrud.EnableButton(ButtonType.Info, optVal);
            navCrud.EnableButton(ButtonType.XL, optVal);
        }
        private void EnableDisableControls(bool optVal)
        {
            grdClientUpdation.IsEnabled = optVal;
            dgAutoResponse.IsEnabled = optVal;
        }
        #endregion

        #region Control Function
        private void btnFileName_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            ClientUpdationRequestSC loClientUpdation = grdClientUpdation.SelectedItem as ClientUpdationRequestSC;
            if (loClientUpdation == null)
                return;

            // A new dialog and upload control each time; SaveClick reads objOFD afterwards to
            // reach the last chosen file.
            objOFD = new Microsoft.Win32.OpenFileDialog();
            UploadVar1 = new UploadControl();
            objOFD.Multiselect = false;
            UploadedStatus = string.Empty;
            objOFD.Filter = "(*.*)|*.*";
            int iTotalRecords = 0;
            int iRecords = 0;
            if (objOFD.ShowDialog() == true)
            {
                IsLoading = true;
                string strFilePath = string.Empty;
                strFilePath = new FileInfo(objOFD.FileName).DirectoryName.ToString();
                // Nominee import needs ".csv" somewhere in the path. The count is cut by one for
                // the header, so a file with a header and 10 rows shows 10.
                if (loClientUpdation.cBulkUpdationOption == "Client Nominee Detail Import")
                {
                    // On a rejected file iTotalRecords stays 0, so the row gets a zero count below
                    // and Save will skip it.
                    if (!objOFD.FileName.Contains(".csv"))
                    {
                        IsLoading = false;
                        MessageHelper.Show("Please Select CSV File Only For Importing Data");
                       
                    }
                    else
                    {
                        loClientUpdation.cFileName = UploadFile(new FileInfo(objOFD.FileName), objOFD.FileName, UploadVar1, out iTotalRecords);
                        iTotalRecords--;
                    }
                   
                    IsLoading = false;
                }
                else if (loClientUpdation.cBulkUpdationOption == "Client CKYC Document Details")
                {
                    loClientUpdation.cFileName = cDocumentFile = cDocFile = string.Empty;
                    string[] strFileName = Directory.GetFiles(strFilePath);
                    for (int i = 0; i < strFileName.Length; i++)
                    {
                        strFilePath = strFileName[i];
                        string strDocfile = UploadFile(new FileInfo(strFilePath), strFilePath, UploadVar1, out iTotalRecords);
                        // File names pile up with a trailing semicolon each. For a folder holding
                        // a.pdf and b.txt the result is "a.pdf;b.txt;".
                        loClientUpdation.cFileName = loClientUpdation.cFileName + strDocfile + ";";
                        cDocumentFile = loClientUpdation.cFileName;
                        // The .txt file is treated as the record file: its name and line count are
                        // what the grid shows. If there are several, the last one found wins.
                        if (strDocfile.Contains(".txt"))
                        {
                            cDocFile = strDocfile;
                            iRecords = iTotalRecords;
                        }
                        IsLoading = false;
                    }
                }
                else
                {
                    // These three kinds also need ".csv" in the path but keep the full line count;
                    // on a rejected file the count stays 0.
                    if (loClientUpdation.cBulkUpdationOption == "Client Segmentwise PAN Status - NSE" || loClientUpdation.cBulkUpdationOption == "Client Segmentwise PAN Status - BSE" || loClientUpdation.cBulkUpdationOption == "Client Bulk Income Update")
                    {
                        if (!objOFD.FileName.Contains(".csv"))
                        {
                            MessageHelper.Show("Please Insert CSV File");
                        }
                        else
                        {
                            loClientUpdation.cFileName = UploadFile(new FileInfo(objOFD.FileName), objOFD.FileName, UploadVar1, out iTotalRecords);
                        }
                    }
                    else
                        loClientUpdation.cFileName = UploadFile(new FileInfo(objOFD.FileName), objOFD.FileName, UploadVar1, out iTotalRecords);
                    IsLoading = false;
                }
            }
            else
                return;

            // HRT files lose one line from the count, the same as nominee files.
            if (loClientUpdation.cBulkUpdationOption == "HRT Client")
            {
                iTotalRecords--;
            }
            // The CKYC row shows only the .txt file and its line count, while cFileName on the
            // object keeps the full list until the grid write replaces it.
            if(loClientUpdation.cBulkUpdationOption=="Client CKYC Document Details")
            {
                grdClientUpdation.SetCellValue(grdClientUpdation.View.FocusedRowHandle, grdClientUpdation.Columns["cFileName"], cDocFile);
                grdClientUpdation.SetCellValue(grdClientUpdation.View.FocusedRowHandle, grdClientUpdation.Columns["cTotalRecords"], iRecords);
            }
            else
            {
            grdClientUpdation.SetCellValue(grdClientUpdation.View.FocusedRowHandle, grdClientUpdation.Columns["cFileName"], loClientUpdation.cFileName);
                grdClientUpdation.SetCellValue(grdClientUpdation.View.FocusedRowHandle, grdClientUpdation.Columns["cTotalRecords"], iTotalRecords);
            }
            // Picking a new file clears any earlier status and results for the row, so the next
            // Save processes it again.
            grdClientUpdation.SetCellValue(grdClientUpdation.View.FocusedRowHandle, grdClientUpdation.Columns["cStatus"], string.Empty);
            grdClientUpdation.SetCellValue(grdClientUpdation.View.FocusedRowHandle, grdClientUpdation.Columns["cSuccessRecords"], 0);
            grdClientUpdation.SetCellValue(grdClientUpdation.View.FocusedRowHandle, grdClientUpdation.Columns["cSuccessPercent"], 0);
            // Moves the grid's current column to the record count after a file is chosen.
            grdClientUpdation.CurrentColumn = grdClientUpdation.Columns["cTotalRecords"];
        }

        void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            IsLoading = false;
        }

        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        #endregion

        #region AsynChronus Call
        void loWebSrv_UpdateClientMasterCompleted(object sender, UpdateClientMasterCompletedEventArgs e)
        {
            IsLoading = false;

            // Finds the row by matching UserState to the update kind; this works because every
            // kind in PageLoad is unique.
            int intIndex = grdClientUpdation.GetRowHandleByListIndex(ClientUpdationRequest.IndexOf(ClientUpdationRequest.FirstOrDefault(x => x.cBulkUpdationOption == e.UserState.ToString())));
            // Read back from the grid rather than the request object, so it matches what the user
            // saw.
            int lcTotalRecords = Convert.ToInt32(grdClientUpdation.GetCellValue(intIndex, "cTotalRecords"));
            var cBulkUpdationOption = Convert.ToString(grdClientUpdation.GetCellValue(intIndex, "cBulkUpdationOption"));
            int intSuccessRecordCount = 0;
            int intFileErrorCount = 0;
            double dcSuccessRecordCount = 0;

            try
            {
                strStatus = string.Empty;
                lstClientUpdationResult = new List<ClientUpdationResultSC>();
                // A result grid is built only when the call succeeded, unpacked, and returned at
                // least one row.
                if (e.Error == null && DeCompressor.Execute<List<ClientUpdationResultSC>>(e.Result, out lstClientUpdationResult))
                {
                    if (lstClientUpdationResult.Count > 0)
                    {

                        tbiNewTab = new TabItem();
                        grdNewGrid = new GridControl();
                        tvNewView = new EvraNex();

                        // The tab and the Excel sheet both take the update kind as their name.
                        tbiNewTab.Header = e.UserState.ToString();

                        tvNewView.ShowGroupPanel = false;
                        tvNewView.HeaderPanelMinHeight = 40;
                        tvNewView.AllowPerPixelScrolling = true;
                        grdNewGrid.View = tvNewView;
                        grdNewGrid.View.NavigationStyle = GridViewNavigationStyle.Cell;

                        GridColumnGenerator(grdNewGrid);
                        grdNewGrid.ItemsSource = lstClientUpdationResult;
                        grdNewGrid.RefreshData();
                        grdNewGrid.HorizontalAlignment = HorizontalAlignment.Stretch;
                        grdNewGrid.VerticalAlignment = VerticalAlignment.Stretch;
                        tvNewView.BestFitColumns();

                        tbiNewTab.Content = grdNewGrid;
                        tbiNewTab.HorizontalAlignment = HorizontalAlignment.Stretch;

                        tbAutoUploadResponse.Items.Add(tbiNewTab);

                        lstGrdAutoResponse.Add(grdNewGrid);
                        lstSheetNames.Add(e.UserState.ToString());

                        // Index 1 is the first added result tab; index 0 is the default tab, which
                        // stays in the collection even when hidden.
                        tbAutoUploadResponse.SelectedIndex = 1;
                    }
                }
                if (lstClientUpdationResult != null)
                {
                    // Errors are counted per distinct client code, not per row. Total 10 with
                    // result codes A, A and B gives 2 errors, 8 successes and 80 percent.
                    intFileErrorCount = lstClientUpdationResult.Select(x => x.oOwnCode).Distinct().ToList().Count;
                }
                intSuccessRecordCount = lcTotalRecords - intFileErrorCount;
                dcSuccessRecordCount = (Convert.ToDouble(intSuccessRecordCount) / Convert.ToDouble(lcTotalRecords)) * 100;
                // Full success only when no client code came back; any result row marks the run as
                // completed with errors.
                if (lcTotalRecords == intSuccessRecordCount)
                {
                    strStatus = "Completed Successfully";
                }
                else
                {
                    strStatus = "Completed with errors";
                }


                // A service error overrides the computed status text with the error message.
                if (e.Error != null)
                {
                    strStatus = e.Error.Message;
                }

                // A failed run with no result rows counts every record as failed. Total 10 with an
                // error and no rows gives 0 successes and 0 percent.
                if (strStatus != "Completed Successfully" && lstClientUpdationResult != null && lstClientUpdationResult.Count <= 0)
                {
                    intFileErrorCount = lcTotalRecords;
                    intSuccessRecordCount = lcTotalRecords - intFileErrorCount;
                    dcSuccessRecordCount = (Convert.ToDouble(intSuccessRecordCount) / Convert.ToDouble(lcTotalRecords)) * 100;
                }

                // The default tab is hidden once any result grid exists; otherwise it is shown and
                // selected again.
                if (lstGrdAutoResponse.Count > 0)
                {
                    tbiAddressDetails.Visibility = Visibility.Collapsed;
                }
                else
                {
                    tbiAddressDetails.Visibility = Visibility.Visible;
                    tbAutoUploadResponse.SelectedIndex = 0;
                }

                //- Bind Result
                if (cBulkUpdationOption == "Client CKYC Document Details")
                    grdClientUpdation.SetCellValue(intIndex, "cFileName", cDocFile);
                grdClientUpdation.SetCellValue(intIndex, "cSuccessRecords", intSuccessRecordCount);
                // Rounded to a whole number, so 66.67 shows as 67.
                grdClientUpdation.SetCellValue(intIndex, "cSuccessPercent", Convert.ToInt32(Math.Round(Convert.ToDouble(dcSuccessRecordCount), 0)));
                grdClientUpdation.SetCellValue(intIndex, "cStatus", strStatus);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void locontract_RoleCheckCompleted(object sender, RoleCheckCompletedEventArgs e)
        {
            try
            {
                // If the call fails or returns an empty list, nothing is changed, and the controls
                // keep their current state.
                if (e.Error == null && e.Result != null)
                {
                    if (e.Result.Count > 0)
                    {
                        // Access is granted only when the first item is exactly the string "true";
                        // anything else disables the controls and shows a message.
                        if (e.Result[0].Equals("true"))
                        {
                            EnableDisableCrudActions(true);
                            EnableDisableControls(true);
                        }
                        else
                        {
                            EnableDisableCrudActions(false);
                            EnableDisableControls(false);
                            MessageBox.Show("User does not have rights to access this option");
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region IBasecontrol Methods
        public string GetTitle()
        {
            return "Client Master Updation";
        }

        public Control DefaultFocusableControl
        {
            get { return grdClientUpdation; }
        }

        /// <summary>
        /// Aborts the service clients it still holds and detaches their handlers, so a late reply
        /// does not reach a torn-down screen, then drops references to lists, strings and named
        /// controls.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.UpdateClientMasterCompleted -= new EventHandler<UpdateClientMasterCompletedEventArgs>(loWebSrv_UpdateClientMasterCompleted);
                loWebSrv = null;
            }

            if (locontract != null)
            {
                locontract.Abort();
                locontract.RoleCheckCompleted -= new EventHandler<RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
                locontract = null;
            }
            // Clear is called before the property is nulled, while the grid still returns the
            // bound list; the next assignment then sets ItemsSource to null.
            ClientUpdationRequest.Clear();
            ClientUpdationRequest = null;
            lstGrdAutoResponse = null;
            lstSheetNames = null;
            lstShortcutInfo = null;
            lstClientUpdationResult = null;
            strReportHeader = null;
            lcFieldHeader = null;
            lcColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            UploadedStatus = null;
            strStatus = null;
            strRoleName = string.Empty;
            grdClientUpdation.DataContext = null;
            sr = null;
            grdColumnGenerate = null;
            objOFD = null;
            UploadVar1 = null;
            tbiNewTab = null;
            grdNewGrid = null;
            tvNewView = null;
            navCrud = null;
            grdClientUpdation = null;
            vwClTrnUpload = null;
            gcBulkUpdateFile = null;
            txeBulkUpdateFile = null;
            gcFileName = null;
            btnFileName = null;
            gcTotalRecords = null;
            txeTotalRecords = null;
            gcSuccessRecords = null;
            txeSuccessRecords = null;
            gcSuccessPercent = null;
            txeSuccessPercent = null;
            gcStatus = null;
            txeStatus = null;
            tbAutoUploadResponse = null;
            // Content is cleared before the field itself is nulled, since afterwards the tab can
            // no longer be reached through this field.
            tbiAddressDetails.Content = null;
            tbiAddressDetails = null;
            // ItemsSource is cleared while dgAutoResponse is still referenced; setting it to null
            // must come before the field is nulled.
            dgAutoResponse.ItemsSource = null;
            dgAutoResponse = null;
            dgvwAutoResponse = null;
        }
        #endregion
    }
}
