/*
 * Shows a client's digital contracts for a date range in a grid and displays one chosen contract
 * in a PDF viewer, with an option to save it. PageLoad creates the service client and asks for the
 * contract list; its completion handler fills the grid and selects the last row. Refresh sends the
 * selected contract to the service; its handler writes the returned bytes into the download folder
 * as a .pdf, keeps the bytes and path, and shows the file. Export saves those kept bytes, so
 * Refresh must complete first, and Refresh needs PageLoad to have created the client. Dispose
 * unhooks both handlers, aborts the client and clears the layout.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Windows;

namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    public partial class DashDigitalContract : BaseControl, IBaseControl
    {
        /// <summary>
        /// Created in PageLoad rather than the constructor, so CommandRefresh depends on PageLoad
        /// having run; Dispose aborts it and sets it back to null.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient loWebAddonSrv = null;

        /// <summary>
        /// These three values are read only when PageLoad sends the list request, so they must be
        /// set before PageLoad is called.
        /// </summary>
        public DateTime dtpStart = DateTime.Now;
        public DateTime dtpEnd = DateTime.Now;
        public String tcClientCode = String.Empty;
        /// <summary>
        /// Static, so one handler is shared by every instance; it gets Start when the list request
        /// goes out and Finish when its response arrives, even when that response is an error.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;
        /// <summary>
        /// Stays empty until a Refresh response is handled; CommandExport treats empty as "nothing
        /// downloaded yet".
        /// </summary>
        public String lcURL = String.Empty;
        /// <summary>
        /// Raw bytes from the last Refresh response; Export writes these exactly as received, not
        /// the renamed file on disk.
        /// </summary>
        private byte[] loFileByts = null;
        private SaveFileDialog objSFD = null;

        public DashDigitalContract()
        {
            InitializeComponent();
            // Hooks up the toolbar commands before any data is loaded.
            CrudLoad();
        }

        public void PageLoad()
        {
            if (UpdateTabIndicator != null)
                UpdateTabIndicator.Invoke(DashBoardForms.DigitalContract, PageStatus.Start);

            // Each call makes a new client and replaces the old reference.
            loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();

            IsLoading = true;
            loWebAddonSrv.getDigitalContractClientCompleted += new EventHandler<FenraTo.AddonProxy.getDigitalContractClientCompletedEventArgs>(loWebAddonSrv_getDigitalContractClientCompleted);
            // The call returns at once; the grid is filled later in
            // loWebAddonSrv_getDigitalContractClientCompleted.
            loWebAddonSrv.getDigitalContractClientAsync(dtpStart, dtpEnd, tcClientCode);
        }

        private void DisplayPDF(String Url, String TabHeader)
        {
            // A null or blank URL leaves the viewer and layout unchanged.
            if (!String.IsNullOrWhiteSpace(Url))
            {
                lytDig.IsCollapsed = true;
                pdfViewer.DocumentSource = new Uri(Url);
            }
        }

        private void CrudLoad()
        {
            // The toolbar calls these functions and uses the returned Boolean as the command's
            // outcome.
            navCrud.RefreshFunc = CommandRefresh;
            navCrud.ExportFunc = CommandExport;
            navCrud.SendMailFunc = CommandEmail;
            navCrud.WhatsAppFunc = CommandWhatup;
        }

        private Boolean CommandWhatup()
        {
            return true;
        }

        private Boolean CommandEmail()
        {
            return true;
        }

        private Boolean CommandExport()
        {
            if (String.IsNullOrEmpty(lcURL))
            {
                MessageHelper.Show("Click Refresh First, Data Not Downloaded");
                return false;
            }

            IsLoading = false;

            // Only a Yes answer reaches the save dialog; No and Cancel still return true.
            ErrorWindow.Result message = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.InformationWithCancelYesNo);

            if (message == ErrorWindow.Result.Yes)
            {
                objSFD = new SaveFileDialog();
                objSFD.DefaultExt = "*.pdf";
                objSFD.Filter = "All files (*.Pdf)|*.Pdf";
                objSFD.DefaultFileName = "ContractPDF.pdf";
                objSFD.FilterIndex = 1;
                if (objSFD.ShowDialog() == true)
                {
                    // Closing the writer also closes the stream from OpenFile, which completes the
                    // file.
                    BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                    writer.Write(loFileByts);
                    writer.Close();
                    MessageHelper.Show("File Saved Successfully", "File Saved");
                }
            }

            return true;
        }

        private Boolean CommandRefresh()
        {
            List<DigitalContract> loAddonSelect = new List<DigitalContract>();

            // Only the single selected row is sent, wrapped in a list; with no selection nothing
            // is requested and false is returned.
            if (grdDigSel.SelectedItem == null)
            {
                MessageHelper.Show("Contract has not selected for Refresh");
                return false;
            }

            loAddonSelect.Add(grdDigSel.SelectedItem as DigitalContract);

            // The result is handled in loWebAddonSrv_DigtalContractCompleted.
            loWebAddonSrv.DigtalContractCompleted += new EventHandler<FenraTo.AddonProxy.DigtalContractCompletedEventArgs>(loWebAddonSrv_DigtalContractCompleted);
            loWebAddonSrv.DigtalContractAsync(loAddonSelect);

            return true;
        }

        private void loWebAddonSrv_DigtalContractCompleted(object sender, FenraTo.AddonProxy.DigtalContractCompletedEventArgs e)
        {
            IsLoading = false;
            // Continues only when DeCompressor.ErrorHandle returns true for e.Error.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // If the result or its stream is null, loFileByts and lcURL keep their earlier
                // values.
                if (e.Result != null && e.Result.ZipStream != null)
                {
                    loFileByts = e.Result.ZipStream;
                    // GetFileName drops any folder part of the server-supplied name, so the file
                    // lands directly in the download folder.
                    String lcZipName = Path.GetFileName(e.Result.ZipName);
                    // WriteAllBytes overwrites any existing file of that name.
                    System.IO.File.WriteAllBytes(bllBase.getDownloadPath() + lcZipName, e.Result.ZipStream);
                    // File is the path just written; lcURL is the same name ending in ".pdf":
                    // "A.pdf.zip" and "A.zip" both give "A.pdf".
                    String File = bllBase.getDownloadPath() + lcZipName;
                    lcURL = bllBase.getDownloadPath() + lcZipName.Replace(".zip", ".pdf").Replace(".pdf.pdf", ".pdf");
                    // File.Move throws when the destination already exists, so an older file at
                    // lcURL is deleted first.
                    if (File != lcURL && System.IO.File.Exists(lcURL))
                        System.IO.File.Delete(lcURL);
                    // The file written above keeps the ".zip" name, so it is renamed to lcURL for
                    // the viewer.
                    if (File != lcURL)
                        System.IO.File.Move(File, lcURL);
                    DisplayPDF(lcURL, "KYC PDF Form");
                }
            }
        }

        private void loWebAddonSrv_getDigitalContractClientCompleted(object sender, FenraTo.AddonProxy.getDigitalContractClientCompletedEventArgs e)
        {
            if (UpdateTabIndicator != null)
                UpdateTabIndicator.Invoke(DashBoardForms.DigitalContract, PageStatus.Finish);

            IsLoading = false;
            List<ListContainer> loTmpMain;

            // Execute with an out parameter returns false when the result cannot be unpacked,
            // leaving the grid as it was.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loTmpMain))
            {
                // The contracts are read from the second container, so the response must hold at
                // least two entries.
                List<DigitalContract> loContracts = DeCompressor.Execute<List<DigitalContract>>(loTmpMain[1].ListItem);
                grdDigSel.ItemsSource = loContracts;
                if (loContracts != null && loContracts.Count > 0)
                    grdDigSel.SelectedItem = grdDigSel.CurrentItem = grdDigSel.GetRow(loContracts.Count - 1);
            }
        }

        /// <summary>
        /// Writes 0 to the NSelect cell of each visible row, then commits and redraws; it runs only
        /// when ItemsSource is a List&lt;DigitalContract&gt;.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                List<DigitalContract> loContracts = grdDigSel.ItemsSource as List<DigitalContract>;

                if (loContracts != null)
                {
                    for (int i = 0; i < grdDigSel.VisibleRowCount; i++)
                    {
                        grdDigSel.SetCellValue(i, "NSelect", 0);
                    }

                    grdDigSel.View.CommitEditing();
                    grdDigSel.RefreshData();
                }
            }
            catch (Exception ex)
            {
                // Errors are logged and not rethrown, so the checkbox stays changed even if some
                // rows were not updated.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Mirrors the Unchecked handler but writes 1 to each visible row's NSelect cell.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                List<DigitalContract> loContracts = grdDigSel.ItemsSource as List<DigitalContract>;

                if (loContracts != null)
                {
                    for (int i = 0; i < grdDigSel.VisibleRowCount; i++)
                    {
                        grdDigSel.SetCellValue(i, "NSelect", 1);
                    }

                    grdDigSel.View.CommitEditing();
                    grdDigSel.RefreshData();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public string GetTitle()
        {
            return "Dash Board";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Returning null means there is no control to focus by default.
            get { return null; }
        }

        public void Dispose()
        {
            if (loWebAddonSrv != null)
            {
                // Removes the same handlers that PageLoad and CommandRefresh added, then aborts
                // any call still pending.
                loWebAddonSrv.getDigitalContractClientCompleted -= new EventHandler<FenraTo.AddonProxy.getDigitalContractClientCompletedEventArgs>(loWebAddonSrv_getDigitalContractClientCompleted);
                loWebAddonSrv.DigtalContractCompleted -= new EventHandler<FenraTo.AddonProxy.DigtalContractCompletedEventArgs>(loWebAddonSrv_DigtalContractCompleted);
                loWebAddonSrv.Abort();
                loWebAddonSrv = null;
            }

            tcClientCode = null;

            // Because the field is static, this clears the indicator for every instance, not just
            // this one.
            UpdateTabIndicator = null;

            navCrud = null;

            lytGrp1.Children.Clear();
            lytGrp1 = null;

            lytGrp2.Children.Clear();
            lytGrp2 = null;

            lytGrp3.Children.Clear();
            lytGrp3 = null;

            lytDig.Children.Clear();
            lytDig = null;

            pdfViewer.DocumentSource = null;

            // After this, the grid and layout fields are null, so PageLoad or any toolbar command
            // would fail on a disposed control.
            if (grdDigSel != null)
            {
                grdDigSel.DataContext = null;
                grdDigSel.TotalSummary.Clear();
                grdDigSel.GroupSummary.Clear();
                grdDigSel.ItemsSource = null;
                grdDigSel.Columns.Clear();
            }

            vwDigSel = null;
            grdDigSel = null;

            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }
    }
}
